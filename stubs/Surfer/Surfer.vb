' Stand-in for Golden Software Surfer's automation server, which is a whole host program and is
' not rebuilt here: the types GridCreator names and a plain Application that lets its code run.
' Its window is plain and empty; its documents and grids do the file work that the program asks of them.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms

Public Enum SrfWindowState
    srfNormal = 1
    srfMaximized = 3
End Enum

Public Enum SrfDocTypes
    srfDocPlot = 1
End Enum

Public Enum SrfZoomTypes
    srfZoomFitToWindow = 2
End Enum

Public Enum SrfGridFormat
    srfGridFmtS6 = 1
End Enum

Public Interface IApplication
    Property Visible As Boolean
    Property WindowState As SrfWindowState
    Property Caption As String
    ReadOnly Property Documents As Documents
    ReadOnly Property ActiveWindow As PlotWindow
    ReadOnly Property ActiveDocument As PlotDocument
    Function NewGrid() As Grid
    Function GridConvert(InFile As String, OutFile As String, Format As SrfGridFormat) As Boolean
    Sub Quit()
End Interface

<ProgId("Surfer.Application")>
Public Class Application
    Implements IApplication

    Private ReadOnly Window As New Form With {.Text = "Surfer"}
    Private ReadOnly Docs As New Documents
    Private State As SrfWindowState = SrfWindowState.srfNormal

    Public Property Visible As Boolean Implements IApplication.Visible
        Get
            Return Window.Visible
        End Get
        Set(value As Boolean)
            Window.Visible = value
        End Set
    End Property

    ' Normal, minimised and maximised are 1, 2 and 3 here and 0, 1 and 2 in FormWindowState. The state
    ' is kept here too, since a window only reads back as maximised where a window manager maximised it.
    Public Property WindowState As SrfWindowState Implements IApplication.WindowState
        Get
            Return State
        End Get
        Set(value As SrfWindowState)
            State = value
            Window.WindowState = CType(value - 1, FormWindowState)
        End Set
    End Property

    Public Property Caption As String Implements IApplication.Caption
        Get
            Return Window.Text
        End Get
        Set(value As String)
            Window.Text = value
        End Set
    End Property

    Public ReadOnly Property Documents As Documents Implements IApplication.Documents
        Get
            Return Docs
        End Get
    End Property

    Public ReadOnly Property ActiveWindow As PlotWindow Implements IApplication.ActiveWindow
        Get
            Return Docs.Active?.Window
        End Get
    End Property

    Public ReadOnly Property ActiveDocument As PlotDocument Implements IApplication.ActiveDocument
        Get
            Return Docs.Active
        End Get
    End Property

    Public Function NewGrid() As Grid Implements IApplication.NewGrid
        Return New Grid
    End Function

    Public Function GridConvert(InFile As String, OutFile As String, Format As SrfGridFormat) As Boolean Implements IApplication.GridConvert
        Dim g As New Grid
        g.LoadFile(InFile, False)
        Return g.SaveFile(OutFile, Format)
    End Function

    Public Sub Quit() Implements IApplication.Quit
        Window.Close()
    End Sub
End Class

Public Class Documents
    Friend Active As PlotDocument

    Public Function Add(DocType As SrfDocTypes) As PlotDocument
        Active = New PlotDocument
        Return Active
    End Function
End Class

' The plot window lives inside the stand-in's empty window, which draws nothing to zoom.
Public Class PlotWindow
    Public WindowState As SrfWindowState

    Public Sub Zoom(Type As SrfZoomTypes)
    End Sub
End Class

