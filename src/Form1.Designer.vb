Partial Class Form1

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sbrMain As System.Windows.Forms.StatusBar
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents btnStretch As System.Windows.Forms.Button
    Friend WithEvents btnBlank As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.sbrMain = New System.Windows.Forms.StatusBar
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnConvert = New System.Windows.Forms.Button
        Me.btnStretch = New System.Windows.Forms.Button
        Me.btnBlank = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'sbrMain
        '
        Me.sbrMain.Location = New System.Drawing.Point(0, 32)
        Me.sbrMain.Name = "sbrMain"
        Me.sbrMain.Size = New System.Drawing.Size(122, 16)
        Me.sbrMain.SizingGrip = False
        Me.sbrMain.TabIndex = 0
        '
        'btnConvert
        '
        Me.btnConvert.AccessibleDescription = "Convert drawing to grid"
        Me.btnConvert.AccessibleName = "Convert drawing to grid"
        Me.btnConvert.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnConvert.Image = CType(resources.GetObject("btnConvert.Image"), System.Drawing.Image)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(24, 24)
        Me.btnConvert.TabIndex = 1
        '
        'btnStretch
        '
        Me.btnStretch.AccessibleDescription = "Stretch drawing to a grid"
        Me.btnStretch.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnStretch.Image = CType(resources.GetObject("btnStretch.Image"), System.Drawing.Image)
        Me.btnStretch.Location = New System.Drawing.Point(24, 0)
        Me.btnStretch.Name = "btnStretch"
        Me.btnStretch.Size = New System.Drawing.Size(24, 24)
        Me.btnStretch.TabIndex = 2
        '
        'btnBlank
        '
        Me.btnBlank.AccessibleDescription = "Blank edges of grid"
        Me.btnBlank.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnBlank.Image = CType(resources.GetObject("btnBlank.Image"), System.Drawing.Image)
        Me.btnBlank.Location = New System.Drawing.Point(48, 0)
        Me.btnBlank.Name = "btnBlank"
        Me.btnBlank.Size = New System.Drawing.Size(24, 24)
        Me.btnBlank.TabIndex = 3
        '
        'btnHelp
        '
        Me.btnHelp.AccessibleDescription = "Help"
        Me.btnHelp.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(96, 0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(24, 24)
        Me.btnHelp.TabIndex = 4
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(122, 48)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnHelp, Me.btnBlank, Me.btnStretch, Me.btnConvert, Me.sbrMain})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(500, 0)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Grid Creator"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
