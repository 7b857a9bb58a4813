' Runs a script-driven story player from text files under the data folder. On load it applies the
' theme, window options, icon, title and button text read from data/gui, then shows the first
' story step. Each button click re-reads script.nex and picks one name line, one text line and one
' image line, and a timer types the text out. When a step cannot be read or shown, the exception
' leads to the ending screen from the_end folder. Resize rescales the fonts and sets DataNotFound,
' which silences all later error dialogs.
Imports System.Drawing.Text
Imports System.Text.RegularExpressions

Public Class EnginerForm
    ''' <summary>
    ''' Used as the fallback window title and as the caption for the missing-data message.
    ''' </summary>
    Public ReadOnly EnvironmentName = "Novell Engine X"
    ''' <summary>
    ''' Set only in the Resize handler once the data folder is missing; every error handler checks
    ''' it before showing a dialog.
    ''' </summary>
    Dim DataNotFound As Boolean = False
    Dim DetailsFile As String = Application.StartupPath & "/data/gui/details.nex"
    ''' <summary>
    ''' Backslashes become forward slashes so that paths built by appending "/" use one separator.
    ''' </summary>
    Dim Dir As String = Replace(Application.StartupPath, "\", "/")
    Dim StoryFile As String = Dir & "/data/story/script.nex"
    Dim EndDir As String = Dir & "/data/story/the_end"
    Dim ImagesDir As String = Dir & "/data/story/images"
    ''' <summary>
    ''' Step counters for NativeParser; ParsName, ParsText and ParsImage grow by 1, 2 and 3 per
    ''' click, and Times and Times2 by 2 and 1 after a step succeeds.
    ''' </summary>
    Dim Times, Times2, ParsName, ParsText, ParsImage As Integer
    Private Sub Enginer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            get_Theme()
            get_Details()

            If IO.File.Exists(Dir & "/data/icon.ico") Then
                Icon = New Icon(Dir & "/data/icon.ico")
            Else
                ScriptErrMessage("Icon")
            End If

            If IO.File.Exists(Dir & "/data/gui/title.nex") Then
                ' Index 1 is the file's second line; a file with fewer lines throws and lands in
                ' the Catch below.
                Text = IO.File.ReadAllLines(Dir & "/data/gui/title.nex")(1)
            Else
                ScriptErrMessage("Title")
            End If

            ' VB treats Nothing as an empty string here, so a blank or whitespace-only title falls
            ' back to EnvironmentName.
            If Trim(Text) = Nothing Then
                Text = EnvironmentName
            End If

            If IO.File.Exists(Dir & "/data/gui/next_btn.nex") Then
                StoryButton.Text = IO.File.ReadAllLines(Dir & "/data/gui/next_btn.nex")(1)
            Else
                ScriptErrMessage("ButtonText")
            End If

            NativeParser()
        Catch ex As Exception
            If DataNotFound = False Then
                ScriptErrMessage("Runtime_Loader")
            End If
            ' The first story step is still attempted after a load error, so the form shows either
            ' content or the ending screen.
            NativeParser()
        End Try
    End Sub

    Private Sub get_Details()
        Try
            ' The second line of details.nex controls minimizing and the third controls
            ' maximizing; a line matching neither pattern leaves the designer setting unchanged.
            Dim DetailsMin As String = IO.File.ReadAllLines(DetailsFile)(1)
            If Regex.IsMatch(DetailsMin, "canMinimize=True", RegexOptions.IgnoreCase) Then
                MinimizeBox = True
            ElseIf Regex.IsMatch(DetailsMin, "canMinimize=False", RegexOptions.IgnoreCase) Then
                MinimizeBox = False
            End If

            Dim DetailsMax As String = IO.File.ReadAllLines(DetailsFile)(2)
            If Regex.IsMatch(DetailsMax, "canMaximize=True", RegexOptions.IgnoreCase) Then
                MaximizeBox = True
            ElseIf Regex.IsMatch(DetailsMax, "canMaximize=False", RegexOptions.IgnoreCase) Then
                ' The window is returned to Normal before the maximize box is removed.
                WindowState = FormWindowState.Normal
                MaximizeBox = False
            End If
        Catch ex As Exception
            If DataNotFound = False Then
                MsgBox("Config file 'details.nex' error", MsgBoxStyle.Critical, Text)
            End If
        End Try
    End Sub

    Private Sub get_Theme()
        Try
            ' Only the second line of theme.nex is read. IsMatch finds the key anywhere in that
            ' line, ignoring case.
            Dim CodeTheme As String = Trim(IO.File.ReadAllLines(Dir & "/data/gui/theme.nex")(1))
            If Regex.IsMatch(CodeTheme, "setTheme=Dark", RegexOptions.IgnoreCase) Then
                '\\ If code theme = dark
                BackColor = Color.Black
                StoryText.ForeColor = Color.White
                StoryName.ForeColor = Color.LightCyan
                StoryButton.BackColor = Color.Black
                StoryButton.FlatAppearance.MouseDownBackColor = Color.Gray
                StoryButton.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 64)
                StoryButton.ForeColor = Color.White
            ElseIf Regex.IsMatch(CodeTheme, "setTheme=Blue", RegexOptions.IgnoreCase) Then
                '\\ If code theme = blue
                BackColor = Color.LightBlue
                StoryText.ForeColor = Color.Black
                StoryName.ForeColor = Color.DarkBlue
                StoryButton.BackColor = Color.LightBlue
                StoryButton.FlatAppearance.MouseDownBackColor = Color.FromArgb(128, 128, 255)
                StoryButton.FlatAppearance.MouseOverBackColor = Color.FromArgb(192, 192, 255)
                StoryButton.ForeColor = Color.Black
            ElseIf Regex.IsMatch(CodeTheme, "setTheme=Pink", RegexOptions.IgnoreCase) Then
                '\\ If code theme = pink
                BackColor = Color.FromArgb(244, 200, 255)
                StoryText.ForeColor = Color.Black
                StoryName.ForeColor = Color.DarkRed
                StoryButton.BackColor = Color.FromArgb(244, 200, 255)
                StoryButton.FlatAppearance.MouseDownBackColor = Color.FromArgb(170, 106, 185)
                StoryButton.FlatAppearance.MouseOverBackColor = Color.FromArgb(240, 176, 255)
                StoryButton.ForeColor = Color.Black
                ' Only Pink, WildRed and WildBlue recolor Graph1 and Graph2; the other themes
                ' leave them as designed.
                Graph1.BackColor = Color.Gray
                Graph2.BackColor = Color.Gray
            ElseIf Regex.IsMatch(CodeTheme, "setTheme=WildRed", RegexOptions.IgnoreCase) Then
                '\\ If code theme = wildred
                BackColor = Color.Black
                StoryText.ForeColor = Color.White
                StoryName.ForeColor = Color.FromArgb(242, 142, 142)
                StoryButton.BackColor = Color.Black
                StoryButton.FlatAppearance.MouseDownBackColor = Color.Gray
                StoryButton.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 64)
                StoryButton.ForeColor = Color.White
                Graph1.BackColor = Color.FromArgb(50, 0, 0)
                Graph2.BackColor = Color.FromArgb(50, 0, 0)
            ElseIf Regex.IsMatch(CodeTheme, "setTheme=WildBlue", RegexOptions.IgnoreCase) Then
                '\\ If code theme = wildblue
                BackColor = Color.Black
                StoryText.ForeColor = Color.White
                StoryName.ForeColor = Color.FromArgb(142, 142, 242)
                StoryButton.BackColor = Color.Black
                StoryButton.FlatAppearance.MouseDownBackColor = Color.Gray
                StoryButton.FlatAppearance.MouseOverBackColor = Color.FromArgb(64, 64, 64)
                StoryButton.ForeColor = Color.White
                Graph1.BackColor = Color.FromArgb(0, 0, 50)
                Graph2.BackColor = Color.FromArgb(0, 0, 50)
            ElseIf Regex.IsMatch(CodeTheme, "setTheme=Lite", RegexOptions.IgnoreCase) = False Then
                '\\ If code theme <> (or) error
                MsgBox("Theme error: '" & CodeTheme & "'", MsgBoxStyle.Critical, Text)
            End If
        Catch ex As Exception
            If DataNotFound = False Then
                ScriptErrMessage("Theme")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each button click and is also called directly from Load.
    ''' </summary>
    Private Sub NativeParser() Handles StoryButton.Click
        Try
            StoryText.Text = Nothing
            Dim ScriptLines() As String = IO.File.ReadAllLines(StoryFile)

            '\\ Line available
            ParsName += 1 : ParsText += 2 : ParsImage += 3
            Dim NameStr As String = ScriptLines(ParsName + Times)

            '\\ Load name
            NameStr = NameStr.Replace("|", "," & vbNewLine)
            StoryName.Text = NameStr

            '\\ Load text
            Dim TextStr As String = ScriptLines(ParsText + Times2)
            TextStr = TextStr.Replace("{line}", vbNewLine)
            WriteAnimatedText(TextStr)

            '\\ Load image
            Dim ImagesStr As String = ScriptLines(ParsImage)
            ' The marker "$old-img" keeps the picture already on screen.
            If ImagesStr <> "$old-img" Then
                ' A name without a dot gets ".jpg" added, so "room" loads images/room.jpg.
                If Not ImagesStr.Contains(".") Then
                    ImagesStr += ".jpg"
                End If
                Dim ImageAdd As Image = Image.FromFile(ImagesDir + "/" + ImagesStr)
                ' The old picture is disposed only after the new file has loaded.
                StoryImage.Image?.Dispose()
                StoryImage.Image = ImageAdd
            End If

            '\\ Available more
            Times += 2 : Times2 += 1
        Catch ex As Exception

            '\\ Adding the end script
            Try
                ' Any failure in the step ends up here, including running past the last script
                ' line or a missing image file; the button is then disabled, so the ending is
                ' shown once.
                StoryImage.Image = Image.FromFile(EndDir + "/end.jpg")
                WriteAnimatedText(IO.File.ReadAllText(EndDir + "/end.nex"))
                StoryName.Text = IO.File.ReadAllText(EndDir + "/end_name.nex")
                StoryButton.Text = Nothing
                Graph2.Visible = False
                StoryButton.Enabled = False
                StoryName.Focus()
            Catch exx As Exception
                ' When the ending files also fail, the user gets one "End" message unless the data
                ' folder is already known to be missing.
                If DataNotFound = False Then
                    ScriptErrMessage("End")
                End If
            End Try
        End Try
    End Sub

    Dim Caret As Integer
    Private AnimatedText As String
    Public Sub WriteAnimatedText(LocalText As String)
        ' Assigning Nothing to an Integer resets the caret to 0.
        Caret = Nothing
        StoryText.Text = Nothing
        AnimatedText = LocalText
        ' The timer starts only for non-empty text, so an empty string leaves the box blank.
        TextAnimation.Enabled = AnimatedText <> ""
    End Sub

    Private Sub TextAnimation_Tick(sender As Object, e As EventArgs) Handles TextAnimation.Tick
        Try
            ' Three characters are added per tick. On the last tick the loop can run past the end
            ' of the text; the exception is caught silently, which ends the loop, and the timer is
            ' already disabled.
            For i = 1 To 3
                StoryText.Text += AnimatedText.Chars(Caret)
                Caret += 1
                If Caret = AnimatedText.Length Then
                    TextAnimation.Enabled = False
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub EnginerForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If IO.Directory.Exists(Dir & "/data") = False Then
            If DataNotFound = False Then
                ' A Critical message box with only an OK button returns Ok when closed, so the
                ' flag is set and the error layout is shown once.
                If MsgBox("Input error: The ""data"" folder was not found. Check the integrity of the files and try again", MsgBoxStyle.Critical, EnvironmentName) = MsgBoxResult.Ok Then
                    DataNotFound = True
                    ScriptErrDesign()
                End If
            End If
        End If

        Try
            ' The font family name is the second line of font.nex. It is read again on every
            ' resize.
            Dim FontName As String = IO.File.ReadAllLines(Dir & "/data/gui/font.nex")(1)
            ' Sizes scale with the window width, with 690 px (575 × 1.2) as the base. A 690 px
            ' window gives 11.5 pt names and 9.7 pt text, and a 1380 px window doubles both.
            Dim FontSize As Double = 11.5 * (Size.Width / 575 / 1.2)
            Dim FontSizeSub As Double = 9.7! * (Size.Width / 575 / 1.2)
            StoryName.Font = New Font(FontName, FontSize, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CType(204, Byte))
            StoryText.Font = New Font(FontName, FontSizeSub, FontStyle.Bold, GraphicsUnit.Point, CType(204, Byte))
        Catch ex As Exception
            If DataNotFound = False Then
                ScriptErrMessage("Font")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form into the same locked state as the ending screen, with the title changed to
    ''' mark a fatal error.
    ''' </summary>
    Public Sub ScriptErrDesign()
        StoryName.Text = EnvironmentName
        StoryButton.Text = Nothing
        Graph2.Visible = False
        StoryButton.Enabled = False
        Text = EnvironmentName & ": Fatal error"
        WriteAnimatedText("A fatal application error has occurred")
    End Sub

    Public Sub ScriptErrMessage(ModuleName As String)
        ' The caption is the form's current Text, so it is whatever title has been set when the
        ' error occurs.
        MsgBox("Module loading error: '" & ModuleName & "'", MsgBoxStyle.Critical, Text)
    End Sub
End Class
