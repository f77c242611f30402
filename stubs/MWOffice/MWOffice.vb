' Stand-in for the MWOffice host, the circuit-design CAD program that ObjEx reaches over COM and
' that can't be had here. It holds only the members that ObjEx calls. Its project is the plain text
' description named by the environment variable MWOFFICE_PROJECT, one item a line:
'   project NAME | schematic NAME | layer THICKNESS ZPOSITION VISIBLE(1/0) BLEND FILLCOLOR |
'   object | polygon X1 Y1 X2 Y2 ... | ellipse X1 Y1 X2 Y2 X3 Y3 X4 Y4
Imports System.Globalization
Imports System.IO

Public Enum mwShapeType
    mwST_Polygon
    mwST_Ellipse
End Enum

''' <summary>
''' A collection as the host's collections are read: Count and a 1-based Item.
''' </summary>
Public Class Items(Of T)
    Private list As New List(Of T)

    Public ReadOnly Property Count As Integer
        Get
            Return list.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As T
        Get
            Return list(index - 1)
        End Get
    End Property

    Friend Sub Add(ByVal value As T)
        list.Add(value)
    End Sub
End Class

Public Class Application
    ''' <summary>
    ''' Reads the description anew at each call, so an edited file shows as an edited project.
    ''' </summary>
    Public ReadOnly Property Project As Project
        Get
            Return New Project(Environment.GetEnvironmentVariable("MWOFFICE_PROJECT"))
        End Get
    End Property
End Class

Public Class Project
    Public Name As String = ""
    Public Filename As String = ""
    Public Schematics As New Items(Of Schematic)

    Friend Sub New(ByVal path As String)
        If String.IsNullOrEmpty(path) OrElse Not File.Exists(path) Then Return
        Filename = System.IO.Path.GetFileName(path)
        Dim schm As Schematic = Nothing, drObj As DrawingObject = Nothing, layer As DrawingLayer = Nothing
        For Each line In File.ReadAllLines(path)
            Dim f = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length = 0 Then Continue For
            Select Case f(0)
                Case "project"
                    Name = f(1)
                Case "schematic"
                    schm = New Schematic With {.Name = f(1)}
                    Schematics.Add(schm)
                Case "layer"
                    layer = New DrawingLayer With {.Thickness = number(f(1)), .ZPosition = number(f(2)), .Visible = (f(3) = "1"),
                                                   .Blend = number(f(4)), .FillColor = CInt(f(5))}
                Case "object"
                    drObj = New DrawingObject
                    schm.Layout.DrawingObjects.Add(drObj)
                Case "polygon", "ellipse"
                    Dim shape As New Shape With {.DrawingLayer = layer,
                        .Type = If(f(0) = "polygon", mwShapeType.mwST_Polygon, mwShapeType.mwST_Ellipse)}
                    For i = 1 To f.Length - 2 Step 2
                        shape.Vertices.Add(New Vertex With {.x = number(f(i)), .y = number(f(i + 1))})
                    Next
                    drObj.Shapes.Add(shape)
                Case Else
                    Throw New InvalidDataException("Unknown line in " & path & ": " & line)
            End Select
        Next
    End Sub

    Private Shared Function number(ByVal text As String) As Double
        Return Double.Parse(text, CultureInfo.InvariantCulture)
    End Function
End Class

Public Class Schematic
    Public Name As String
    Public Layout As New Layout
End Class

Public Class Layout
    Public DrawingObjects As New Items(Of DrawingObject)
End Class

Public Class DrawingObject
    Public Shapes As New Items(Of Shape)
End Class

Public Class Shape
    Public Type As mwShapeType
    Public Vertices As New Items(Of Vertex)
    Public DrawingLayer As DrawingLayer
End Class

Public Class Vertex
    Public x As Double
    Public y As Double
End Class

Public Class DrawingLayer
    Public Thickness As Double
    Public ZPosition As Double
    Public Visible As Boolean
    Public Blend As Double
    ''' <summary>
    ''' A COM colour, &amp;H00BBGGRR.
    ''' </summary>
    Public FillColor As Integer
End Class
