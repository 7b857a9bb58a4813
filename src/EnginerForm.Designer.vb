<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EnginerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnginerForm))
        Me.Split = New System.Windows.Forms.SplitContainer()
        Me.StoryImage = New System.Windows.Forms.PictureBox()
        Me.StoryName = New System.Windows.Forms.Label()
        Me.SplitBar = New System.Windows.Forms.SplitContainer()
        Me.StoryText = New System.Windows.Forms.Label()
        Me.Graph2 = New System.Windows.Forms.PictureBox()
        Me.StoryButton = New System.Windows.Forms.Button()
        Me.Graph1 = New System.Windows.Forms.PictureBox()
        Me.TextAnimation = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Split, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split.Panel1.SuspendLayout()
        Me.Split.Panel2.SuspendLayout()
        Me.Split.SuspendLayout()
        CType(Me.StoryImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitBar.Panel1.SuspendLayout()
        Me.SplitBar.Panel2.SuspendLayout()
        Me.SplitBar.SuspendLayout()
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Graph1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Split
        '
        Me.Split.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split.IsSplitterFixed = True
        Me.Split.Location = New System.Drawing.Point(0, 0)
        Me.Split.Name = "Split"
        Me.Split.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split.Panel1
        '
        Me.Split.Panel1.Controls.Add(Me.StoryImage)
        '
        'Split.Panel2
        '
        Me.Split.Panel2.Controls.Add(Me.StoryName)
        Me.Split.Panel2.Controls.Add(Me.SplitBar)
        Me.Split.Panel2.Controls.Add(Me.Graph1)
        Me.Split.Size = New System.Drawing.Size(879, 568)
        Me.Split.SplitterDistance = 453
        Me.Split.SplitterWidth = 2
        Me.Split.TabIndex = 0
        '
        'StoryImage
        '
        Me.StoryImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StoryImage.Image = CType(resources.GetObject("StoryImage.Image"), System.Drawing.Image)
        Me.StoryImage.Location = New System.Drawing.Point(0, 0)
        Me.StoryImage.Name = "StoryImage"
        Me.StoryImage.Size = New System.Drawing.Size(879, 453)
        Me.StoryImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.StoryImage.TabIndex = 0
        Me.StoryImage.TabStop = False
        '
        'StoryName
        '
        Me.StoryName.AutoSize = True
        Me.StoryName.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.StoryName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.StoryName.Location = New System.Drawing.Point(3, 3)
        Me.StoryName.Name = "StoryName"
        Me.StoryName.Size = New System.Drawing.Size(0, 27)
        Me.StoryName.TabIndex = 4
        '
        'SplitBar
        '
        Me.SplitBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitBar.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitBar.IsSplitterFixed = True
        Me.SplitBar.Location = New System.Drawing.Point(0, 3)
        Me.SplitBar.Name = "SplitBar"
        '
        'SplitBar.Panel1
        '
        Me.SplitBar.Panel1.Controls.Add(Me.StoryText)
        '
        'SplitBar.Panel2
        '
        Me.SplitBar.Panel2.Controls.Add(Me.Graph2)
        Me.SplitBar.Panel2.Controls.Add(Me.StoryButton)
        Me.SplitBar.Size = New System.Drawing.Size(879, 110)
        Me.SplitBar.SplitterDistance = 780
        Me.SplitBar.SplitterWidth = 1
        Me.SplitBar.TabIndex = 0
        '
        'StoryText
        '
        Me.StoryText.AutoEllipsis = True
        Me.StoryText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StoryText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StoryText.Font = New System.Drawing.Font("Comic Sans MS", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.StoryText.Location = New System.Drawing.Point(0, 0)
        Me.StoryText.Name = "StoryText"
        Me.StoryText.Size = New System.Drawing.Size(780, 110)
        Me.StoryText.TabIndex = 0
        Me.StoryText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Graph2
        '
        Me.Graph2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Graph2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Graph2.Location = New System.Drawing.Point(0, 0)
        Me.Graph2.Name = "Graph2"
        Me.Graph2.Size = New System.Drawing.Size(4, 110)
        Me.Graph2.TabIndex = 3
        Me.Graph2.TabStop = False
        '
        'StoryButton
        '
        Me.StoryButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StoryButton.FlatAppearance.BorderSize = 0
        Me.StoryButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Silver
        Me.StoryButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.StoryButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.StoryButton.Font = New System.Drawing.Font("Consolas", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.StoryButton.Location = New System.Drawing.Point(0, 0)
        Me.StoryButton.Name = "StoryButton"
        Me.StoryButton.Size = New System.Drawing.Size(98, 110)
        Me.StoryButton.TabIndex = 1
        Me.StoryButton.UseVisualStyleBackColor = True
        '
        'Graph1
        '
        Me.Graph1.BackColor = System.Drawing.Color.Gainsboro
        Me.Graph1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Graph1.Location = New System.Drawing.Point(0, 0)
        Me.Graph1.Name = "Graph1"
        Me.Graph1.Size = New System.Drawing.Size(879, 3)
        Me.Graph1.TabIndex = 2
        Me.Graph1.TabStop = False
        '
        'TextAnimation
        '
        Me.TextAnimation.Interval = 50
        '
        'EnginerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(879, 568)
        Me.Controls.Add(Me.Split)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(650, 430)
        Me.Name = "EnginerForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Split.Panel1.ResumeLayout(False)
        Me.Split.Panel2.ResumeLayout(False)
        Me.Split.Panel2.PerformLayout()
        CType(Me.Split, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split.ResumeLayout(False)
        CType(Me.StoryImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitBar.Panel1.ResumeLayout(False)
        Me.SplitBar.Panel2.ResumeLayout(False)
        CType(Me.SplitBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitBar.ResumeLayout(False)
        CType(Me.Graph2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Graph1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Split As SplitContainer
    Friend WithEvents StoryImage As PictureBox
    Friend WithEvents StoryText As Label
    Friend WithEvents StoryButton As Button
    Friend WithEvents Graph1 As PictureBox
    Friend WithEvents Graph2 As PictureBox
    Friend WithEvents StoryName As Label
    Friend WithEvents TextAnimation As Timer
    Friend WithEvents SplitBar As SplitContainer
End Class
