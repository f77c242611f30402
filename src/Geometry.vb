''' <summary>
''' Writes geometry and materials as Wavefront OBJ and MTL text. _vertex and _surface each render
''' one "v" or "f" line. _materials holds the material list: byValues finds an existing colour and
''' specular pair and Add appends a new one, and both give back the list index, so a caller can look
''' up before adding. save writes every material in list order, with the number format made
''' independent of the culture's decimal separator.
''' </summary>
Public Class _vertex
    Public x As Double
    Public y As Double
    Public z As Double

    Public Sub New()

    End Sub

    Function asString() As String
        Dim result As String
        ' F6 follows the current culture, so in a comma culture 1.5 gives "1,500000", which the
        ' Replace turns into "1.500000".
        result = ("v " + x.ToString("F6") + " " + y.ToString("F6") + " " + z.ToString("F6")).Replace(",", ".")
        Return result
    End Function
End Class

Public Class _surface
    Public item As New List(Of Integer)
    Public colorIndex As Integer = -1

    Sub Clear()
        item.Clear()
    End Sub
    ''' <summary>
    ''' Indices are written as stored, with no offset, so item must already hold OBJ's 1-based
    ''' vertex numbers; the line ends with a trailing space.
    ''' </summary>
    Function asString() As String

        Dim line As String = "f "
        For i As Integer = 0 To item.Count - 1
            line += item(i).ToString() & " "
        Next
        Return line

    End Function
End Class

Public Class _material
    Public name As String = ""
    Public diffuseColor As Integer
    Public specular As Double = 0

End Class


Public Class _materials
    Public items As New List(Of _material)

    Sub Clear()
        items.Clear()
    End Sub
    Function Add(ByVal diffColor As Integer, ByVal specular As Double) As Integer
        Dim mtl As New _material()

        ' The name is taken from the count before the add, so it matches the returned index (mtl_0
        ' at 0, mtl_1 at 1) as long as items only changes through Add and Clear.
        mtl.name = "mtl_" & items.Count.ToString
        mtl.diffuseColor = diffColor
        mtl.specular = specular

        items.Add(mtl)
        Return items.Count - 1
    End Function
    Function byValues(ByVal color As Integer, ByVal specular As Double) As Integer
        For i As Integer = 0 To items.Count - 1
            Dim mtl As _material
            mtl = items(i)
            ' Specular is compared by exact Double equality; the first match wins and -1 means
            ' none.
            If mtl.diffuseColor = color And mtl.specular = specular Then
                Return i
            End If
        Next
        Return -1
    End Function

    Sub save(ByVal fname As String)
        Dim result As String
        Dim enc As New System.Text.UTF8Encoding(False)

        ' UTF8Encoding(False) writes no byte order mark, and the False append flag overwrites any
        ' existing file.
        Dim file As New System.IO.StreamWriter(fname, False, enc)
        Dim mtl As _material
        For i As Integer = 0 To items.Count - 1
            mtl = items(i)
            result = "newmtl " & mtl.name
            file.WriteLine(result)
            result = "Ka 0.000000 0.000000 0.000000"
            file.WriteLine(result)

            Dim color As System.Drawing.Color
            color = System.Drawing.Color.FromArgb(mtl.diffuseColor)
            ' FromArgb reads the integer as &HAARRGGBB, so a &H00BBGGRR colour keeps its red in
            ' the B byte; writing B, G, R gives red, green, blue, e.g. 255 becomes "Kd 1.000000
            ' 0.000000 0.000000".
            result = "Kd " & (color.B / 255.0).ToString("F6") & " " & (color.G / 255.0).ToString("F6") & " " & (color.R / 255.0).ToString("F6")
            result = result.Replace(",", ".")

            file.WriteLine(result)

            Dim specStr As String
            specStr = mtl.specular.ToString("F6")
            specStr = " " & specStr.Replace(",", ".")

            ' The one specular value fills all three Ks channels.
            result = "Ks" & specStr & specStr & specStr
            file.WriteLine(result)

            ' Every material gets the same fixed d, Tr, illum and Ns values, and the same black Ka
            ' above; only Kd and Ks vary.
            result = "d 0.500000"
            file.WriteLine(result)
            result = "Tr 0.500000"
            file.WriteLine(result)
            result = "illum 1"
            file.WriteLine(result)
            result = "Ns 0.000000"
            file.WriteLine(result)

        Next

        file.Close()
    End Sub


End Class
