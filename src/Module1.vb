Imports System.IO.FileStream
Imports System.IO
Imports System.Drawing
Imports System.Reflection

Module Module1

    ''' <summary>
    ''' Must reference a running Surfer application before any export or conversion is called.
    ''' </summary>
    Friend srf As Surfer.IApplication
    Friend doc As Object
    Friend BlankForm As New frmBlank
    Friend Mainform As New Form1
    Friend HelpFile As String = Path.GetDirectoryName([Assembly].GetExecutingAssembly.Location) & "\gridcreator_help\GCrHelp1.1.htm"
    Friend Website As String = "http://www.mapsoftware.example/gridcreator.htm"
    Friend TimeCheck As String

    Friend DrawingName As String
    Friend GridName1 As String
    Friend GridName2 As String

    Friend RowBlanks As Short
    Friend ColBlanks As Short
    Friend BlankNode As Single

    <STAThread()> _
    Sub Main()
        ' ShowDialog rejects a form that is already visible.
        Mainform.Visible = False
        Mainform.ShowDialog()
    End Sub


    Public Function ExportDrawing() As Boolean

        Try
            Mainform.sbrMain.Text = "Exporting drawing..."
            doc = srf.ActiveDocument

            doc.export(DrawingName, True, "Defaults=1,ForgetOptions=1,HDPI=100,VDPI=100,ColorDepth=24,DitherType=2,QuantizeType=0") ' filename, avoid dialogs, options
            Return True


        Catch
            MsgBox("Error exporting drawing")
            Return False

        Finally
            Mainform.sbrMain.Text = ""
        End Try


    End Function

    Public Sub ConvertDrawing()

        Try
            Mainform.sbrMain.Text = "Converting drawing..."

            FileOpen(3, GridName1, OpenMode.Binary, OpenAccess.Write, OpenShare.Default)

            CopyToGrid()

            ' Closes every open file, flushing the grid before the exported drawing is deleted.
            FileClose()
            Kill(DrawingName)

        Catch
            MsgBox("Error converting to grid")

        Finally
            FileClose()
            Mainform.sbrMain.Text = ""
        End Try

    End Sub


    '/////////////////////GRID CONVERSION/////////////////////////

    Public b1, b2, b3, b4, b5, b6, b7, b8 As Byte
    ''' <summary>
    ''' The type of each scratch field fixes how many bytes FilePut writes: Short 2, Integer 4,
    ''' Double 8.
    ''' </summary>
    Public s As Short
    Public i As Integer
    Public l As Long
    Public f As Single
    Public d As Double

    Public Sub CopyToGrid()

        Dim row, col As Integer

        'counters for converting row and col
        'reading this drawing data to this array
        Dim BitMp As New Bitmap(DrawingName)
        Dim ImageColor As Color

        'get values from drawing
        Dim DrawingNumCols As Integer = BitMp.Width
        Dim DrawingNumRows As Integer = BitMp.Height

        'Write Grid Header
        b1 = 68
        ' FilePut positions are 1-based bytes: 4 ID bytes, two Shorts at 5 and 7, six Doubles from
        ' 9 to 56, cell values from 57.
        FilePut(3, b1, 1)
        b1 = 83
        FilePut(3, b1, 2)
        b1 = 66
        FilePut(3, b1, 3)
        FilePut(3, b1, 4) 'B 
        ' Assigning to a Short throws for sizes over 32767; the Catch in ConvertDrawing then
        ' reports the failure.
        s = DrawingNumCols
        FilePut(3, s, 5)

        s = DrawingNumRows
        FilePut(3, s, 7)

        'Write xlow
        d = 0
        FilePut(3, d, 9)
        'Write xhigh
        d = DrawingNumCols - 1
        FilePut(3, d, 17)

        'Write ylow
        d = 0
        FilePut(3, d, 25)
        'Write yhigh
        d = DrawingNumRows - 1
        FilePut(3, d, 33)

        'Write zlow
        d = 0
        FilePut(3, d, 41)
        'Write zhigh
        d = 16777215
        ' RGB packs R + G*256 + B*65536, so white gives 255*65793 = 16777215, the largest cell
        ' value possible.
        FilePut(3, d, 49)

        'begin grid values
        'count to length of array
        Dim ArraySize As Integer = DrawingNumCols * DrawingNumRows
        'dimension an array the size of the grid array
        Dim MapArray(ArraySize - 1) As Integer
        ' Shadows the module-level i inside this method.
        Dim i As Integer = 0
        Dim n As Integer

        For row = 0 To DrawingNumRows - 1
            For col = 0 To DrawingNumCols - 1
                'no values for error colors
                Try
                    'read the values from the bitmap
                    'read row by row, 0 to the last row
                    ImageColor = BitMp.GetPixel(col, row)
                    'write to array
                    MapArray(i) = RGB(ImageColor.R, ImageColor.G, ImageColor.B)
                    i = i + 1

                Catch ex As Exception

                End Try
            Next

        Next

        ' Releases the lock on the image file so ConvertDrawing can delete it afterwards.
        BitMp.Dispose()

        'dimension a grid array the size of the drawing array
        Dim Conversion(ArraySize - 1) As Single

        n = 0
        col = ArraySize
        ' Bitmap rows run top-down and grid rows bottom-up, so rows are copied in reverse: with 4
        ' columns and 3 rows, source offsets 0, 4, 8 go to targets 8, 4, 0.
        For row = 1 To DrawingNumRows
            col = col - DrawingNumCols

            ' Each Integer widens to Single; values up to 16777215 stay exact because a Single
            ' holds every integer below 2^24.
            Array.Copy(MapArray, n, Conversion, col, DrawingNumCols)
            n = n + DrawingNumCols
        Next

        'write the data to the new file
        FilePut(3, Conversion, 57)

    End Sub

    Public Sub GridStretch()
        Dim GridA, NewGrid As Object
        'stretch the sized grid to the original
        'one (overwriting extents and other
        'properties of the original drawing
        GridA = srf.NewGrid
        GridA.loadfile(GridName2, True)
        NewGrid = srf.NewGrid
        NewGrid.loadfile(GridName1, False)
        ' Only the extents are copied; node counts stay, so node spacing changes to fit.
        NewGrid.xmin = GridA.xmin
        NewGrid.xmax = GridA.xmax
        NewGrid.ymin = GridA.ymin
        NewGrid.ymax = GridA.ymax
        NewGrid.savefile(GridName1, CType(1, Surfer.SrfGridFormat))

    End Sub

    Public Function CheckGrid() As Boolean

        CheckGrid = True
        FileOpen(1, GridName1, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Default)

        '******************************************
        'look for {4 bytes} about the image format 
        'before writing zbounds and data values
        FileGet(1, i, 1L)
        ' When the first four bytes read as this Integer, the file is converted in place through a
        ' temporary file.
        If i = 1112691524 Then
            FileClose(1)
            srf.GridConvert(GridName1, GridName1 & ".tmp", CType(1, Surfer.SrfGridFormat))
            Kill(GridName1)
            Rename(GridName1 & ".tmp", GridName1)
        Else
            FileGet(1, b1, 1L)
            FileGet(1, b2, 2L)
            FileGet(1, b3, 3L)
            FileGet(1, b4, 4L)

            ' A DSBB file needs no conversion and is left unchanged.
            If (Chr(b1) & Chr(b2) & Chr(b3) & Chr(b4)) <> "DSBB" Then

                If (Chr(b1) & Chr(b2) & Chr(b3) & Chr(b4)) = "DSAA" Then
                    FileClose(1)
                    srf.GridConvert(GridName1, GridName1 & ".tmp", CType(1, Surfer.SrfGridFormat))
                    Kill(GridName1)
                    Rename(GridName1 & ".tmp", GridName1)

                Else
                    MsgBox("Not a Golden Software grid format")
                    CheckGrid = False

                End If

            End If
        End If

        FileClose()


    End Function

    '///////////////////////BLANK A GRID////////////////////////
    Public Sub GridBlank(ByVal blanking As Byte)

        Dim r As Integer
        Dim c As Integer
        Dim placeholder As Single = 1.70141E+38
        Dim CellVal() As Single
        Dim xdim As Short
        Dim ydim As Short
        Dim i As Integer

        FileOpen(1, GridName1, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Default)

        FileGet(1, xdim, 5L) 'byte 5-6
        FileGet(1, ydim, 7L) 'byte 7-8
        '*we need to ask file open for the dimensions of each grid to figure number of z values
        Dim NumCols As Integer = xdim
        Dim NumRows As Integer = ydim

        ReDim CellVal(NumCols * NumRows - 1) 'resize array to xdim*ydim

        ' False, False reads raw Singles with no array descriptor, matching the layout written
        ' from byte 57.
        FileGet(1, CellVal, 57L, False, False) 'read zvalues from 57 to end

        If blanking = 1 Then

            'blank top rows   
            For r = 0 To NumCols * RowBlanks - 1
                ' Cells are row-major, so the first NumCols*RowBlanks values are whole rows; 10
                ' columns and 2 rows gives indexes 0 to 19.
                CellVal(r) = placeholder
            Next r

            'blank bottom rows
            For r = UBound(CellVal) To UBound(CellVal) - NumCols * RowBlanks + 1 Step -1
                CellVal(r) = placeholder
            Next r

            'blank left side

            i = 0
            For c = 1 To ColBlanks
                ' Stepping a full row from column index i hits that column in every row; with 10
                ' columns, column 0 is 0, 10, 20 and so on.
                For r = i To UBound(CellVal) Step NumCols
                    CellVal(r) = placeholder
                Next r
                i = i + 1
            Next c

            'blank right side

            i = UBound(CellVal)
            For c = 1 To ColBlanks
                ' Stepping back from the last cell walks the last column; each pass moves one
                ' column left.
                For r = i To 0 Step -NumCols
                    CellVal(r) = placeholder
                Next r
                i = i - 1
            Next c

        ElseIf blanking = 2 Then

            'blank zero cells
            For r = 0 To UBound(CellVal)
                ' Only exact zeros are replaced.
                If CellVal(r) = 0 Then CellVal(r) = placeholder
            Next r

        End If

        FilePut(1, CellVal, 57L, False, False)

        FileClose()

    End Sub

End Module
