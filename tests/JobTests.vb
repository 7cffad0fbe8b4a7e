Imports System.Drawing
Imports System.IO
Imports GridCreator
Imports Xunit

''' <summary>
''' Each job as the program runs it: the main form shown as Sub Main shows it, then the routines
''' that its buttons and the Blank Grid dialog call, on grids written here.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' Surfer's blank value as a Single, the width that Surfer 6 binary cells are stored in, so it
    ''' compares equal to the blank cells that ReadGrid returns.
    ''' </summary>
    Private Const Blank As Single = 1.70141E+38F
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test writes its grids into its own new
    ''' temporary folder.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    ''' <summary>
    ''' Mainform is shown only while srf is Nothing; the start test below expects that showing it
    ''' leaves srf visible, maximised and holding one plot document.
    ''' </summary>
    Public Sub New()
        If srf Is Nothing Then
            Mainform.Visible = False
            Mainform.Show()
        End If
    End Sub

    <Fact>
    Public Sub StartOpensSurferMaximisedWithOnePlotDocument()
        Assert.True(srf.Visible)
        Assert.Equal(Surfer.SrfWindowState.srfMaximized, srf.WindowState)
        Assert.IsType(Of Surfer.PlotDocument)(doc)
        Assert.Same(doc, srf.ActiveDocument)
        Assert.True(Mainform.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub ConvertWritesTheDrawingAsASurfer6GridBottomRowFirst()
        Dim grid = ReadGrid(ConvertedDrawing())

        Assert.Equal("DSBB", grid.Id)
        Assert.Equal({3, 2}, {grid.Cols, grid.Rows})
        ' x and y run over column and row indices, 0 to 2 and 0 to 1; zlo and zhi are black (0)
        ' and white (16777215).
        Assert.Equal({0, 2, 0, 1, 0, 16777215.0}, grid.Bounds)
        ' Each cell is R + 256·G + 65536·B: red gives 255 and blue gives 255·65536 = 16711680. The
        ' bottom image row (black, white, gray) comes first.
        Assert.Equal({0, 16777215, 8421504, 255, 65280, 16711680.0F}, grid.Cells)
        Assert.False(File.Exists(DrawingName))
        ' A target name with an upper-case extension gives the same cells.
        Assert.Equal(grid.Cells, ReadGrid(ConvertedDrawing("Capitals.GRD")).Cells)
    End Sub

    <Fact>
    Public Sub StretchGivesTheDrawingGridTheOtherGridsExtents()
        Dim drawing = ReadGrid(ConvertedDrawing())
        GridName2 = WriteDsaa("target.grd", 2, 2, "100 500", "-20 40", {1, 2, 3, 4})

        GridStretch()

        Dim stretched = ReadGrid(GridName1)
        Assert.Equal({3, 2}, {stretched.Cols, stretched.Rows})
        ' Only the four x and y bounds are compared; the cells keep their 3x2 layout and values.
        Assert.Equal({100.0, 500, -20, 40}, stretched.Bounds.Take(4))
        Assert.Equal(drawing.Cells, stretched.Cells)
    End Sub

    <Fact>
    Public Sub StretchRefusesASecondFileThatIsNoGridAndLeavesTheDrawingGrid()
        Dim before = File.ReadAllBytes(ConvertedDrawing())
        GridName2 = Path.Combine(Folder, "notes.txt")
        File.WriteAllText(GridName2, "not a grid at all")

        Assert.ThrowsAny(Of Exception)(AddressOf GridStretch)
        Assert.Equal(before, File.ReadAllBytes(GridName1))
    End Sub

    <Fact>
    Public Sub BlankEdgesOfAnAsciiGrid()
        ' Values 1 to 20 fill rows from the lowest y, five to a row, so 7, 8, 9 and 12, 13, 14 are
        ' the only inner cells.
        GridName1 = WriteDsaa("edges.grd", 5, 4, "0 4", "0 3", Enumerable.Range(1, 20))

        ClickOK(Sub(f) f.opt1.Checked = True)

        Dim grid = ReadGrid(GridName1)
        Dim b = Blank
        ' An ASCII input comes back as Surfer 6 binary.
        Assert.Equal("DSBB", grid.Id)
        Assert.Equal({b, b, b, b, b,
                      b, 7, 8, 9, b,
                      b, 12, 13, 14, b,
                      b, b, b, b, b}, grid.Cells)
    End Sub

    <Fact>
    Public Sub BlankZeroCellsOfASurfer7Grid()
        GridName1 = Path.Combine(Folder, "zeros.grd")
        Using w As New BinaryWriter(File.Create(GridName1), System.Text.Encoding.ASCII)
            ' The section after DSRB is 4 bytes long and holds version 1.
            w.Write("DSRB".ToCharArray()) : w.Write(4) : w.Write(1)
            ' The 72-byte GRID section holds two Int32 values (rows 2, columns 3) and eight
            ' doubles: x and y origin, spacings, zMin, zMax, rotation and blank.
            w.Write("GRID".ToCharArray()) : w.Write(72) : w.Write(2) : w.Write(3)
            For Each v In {10.0, 20, 1, 1, 0, 5, 0, Blank}
                w.Write(v)
            Next
            w.Write("DATA".ToCharArray()) : w.Write(48)
            For Each v In {0.0, 5, 0, 2.5, 0, 1}
                w.Write(v)
            Next
        End Using

        ClickOK(Sub(f) f.opt2.Checked = True)

        Dim grid = ReadGrid(GridName1)
        Assert.Equal({3, 2}, {grid.Cols, grid.Rows})
        ' xMax = 10 + 1·(3 − 1) = 12 and yMax = 20 + 1·(2 − 1) = 21.
        Assert.Equal({10.0, 12, 20, 21}, grid.Bounds.Take(4))
        Assert.Equal({Blank, 5, Blank, 2.5F, Blank, 1}, grid.Cells)
    End Sub

    <Fact>
    Public Sub BlankLeavesAFileThatIsNoGridUnchanged()
        GridName1 = Path.Combine(Folder, "notes.grd")
        File.WriteAllText(GridName1, "notes" & vbLf & vbLf & vbLf)

        ' The timer is armed before the click because the dialog that follows blocks until it is
        ' answered.
        PressEnterInNextDialog()
        ClickOK(Sub(f) f.opt2.Checked = True)

        Assert.Equal("notes" & vbLf & vbLf & vbLf, File.ReadAllText(GridName1))
    End Sub

    ''' <summary>Converts a 3x2 drawing of six colours with the Convert button, answering its dialog with the name.</summary>
    Private Function ConvertedDrawing(Optional name As String = "out.grd") As String
        Dim image = Path.Combine(Folder, "plot.png")
        Using drawing As New Bitmap(3, 2)
            drawing.SetPixel(0, 0, Color.Red) : drawing.SetPixel(1, 0, Color.Lime) : drawing.SetPixel(2, 0, Color.Blue)
            drawing.SetPixel(0, 1, Color.Black) : drawing.SetPixel(1, 1, Color.White) : drawing.SetPixel(2, 1, Color.Gray)
            drawing.Save(image, Imaging.ImageFormat.Png)
        End Using
        Environment.SetEnvironmentVariable("SURFER_PLOT_IMAGE", image)
        Mainform.SaveFileDialog1.FileName = Path.Combine(Folder, name)
        PressEnterInNextDialog()
        Mainform.btnConvert.PerformClick()
        Return GridName1
    End Function

    ''' <summary>Clicks the default button of the dialog that opens next, as a user pressing Enter does.</summary>
    Private Sub PressEnterInNextDialog()
        Dim answer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler answer.Tick, Sub()
                                    ' Stopping first makes the timer answer only one dialog.
                                    answer.Stop()
                                    ' The tick runs on the message loop of the modal dialog, which
                                    ' is then the last open form.
                                    Windows.Forms.Application.OpenForms.OfType(Of Windows.Forms.Form).Last().AcceptButton.PerformClick()
                                End Sub
        answer.Start()
    End Sub

    Private Function WriteDsaa(name As String, cols As Integer, rows As Integer, x As String, y As String, cells As IEnumerable(Of Integer)) As String
        name = Path.Combine(Folder, name)
        ' The lines follow the Surfer 6 ASCII layout. Min and Max supply zlo and zhi, so cells
        ' must not be empty.
        File.WriteAllLines(name, {"DSAA", cols & " " & rows, x, y, cells.Min() & " " & cells.Max(), String.Join(" ", cells)})
        Return name
    End Function

    ''' <summary>Opens Blank Grid as the Blank button does, sets one row and one column and the option, and clicks OK.</summary>
    Private Sub ClickOK(chooseOption As Action(Of frmBlank))
        BlankForm.Show()
        ' One row and one column are the setting under which the edge test expects a one-cell
        ' border.
        BlankForm.num1.Value = 1
        BlankForm.num2.Value = 1
        chooseOption(BlankForm)
        BlankForm.btnOK.PerformClick()
    End Sub

    Private Function ReadGrid(name As String) As (Id As String, Cols As Integer, Rows As Integer, Bounds As Double(), Cells As Single())
        Using r As New BinaryReader(File.OpenRead(name), System.Text.Encoding.ASCII)
            Dim id = New String(r.ReadChars(4)), cols As Integer = r.ReadInt16(), rows As Integer = r.ReadInt16()
            ' ToArray reads eagerly while the reader is still open, since Select alone would defer
            ' the reads until after Using disposes it.
            Dim bounds = Enumerable.Range(0, 6).Select(Function(n) r.ReadDouble()).ToArray()
            Return (id, cols, rows, bounds, Enumerable.Range(0, cols * rows).Select(Function(n) r.ReadSingle()).ToArray())
        End Using
    End Function
End Class