Public Class PlotDocument
    Friend ReadOnly Window As New PlotWindow

    ''' <summary>
    ''' Writes the page as a 24-bit TIFF. The page stands for what the user drew: the image file
    ''' named by SURFER_PLOT_IMAGE, else a blank white letter page at 100 DPI.
    ''' </summary>
    Public Function Export(FileName As String, AvoidDialogs As Boolean, Options As String) As Boolean
        Dim drawing As String = Environment.GetEnvironmentVariable("SURFER_PLOT_IMAGE")
        Using page As Bitmap = If(String.IsNullOrEmpty(drawing), New Bitmap(850, 1100), New Bitmap(drawing))
            If String.IsNullOrEmpty(drawing) Then
                Using g As Graphics = Graphics.FromImage(page)
                    g.Clear(Color.White)
                End Using
            End If
            Using tiff As Bitmap = page.Clone(New Rectangle(Point.Empty, page.Size), PixelFormat.Format24bppRgb)
                tiff.Save(FileName, ImageFormat.Tiff)
            End Using
        End Using
        Return True
    End Function
End Class

''' <summary>
''' A grid of nodes, rows from the lowest y up. It reads Surfer 6 binary, Surfer 6 ASCII and
''' Surfer 7 binary files and writes Surfer 6 binary.
''' </summary>
Public Class Grid
    Private Const Blank As Double = 1.70141E+38
    Private nx, ny As Integer
    Private z() As Double
    Public xMin, xMax, yMin, yMax As Double

    Public Function LoadFile(FileName As String, HeaderOnly As Boolean) As Boolean
        Using r As New BinaryReader(File.OpenRead(FileName), Encoding.ASCII)
            Select Case New String(r.ReadChars(4))
                Case "DSBB"
                    nx = r.ReadInt16() : ny = r.ReadInt16()
                    xMin = r.ReadDouble() : xMax = r.ReadDouble() : yMin = r.ReadDouble() : yMax = r.ReadDouble()
                    r.ReadBytes(16) 'zlo, zhi
                    If Not HeaderOnly Then z = ReadValues(Function() r.ReadSingle())
                Case "DSAA"
                    Dim t() As String = File.ReadAllText(FileName).Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries)
                    Dim k As Integer = 0
                    Dim number As Func(Of Double) = Function()
                                                        k += 1
                                                        Return Double.Parse(t(k), CultureInfo.InvariantCulture)
                                                    End Function
                    nx = CInt(number()) : ny = CInt(number())
                    xMin = number() : xMax = number() : yMin = number() : yMax = number()
                    k += 2 'zlo, zhi
                    If Not HeaderOnly Then z = ReadValues(number)
                Case "DSRB"
                    r.ReadBytes(r.ReadInt32()) 'version
                    r.ReadBytes(8) '"GRID" and its size
                    ny = r.ReadInt32() : nx = r.ReadInt32()
                    xMin = r.ReadDouble() : yMin = r.ReadDouble()
                    xMax = xMin + r.ReadDouble() * (nx - 1) : yMax = yMin + r.ReadDouble() * (ny - 1)
                    r.ReadBytes(32 + 8) 'zMin, zMax, rotation, blank value, then "DATA" and its size
                    If Not HeaderOnly Then z = ReadValues(AddressOf r.ReadDouble)
                Case Else
                    Throw New InvalidDataException(FileName & " is not a Surfer grid")
            End Select
        End Using
        Return True
    End Function

    Private Function ReadValues(number As Func(Of Double)) As Double()
        Dim values(nx * ny - 1) As Double
        For n As Integer = 0 To values.Length - 1
            values(n) = number()
        Next
        Return values
    End Function

    ''' <summary>Writes Surfer 6 binary, the one format the program asks for, with zlo and zhi from the non-blank nodes.</summary>
    Public Function SaveFile(FileName As String, Format As SrfGridFormat) As Boolean
        Dim zlo As Double = Double.MaxValue, zhi As Double = Double.MinValue
        For Each v As Double In z
            If v < Blank Then zlo = Math.Min(zlo, v) : zhi = Math.Max(zhi, v)
        Next
        Using w As New BinaryWriter(File.Create(FileName), Encoding.ASCII)
            w.Write("DSBB".ToCharArray())
            w.Write(CShort(nx)) : w.Write(CShort(ny))
            For Each v As Double In {xMin, xMax, yMin, yMax, zlo, zhi}
                w.Write(v)
            Next
            For Each v As Double In z
                w.Write(CSng(v))
            Next
        End Using
        Return True
    End Function
End Class
