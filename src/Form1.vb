Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Quit fails when Surfer never started or was already closed, so any error is ignored. End
    ''' then stops the whole process, closing any other open forms.
    ''' </summary>
    Private Sub Form1_Close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        'Close Surfer if open
        Try : srf.Quit() : Catch : End Try
        'Kill program
        End
    End Sub

    Private Sub btnConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvert.Click
        SaveFileDialog1.Filter = "Surfer Grid (.grd) | *.grd" 'Set filter as grid (could be anything)

        ' The drawing name swaps ".grd" for ".tif" in any case, so "C:\maps\a.GRD" gives
        ' "C:\maps\a.tif".
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            'Get filename from save dialog
            GridName1 = SaveFileDialog1.FileName
            'Set drawing name same as grid name but different extension
            DrawingName = Replace(GridName1, ".grd", ".tif", , , CompareMethod.Text)
            'Export drawing and convert to grid
            If ExportDrawing() Then ConvertDrawing()
        End If
    End Sub

    Private Sub btnStretch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStretch.Click
        'Select first grid
        OpenFileDialog1.Filter = "Surfer Grid (.grd) | *.grd"
        OpenFileDialog1.Title = "Choose drawing grid to stretch"

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            'Get name of first grid
            GridName1 = OpenFileDialog1.FileName
            'Select second grid
            OpenFileDialog1.Title = "Choose grid to stretch drawing to"
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                'Get filename of grid to stretch to
                GridName2 = OpenFileDialog1.FileName
                'Stretch grids
                Try
                    sbrMain.Text = "Stretching grid..."
                    ' GridStretch takes no arguments, so both grid names are set before it runs.
                    GridStretch()
                Catch
                    MsgBox("Error stretching grid")
                Finally
                    'Clear status bar 
                    sbrMain.Text = ""
                End Try
            End If
        End If
    End Sub

    Private Sub btnBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlank.Click
        'Select file for blanking
        OpenFileDialog1.Title = "Choose grid to blank edge nodes"
        ' The filter is not set here, so whichever filter an earlier use of this dialog left
        ' behind still applies.
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            GridName1 = OpenFileDialog1.FileName
            BlankForm.Show()
        End If
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            'Show help file
            Process.Start(HelpFile)
        Catch
            MsgBox("Help file not found")
        End Try
    End Sub

    Private Sub btnConvert_Mouse(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvert.MouseHover
        ToolTip1.SetToolTip(btnConvert, "Convert drawing to grid")
    End Sub
    Private Sub btnStretch_Mouse(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStretch.MouseHover
        ToolTip1.SetToolTip(btnStretch, "Stretch drawing grid to grid")
    End Sub
    Private Sub btnBlank_Mouse(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBlank.MouseHover
        ToolTip1.SetToolTip(btnBlank, "Blank grid")
    End Sub
    Private Sub btnHelp_Mouse(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.MouseHover
        ToolTip1.SetToolTip(btnHelp, "Help")
    End Sub
    Private Sub Form1_visiblechanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        'Ensure form always correct size
        Me.Width = 128
        ' These are outer sizes including the border. They are reapplied on every visibility
        ' change.
        Me.Height = 72
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Open Surfer
        Try
            srf = CreateObject("surfer.application")

            srf.Visible = True
            srf.WindowState = CType(3, Surfer.SrfWindowState)

            'Create new document
            doc = srf.Documents.Add(CType(1, Surfer.SrfDocTypes))
            srf.ActiveWindow.windowstate = CType(1, Surfer.SrfWindowState)
            srf.ActiveWindow.zoom(CType(2, Surfer.SrfZoomTypes))

            ' The timer only starts once Surfer opened without error.
            Timer1.Start()
        Catch
            MsgBox("Error opening Surfer")
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Once a second ensure Surfer window says what it is doing
        Try
            ' Errors are ignored so the timer keeps ticking if the user closes Surfer.
            srf.Caption = "Surfer with Grid Creator"
        Catch
        End Try

    End Sub
End Class
