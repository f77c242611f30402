Imports System.Globalization

''' <summary>
''' Each test writes a project description, exports through the main window and reads the written
''' OBJ and MTL files back to check their counts, heights and colours.
''' </summary>
Public Class ExportTests
    Inherits UI

    ''' <summary>
    ''' An exported OBJ file as a reader takes it: its vertices, and its faces with their material.
    ''' </summary>
    Private Class ObjFile
        Public vertices As New List(Of Double())
        ''' <summary>
        ''' Each face is paired with the material named by the latest usemtl line before it, or with
        ''' "" if none came before.
        ''' </summary>
        Public faces As New List(Of (material As String, items As Integer()))

        Sub New(fileName As String)
            Dim material = ""
            For Each line In File.ReadAllLines(fileName)
                Dim f = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Select Case f(0)
                    ' Coordinates are parsed with the invariant culture, so a comma decimal
                    ' separator in the file would fail here.
                    Case "v" : vertices.Add(f.Skip(1).Select(Function(n) Double.Parse(n, CultureInfo.InvariantCulture)).ToArray())
                    Case "usemtl" : material = f(1)
                    Case "f" : faces.Add((material, f.Skip(1).Select(AddressOf Integer.Parse).ToArray()))
                End Select
            Next
        End Sub

        Function zOf(material As String) As IEnumerable(Of Double)
            ' Gives the distinct heights, in ascending order, of all vertices used by faces of one
            ' material; the i - 1 turns OBJ's 1-based index into a list position.
            Return faces.Where(Function(s) s.material = material).SelectMany(Function(s) s.items).Select(Function(i) vertices(i - 1)(2)).Distinct().OrderBy(Function(z) z)
        End Function
    End Class

    ''' <summary>
    ''' With separate set, the file name is the folder plus a trailing separator; otherwise it is
    ''' scene.obj in that folder. checkedItems are 0-based list positions.
    ''' </summary>
    Private Function exportChecked(separate As Boolean, ParamArray checkedItems() As Integer) As Dialogs
        Dim f = startAWR()
        CType(find(f, "cbSeparateFiles"), CheckBox).Checked = separate
        CType(find(f, "tbFileName"), TextBox).Text = If(separate, folder & Path.DirectorySeparatorChar, Path.Combine(folder, "scene.obj"))
        For Each i In checkedItems
            CType(find(f, "clbSchematics"), CheckedListBox).SetItemChecked(i, True)
        Next
        Return export(f)
    End Function

    <Fact>
    Sub ExportsTheCheckedSchematicsShapesAsPrismsInTheirLayersColours()
        writeProject("project Lab", "schematic A",
                     "layer 0.002 0.5 1 0.5 255", "object", "polygon 0 0 1 0 1 1",
                     "layer 0.01 0.25 1 0.5 16711680", "object", "ellipse 1 1 3 1 3 2 1 2",
                     "layer 0.002 0.5 0 0.5 65280", "object", "polygon 5 5 6 5 6 6",
                     "schematic B", "layer 0.002 0.5 1 0.5 255", "object", "polygon 9 9 10 9 10 10")

        Assert.Equal({"MessageBoxForm"}, exportChecked(False, 0).shown)

        Dim obj As New ObjFile(Path.Combine(folder, "scene.obj"))
        ' A triangle and a 42-point ellipse, each with a bottom and a top vertex a point.
        Assert.Equal(2 * 3 + 2 * 42, obj.vertices.Count)
        ' The expected values show coordinates scaled by 1000: the layer's ZPosition of 0.5
        ' becomes a height of 500.
        Assert.Equal({1000.0, 0, 500}, obj.vertices(2))
        ' The third shape's layer has Visible 0 and schematic B is unchecked, so neither adds a
        ' material or vertices.
        Assert.Equal({"mtl_0", "mtl_1"}, obj.faces.Select(Function(s) s.material).Distinct())
        ' The triangle makes 3 side faces and 2 caps.
        Assert.Equal(3 + 2, obj.faces.Where(Function(s) s.material = "mtl_0").Count)
        Assert.Equal(42 + 2, obj.faces.Where(Function(s) s.material = "mtl_1").Count)
        ' Sides, top and bottom: each vertex of a closed prism stands in two sides and one cap.
        Assert.All(Enumerable.Range(1, obj.vertices.Count), Sub(v) Assert.Equal(3, obj.faces.Where(Function(s) s.items.Contains(v)).Count))
        ' The bottom is at ZPosition 0.5, which gives 500, and the top adds the thickness 0.002,
        ' which gives 502.
        Assert.Equal({500.0, 502}, obj.zOf("mtl_0"))
        ' 0.25 and 0.25 + 0.01 become 250 and 260.
        Assert.Equal({250.0, 260}, obj.zOf("mtl_1"))

        Dim mtl = File.ReadAllLines(Path.Combine(folder, "scene.obj.mtl"))
        ' 255 is red and 16711680 (&HFF0000) is blue in the &H00BBGGRR order, which is why they
        ' give Kd 1 0 0 and Kd 0 0 1.
        Assert.Equal({"newmtl mtl_0", "Kd 1.000000 0.000000 0.000000", "newmtl mtl_1", "Kd 0.000000 0.000000 1.000000"},
                     mtl.Where(Function(l) l.StartsWith("newmtl") Or l.StartsWith("Kd")))
    End Sub

    <Fact>
    Sub OneFileToAFolderIsNamedAfterTheProjectFile()
        writeProject("project Lab", "schematic A", "layer 0.002 0 1 0.5 255", "object", "polygon 0 0 1 0 1 1")
        Dim f = startAWR()
        CType(find(f, "tbFileName"), TextBox).Text = folder & Path.DirectorySeparatorChar
        CType(find(f, "clbSchematics"), CheckedListBox).SetItemChecked(0, True)

        Assert.Equal({"MessageBoxForm"}, export(f).shown)

        ' The file is named after the project file test.project; its 6 vertices are the triangle's
        ' 3 points, each at the bottom and the top.
        Assert.Equal(6, New ObjFile(Path.Combine(folder, "test.project.obj")).vertices.Count)
    End Sub

    <Fact>
    Sub SeparateFilesWriteAnObjAndMtlPerSchematic()
        writeProject("project Lab", "layer 0.002 0 1 0.5 255",
                     "schematic A", "object", "polygon 0 0 1 0 1 1",
                     "schematic B", "object", "polygon 0 0 1 0 1 1 0 1")

        exportChecked(True, 0, 1)

        Assert.Equal(6, New ObjFile(Path.Combine(folder, "A.obj")).vertices.Count)
        ' B's four-point polygon gives 4 bottom and 4 top vertices.
        Assert.Equal(8, New ObjFile(Path.Combine(folder, "B.obj")).vertices.Count)
        Assert.True(File.Exists(Path.Combine(folder, "A.obj.mtl")) And File.Exists(Path.Combine(folder, "B.obj.mtl")))
    End Sub

    <Fact>
    Sub FreeVersionWritesFiftyDrawingObjectsAndSaysSoOnce()
        Dim lines As New List(Of String) From {"project Lab", "schematic A", "layer 0.002 0 1 0.5 255"}
        For i = 1 To 60
            lines.AddRange({"object", "polygon 0 0 1 0 1 1"})
        Next
        writeProject(lines.ToArray())

        ' The restriction dialog shows once, before the closing message box, rather than once for
        ' each object past the limit.
        Assert.Equal({"fmResticted", "MessageBoxForm"}, exportChecked(False, 0).shown)

        ' Of the 60 triangles, only 50 are written, at 6 vertices each.
        Assert.Equal(50 * 6, New ObjFile(Path.Combine(folder, "scene.obj")).vertices.Count)
    End Sub
End Class
