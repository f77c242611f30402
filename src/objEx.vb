' Collects a triangle mesh as vertices, three-index surfaces and materials, then writes it as a
' Wavefront OBJ file with a companion material library. save writes vertices, then surfaces with
' material switches, then the .mtl file beside the OBJ.
Imports MWOffice
Imports System.IO
Imports System.Text

Public Class objEx

    Public vertices As New List(Of _vertex)
    Public surfaces As New List(Of _surface)
    Public materials As New _materials


    Public Sub Clear()

        vertices.Clear()

        For i = 0 To surfaces.Count - 1
            surfaces(i).Clear()
        Next

        surfaces.Clear()

        materials.Clear()

    End Sub


    Public Function addVertex(x As Double, y As Double, z As Double) As Integer

        Dim V As New _vertex
        V.x = x
        V.y = y
        V.z = z

        vertices.Add(V)

        ' The count after adding is the new vertex's 1-based position, which is how OBJ faces
        ' number vertices; the first vertex gets 1.
        Return vertices.Count

    End Function


    Public Sub addSurface(v1 As Integer, v2 As Integer, v3 As Integer)

        Dim S As New _surface

        S.item.Add(v1)
        S.item.Add(v2)
        S.item.Add(v3)

        surfaces.Add(S)

    End Sub


    Public Sub save(fname As String)

        Dim UTF8 As New UTF8Encoding(False)
        Dim objWriter As New System.IO.StreamWriter(fname, False, UTF8)

        Dim line As String
        ' ".mtl" is appended to the whole file name, so "part.obj" references "part.obj.mtl".
        Dim file As String = Path.GetFileName(fname) + ".mtl"

        line = "mtllib ./" + file
        objWriter.WriteLine(line)

        'list of vertices
        For i = 0 To vertices.Count - 1
            line = vertices.Item(i).asString
            objWriter.WriteLine(line)
        Next

        'list of surfaces
        Dim s As _surface
        Dim currColorIndex As Integer = -1
        For i = 0 To surfaces.Count - 1
            s = surfaces.Item(i)

            'write material command if material changed
            If (s.colorIndex >= 0 And Not (currColorIndex = s.colorIndex)) Then
                line = "usemtl " + materials.items.Item(s.colorIndex).name
                objWriter.WriteLine(line)
                currColorIndex = s.colorIndex
            End If


            line = s.asString
            objWriter.WriteLine(line)
        Next


        objWriter.Close()


        file = Path.Combine(Path.GetDirectoryName(fname), file)

        materials.save(file)

    End Sub


End Class
