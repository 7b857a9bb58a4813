<Assembly: Xunit.v3.Parallelization(Mode:=Xunit.Sdk.ParallelMode.None)>

''' <summary>
''' Tests change files in the real data folder and the process working directory, so the assembly
''' turns off parallel runs to keep tests from seeing each other's changes.
''' </summary>
Public Class EnginerFormTests
    Implements IDisposable

    ''' <summary>
    ''' Built from the program's own folder, not the working directory, so WithFile and the
    ''' missing-folder test edit the same files the form reads.
    ''' </summary>
    Private ReadOnly Data As String = IO.Path.Combine(Application.StartupPath, "data")
    ''' <summary>
    ''' xUnit makes a new instance for each test, so this list starts empty for every test.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    Private WithEvents Closer As Timer
    Private Form As NovellEngineX.EnginerForm

    Private Function Open() As NovellEngineX.EnginerForm
        ' A WinForms timer ticks only while a message loop runs: during Settle's DoEvents, or
        ' inside a dialog's own modal loop while Show is still running. That is why a dialog
        ' raised during startup is closed instead of hanging Open.
        If Closer Is Nothing Then Closer = New Timer With {.Interval = 50, .Enabled = True}
        Form = New NovellEngineX.EnginerForm()
        Form.Show()
        ' Waits for the typing effect to finish, so assertions see the whole first scene.
        Settle()
        Return Form
    End Function

    ' Lets the message loop run until the typing timer has written the whole text.
    Private Sub Settle()
        ' The ten-second cap ends the wait if the animation never stops. Because the check comes
        ' at the end of the loop, at least one pass of DoEvents always runs.
        Dim Until = Now.AddSeconds(10)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Form.TextAnimation.Enabled AndAlso Now < Until
    End Sub

    ' Answers each message box with OK and keeps what it said.
    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        ' ToList takes a copy first, because closing a box changes OpenForms while the loop runs.
        For Each Box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Form).ToList()
            ' The dialog's text is read from every private String field and joined with spaces.
            ' Field order and extra strings are unknown, so the tests use Contains rather than
            ' Equal.
            Messages.Add(String.Join(" ", Box.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) f.GetValue(Box))))
            Box.DialogResult = DialogResult.OK
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Both may be Nothing if a test never called Open.
        Closer?.Dispose()
        Form?.Dispose()
    End Sub

    ' Runs a test with one data file replaced (Nothing deletes it), and puts the file back after.
    Private Sub WithFile(Name As String, Content As String, Test As Action)
        Dim Path = IO.Path.Combine(Data, Name)
        ' ReadAllBytes throws if the file is missing, before anything is changed, so Name must
        ' name an existing file.
        Dim Original = IO.File.ReadAllBytes(Path)
        Try
            If Content Is Nothing Then IO.File.Delete(Path) Else IO.File.WriteAllText(Path, Content)
            Test()
        Finally
            ' Runs even when Test throws, so a deleted file is recreated.
            IO.File.WriteAllBytes(Path, Original)
        End Try
    End Sub

    <Fact>
    Public Sub Start_ShowsTitleButtonIconAndFirstScene()
        Dim f = Open()
        Assert.Equal("Novell Engine X: A Short Walk", f.Text)
        Assert.Equal("Next >", f.StoryButton.Text)
        Assert.Equal(32, f.Icon.Width)
        Assert.Equal("Anna", f.StoryName.Text)
        Assert.Equal("Good morning! The sun is up." & vbNewLine & "Shall we go for a walk?", f.StoryText.Text)
        Assert.Equal(New Size(320, 180), f.StoryImage.Image.Size)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Start_BlankTitleFallsBackToEngineName()
        WithFile("gui/title.nex", "# Window title" & vbLf & "   ", Sub() Assert.Equal("Novell Engine X", Open().Text))
    End Sub

    <Fact>
    Public Sub Theme_NamedThemeRecolours_UnknownReportsError()
        WithFile("gui/theme.nex", "#" & vbLf & "setTheme=Dark", Sub() Assert.Equal(Color.Black, Open().BackColor))
        ' The first form is disposed so that Form and the closer only deal with the second one.
        Form.Dispose()
        WithFile("gui/theme.nex", "#" & vbLf & "setTheme=Green", Sub() Open())
        ' The file is already restored here, but the form keeps what it read when it opened.
        Assert.Contains(Messages, Function(m) m.Contains("Theme error: 'setTheme=Green'"))
        Assert.Equal(Color.White, Form.BackColor)
    End Sub

    <Fact>
    Public Sub Details_TurnOffMinimizeAndMaximize()
        WithFile("gui/details.nex", "#" & vbLf & "canMinimize=False" & vbLf & "canMaximize=False", Sub() Open())
        Assert.False(Form.MinimizeBox)
        Assert.False(Form.MaximizeBox)
        Assert.Equal(FormWindowState.Normal, Form.WindowState)
    End Sub

    <Fact>
    Public Sub Font_FromFileScaledWithWidth()
        Dim f = Open()
        f.Size = New Size(690, 500)
        Assert.Equal("DejaVu Serif", f.StoryName.Font.Name)
        ' The third argument is the number of decimal places to compare, so small rounding in the
        ' scaled size still passes.
        Assert.Equal(11.5, f.StoryName.Font.Size, 2)
        Assert.Equal(9.7, f.StoryText.Font.Size, 2)
    End Sub

    <Fact>
    Public Sub Story_NextShowsEachScene()
        Dim f = Open()
        Dim First = f.StoryImage.Image
        f.StoryButton.PerformClick() : Settle()
        Assert.Equal("Anna," & vbNewLine & "Ben", f.StoryName.Text)
        Assert.Equal("Yes, let us go together.", f.StoryText.Text)
        ' Same checks object identity, so the second scene must keep the first image object, not
        ' load an equal copy.
        Assert.Same(First, f.StoryImage.Image)
        f.StoryButton.PerformClick() : Settle()
        Assert.Equal("Ben", f.StoryName.Text)
        Assert.Equal("The street is quiet today.", f.StoryText.Text)
        Assert.Equal(New Size(320, 240), f.StoryImage.Image.Size)
        Assert.True(f.StoryButton.Enabled)
    End Sub

    <Fact>
    Public Sub End_AfterLastSceneShowsEndingAndDisablesNext()
        ' Started from another working folder: every data file is still read beside the program.
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        Dim f = Open()
        ' Three clicks go from the first scene past the last one, ending with each typing effect
        ' finished.
        For i = 1 To 3
            f.StoryButton.PerformClick() : Settle()
        Next
        Environment.CurrentDirectory = Application.StartupPath
        Assert.Equal("Narrator", f.StoryName.Text)
        Assert.Equal("The End. Thank you for reading.", f.StoryText.Text)
        Assert.Equal(New Size(320, 200), f.StoryImage.Image.Size)
        Assert.Equal("", f.StoryButton.Text)
        Assert.False(f.StoryButton.Enabled)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub NoDataFolder_ReportsItThenFatalErrorLayout()
        ' The folder is moved, not deleted, and the Finally puts it back even if Open throws.
        IO.Directory.Move(Data, Data & ".off")
        Try
            Open()
        Finally
            IO.Directory.Move(Data & ".off", Data)
        End Try
        ' First requires the missing-folder report to be the earliest message.
        Assert.Contains("The ""data"" folder was not found", Messages.First())
        Assert.Equal("Novell Engine X: Fatal error", Form.Text)
        Assert.False(Form.StoryButton.Enabled)
    End Sub

    <Fact>
    Public Sub MissingFiles_ReportModuleErrorOrGoToTheEnding()
        WithFile("gui/next_btn.nex", Nothing, Sub() Open())
        Assert.Contains(Messages, Function(m) m.Contains("Module loading error: 'ButtonText'"))
        Form.Dispose()
        ' The script holds a comment line, one name and text pair, and one extra line; the form is
        ' expected to reach the ending with Next disabled.
        WithFile("story/script.nex", "#" & vbLf & "Anna" & vbLf & "Hi" & vbLf & "missing", Sub() Open())
        Assert.Equal("Narrator", Form.StoryName.Text)
        Assert.False(Form.StoryButton.Enabled)
    End Sub
End Class
