' Exports the layout geometry of chosen schematics in an MWOffice project to OBJ-style mesh files
' through the shared objEx instance. A timer polls the running application for a project and keeps
' the schematic checklist in step with it, so checklist index i - 1 matches schematic i. On
' Create, each checked schematic's drawing objects are walked, and every visible polygon or
' ellipse shape is extruded into a prism by adding bottom and top vertex pairs, quad side faces,
' and top and bottom faces to obj. The mesh is then saved once per schematic or once for the whole
' run. Settings, holding the save path and licence key, are loaded on form load and saved on
' close.
Imports System.IO
Public Class fmMain
    Dim App As MWOffice.Application
    Dim Project As MWOffice.Project
    ''' <summary>
    ''' Mesh that gathers vertices, faces and materials across shapes; it is cleared at the start of
    ''' each export and after each per-schematic save.
    ''' </summary>
    Dim obj As New objEx
    Dim settings As New _settings
    ''' <summary>
    ''' Counts every drawing object visited in a run, skipped ones included, so the unlicensed limit
    ''' spans all chosen schematics.
    ''' </summary>
    Dim objectsExported As Integer
    Dim licenseOK As Boolean

    ''' <summary>
    ''' Sets the Project field as a side effect, and callers rely on it. Any exception, including
    ''' App not yet being created, gives False, and a project with an empty name also counts as not
    ''' available.
    ''' </summary>
    Private Function isAWRAvailable() As Boolean
        isAWRAvailable = False
        Try
            Project = App.Project
            isAWRAvailable = Not Project.Name = ""
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Applies the unlicensed limit across all schematics in one export, because objectsExported is
    ''' reset only when Start is clicked. Objects are checked before the counter increments, so
    ''' counts 0 to 49 are exported (50 objects) and the rest are skipped.
    ''' </summary>
    Private Sub processSchematic(ByRef schm As MWOffice.Schematic)
        Dim num As Integer = schm.Layout.DrawingObjects.Count
        For i = 1 To num
            ' For example, with 60 objects and no licence, objects 0 to 49 are exported, object 50
            ' shows the dialog, and 51 to 59 are skipped silently. Skipped objects never reach
            ' processDrawingObject, so the overall progress bar stops advancing for them.
            If ((objectsExported >= 50) And Not licenseOK) Then
                ' show only once
                If (objectsExported = 50) Then
                    Dim f As New fmResticted
                    f.ShowDialog()
                End If

            Else
                Dim drObj = schm.Layout.DrawingObjects.Item(i)
                processDrawingObject(drObj)
            End If
            objectsExported = objectsExported + 1
        Next
    End Sub

    ''' <summary>
    ''' Advances the overall bar by one per object and counts each shape on the per-shape bar.
    ''' Shapes that are neither polygons nor ellipses are counted but add no geometry.
    ''' </summary>
    Private Sub processDrawingObject(ByRef drObj As MWOffice.DrawingObject)
        pbStatus.Increment(1)
        pbShapes.Value = 0
        pbShapes.Maximum = drObj.Shapes.Count

        Dim shape As MWOffice.Shape
        For iShape = 1 To drObj.Shapes.Count
            shape = drObj.Shapes(iShape)
            If shape.Type = MWOffice.mwShapeType.mwST_Polygon Then
                exportPolygon(shape)
            ElseIf shape.Type = MWOffice.mwShapeType.mwST_Ellipse Then
                exportEllipse(shape)
            End If
            pbShapes.Increment(1)
        Next
        pbShapes.Value = 0
    End Sub

    ''' <summary>
    ''' Builds a prism from the ellipse's bounding box. The shape is skipped unless it has exactly 4
    ''' vertices, and, as in exportPolygon, when its layer is hidden.
    ''' </summary>
    Private Sub exportEllipse(ByRef shape As MWOffice.Shape)
        ' Returns before any material lookup, so a rejected shape adds nothing to obj.
        If shape.Vertices.Count <> 4 Then
            Exit Sub
        End If
        Dim x1 As Double = shape.Vertices.Item(1).x
        Dim x2 As Double = shape.Vertices.Item(1).x
        Dim y1 As Double = shape.Vertices.Item(1).y
        Dim y2 As Double = shape.Vertices.Item(1).y
        For iVert = 2 To shape.Vertices.Count
            x1 = Math.Min(x1, shape.Vertices.Item(iVert).x)
            x2 = Math.Max(x2, shape.Vertices.Item(iVert).x)
            y1 = Math.Min(y1, shape.Vertices.Item(iVert).y)
            y2 = Math.Max(y2, shape.Vertices.Item(iVert).y)
        Next

        ' Semi-axes a and b are half the bounding box width and height.
        Dim a As Double = (x2 - x1) / 2
        Dim b As Double = (y2 - y1) / 2
        Dim scale As Integer = 1000
        Dim thickness As Double = shape.DrawingLayer.Thickness
        Dim z1 As Double = shape.DrawingLayer.ZPosition
        Dim visible As Boolean = shape.DrawingLayer.Visible
        ' Hidden layers return before numV0 is read or any material is added.
        If Not visible Then
            Exit Sub
        End If

        Dim surfTop = New _surface
        Dim surfBtmIdx = 0
        Dim surfBtm = New _surface

        ' numV0 is the vertex count before this shape. The closing face takes numV0 + 1 and numV0
        ' + 2 as this shape's first bottom and top vertices, which holds when addVertex returns
        ' the new vertex count.
        Dim numV0 = obj.vertices.Count : Dim surfTopIdx As Integer
        Dim blend = shape.DrawingLayer.Blend
        Dim color = shape.DrawingLayer.FillColor
        ' Shapes with the same fill colour and blend share one material; a negative result means
        ' none exists yet.
        Dim surfaceMat = obj.materials.byValues(color, blend)
        If surfaceMat < 0 Then
            surfaceMat = obj.materials.Add(color, blend)
        End If
        ' Only the layer offset is scaled here, while the thickness is scaled when each top vertex
        ' is built.
        z1 = z1 * scale

        ' x2 and y2 now hold the centre, not the max corner. For example, x from 1 to 3 gives a =
        ' 1 and centre 2.
        x2 = x1 + a : y2 = y1 + b
        Dim t As Double = 0 : Dim x, y As Double
        ' t runs 0, 0.15, … 6.15, which gives 42 points around the ellipse. The last point is not
        ' the first one, so the closing face below joins them.
        While (t <= 2 * Math.PI)
            x = a * Math.Cos(t) + x2 : y = b * Math.Sin(t) + y2
            ' Each point adds two vertices, bottom then top. surfTopIdx is the top index and
            ' surfTopIdx - 1 is the bottom index, which all the face indices below rely on.
            obj.addVertex(x * scale, y * scale, 0 + z1)
            surfTopIdx = obj.addVertex(x * scale, y * scale, thickness * scale + z1)

            surfBtmIdx = surfTopIdx - 1
            surfBtm.item.Add(surfBtmIdx)
            surfTop.item.Add(surfTopIdx)

            ' The first point gives i = 2 and the second i = 4, so only the first point is
            ' skipped, because no previous pair exists yet.
            Dim i = surfTopIdx - numV0
            If (i > 2) Then
                ' add side surfaces
                Dim sn As New _surface
                ' Joins the previous pair (surfTopIdx-3, surfTopIdx-2) to the current pair
                ' (surfTopIdx-1, surfTopIdx).
                sn.item.Add(surfTopIdx - 3) : sn.item.Add(surfTopIdx - 2) : sn.item.Add(surfTopIdx) : sn.item.Add(surfTopIdx - 1)
                sn.colorIndex = surfaceMat
                obj.surfaces.Add(sn)

            End If

            t = t + 0.15
        End While

        ' close the side wall
        Dim sc As New _surface
        ' Joins the last bottom and top pair to the shape's first pair.
        sc.item.Add(surfTopIdx - 1) : sc.item.Add(surfTopIdx) : sc.item.Add(numV0 + 2) : sc.item.Add(numV0 + 1)
        sc.colorIndex = surfaceMat
        obj.surfaces.Add(sc)

        surfTop.colorIndex = surfaceMat
        obj.surfaces.Add(surfTop)
        surfBtm.colorIndex = surfaceMat
        obj.surfaces.Add(surfBtm)
    End Sub

    ''' <summary>
    ''' Extrudes the polygon's own vertices, in their given order, into a prism between the layer's
    ''' Z position and Z position plus thickness, both scaled by 1000.
    ''' </summary>
    Private Sub exportPolygon(ByRef shape As MWOffice.Shape)
        Dim surfTop = New _surface
        Dim surfBtmIdx = 0
        Dim surfBtm = New _surface
        Dim srfc As _surface
        Dim scale As Integer = 1000

        Dim surfTopIdx As Integer

        Dim numV0 = obj.vertices.Count
        Dim thickness As Double = shape.DrawingLayer.Thickness
        Dim z1 As Double = shape.DrawingLayer.ZPosition
        Dim visible As Boolean = shape.DrawingLayer.Visible
        ' Hidden layers add no vertices, faces or materials.
        If visible Then

            ' add new material
            Dim blend = shape.DrawingLayer.Blend
            Dim color = shape.DrawingLayer.FillColor
            Dim surfaceMat = obj.materials.byValues(color, blend)
            If surfaceMat < 0 Then
                surfaceMat = obj.materials.Add(color, blend)
            End If

            z1 = z1 * scale

            For i = 1 To shape.Vertices.Count
                Dim x = shape.Vertices.Item(i).x
                Dim y = shape.Vertices.Item(i).y
                obj.addVertex(x * scale, y * scale, 0 + z1)

                surfTopIdx = obj.addVertex(x * scale, y * scale, thickness * scale + z1)

                surfBtmIdx = surfTopIdx - 1
                surfBtm.item.Add(surfBtmIdx)
                surfTop.item.Add(surfTopIdx)

                ' i > 1 here plays the same role as i > 2 in exportEllipse, because the loop
                ' counts points rather than vertices.
                If i > 1 Then
                    ' add side surfaces
                    srfc = New _surface
                    srfc.item.Add(surfTopIdx - 3) : srfc.item.Add(surfTopIdx - 2) : srfc.item.Add(surfTopIdx) : srfc.item.Add(surfTopIdx - 1)
                    srfc.colorIndex = surfaceMat
                    obj.surfaces.Add(srfc)

                End If
            Next

            ' close the polygon
            srfc = New _surface
            srfc.item.Add(surfTopIdx - 1) : srfc.item.Add(surfTopIdx) : srfc.item.Add(numV0 + 2) : srfc.item.Add(numV0 + 1)
            srfc.colorIndex = surfaceMat
            obj.surfaces.Add(srfc)

            ' save top and bottom surfaces
            surfTop.colorIndex = surfaceMat
            obj.surfaces.Add(surfTop)
            surfBtm.colorIndex = surfaceMat
            obj.surfaces.Add(surfBtm)
        End If
    End Sub

    ''' <summary>
    ''' An empty box falls back to the startup folder with a trailing separator, so GetFileName
    ''' returns empty. Any path whose last segment is not empty is reduced to its directory:
    ''' "C:\out\a.obj" gives "C:\out", and "C:\out" with no trailing separator gives "C:\".
    ''' </summary>
    Private Function getSaveDirectory() As String
        Dim saveFile = tbFileName.Text
        If saveFile = "" Then
            saveFile = Application.StartupPath & Path.DirectorySeparatorChar
        End If
        If (Path.GetFileName(saveFile) <> "") Then
            ' got file name not folder
            saveFile = Path.GetDirectoryName(saveFile)
        End If
        Return saveFile
    End Function
    ''' <summary>
    ''' A path ending in a separator is treated as a folder and gets the project's Filename plus
    ''' ".obj". This needs Project to be set already.
    ''' </summary>
    Private Function getSaveFile() As String
        Dim saveFile = tbFileName.Text
        If saveFile = "" Then
            saveFile = Application.StartupPath & Path.DirectorySeparatorChar
        End If
        If Path.GetFileName(saveFile) = "" Then
            ' got folder initial name
            saveFile = Path.Combine(saveFile, Project.Filename & ".obj")
        End If
        Return saveFile
    End Function

    ''' <summary>
    ''' The licence is checked again on each click. The first loop totals the drawing objects of the
    ''' checked schematics so pbStatus can show the run as one bar.
    ''' </summary>
    Private Sub bCreate_Click(sender As Object, e As EventArgs) Handles bCreate.Click
        licenseOK = checkLicense()
        If isAWRAvailable() Then
            objectsExported = 0
            ' estimate total shapes
            Dim numObjects = 0
            For i = 1 To Project.Schematics.Count
                If clbSchematics.GetItemChecked(i - 1) Then
                    numObjects += Project.Schematics.Item(i).Layout.DrawingObjects.Count
                End If
            Next
            pbStatus.Maximum = numObjects : pbStatus.Value = 0
            Dim fileName As String
            obj.Clear()
            For i = 1 To Project.Schematics.Count
                If clbSchematics.GetItemChecked(i - 1) Then
                    Dim schm = Project.Schematics.Item(i)
                    processSchematic(schm)
                    ' In this mode each schematic is saved as its name plus ".obj" in the save
                    ' directory, and obj is emptied so the next file starts fresh.
                    If cbSeparateFiles.Checked Then
                        Dim schName As String = Project.Schematics.Item(i).Name
                        schName = schName & ".obj"
                        fileName = getSaveDirectory()
                        fileName = Path.Combine(fileName, schName)
                        obj.save(fileName)
                        obj.Clear()
                    End If
                End If
            Next
            ' In this mode every checked schematic goes into one file at getSaveFile's path.
            If Not cbSeparateFiles.Checked Then
                obj.save(getSaveFile())
            End If
            pbStatus.Value = 0 : pbShapes.Value = 0

            MsgBox("Saved")
        End If
    End Sub

    ''' <summary>
    ''' Opens the file with the program the shell associates with it, and any start failure is
    ''' ignored.
    ''' </summary>
    Private Sub openViewer(ByVal fileName As String)
        Dim pr As New System.Diagnostics.Process()
        Dim ps As New System.Diagnostics.ProcessStartInfo(fileName)
        ps.UseShellExecute = True
        ps.WindowStyle = ProcessWindowStyle.Normal
        pr.StartInfo = ps
        Try
            pr.Start()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' If Project is Nothing, the count comparison throws and the method returns False. Otherwise
    ''' the names are compared position by position against the list entries.
    ''' </summary>
    Public Function isSchematicsChanged() As Boolean
        Try
            If clbSchematics.Items.Count <> Project.Schematics.Count Then
                Return True
            End If
        Catch ex As Exception
            ' if no project was loaded
            Return False
        End Try
        Dim changed As Boolean = False
        For i = 1 To Project.Schematics.Count
            changed = changed Or (Project.Schematics.Item(i).Name <> clbSchematics.Items.Item(i - 1))
        Next
        Return changed
    End Function
    ''' <summary>
    ''' Stops the timer while the poll runs and restarts it at the end, so each interval counts from
    ''' the end of the last poll.
    ''' </summary>
    Private Sub tReadSchematics_Tick(sender As Object, e As EventArgs) Handles tReadSchematics.Tick
        tReadSchematics.Enabled = False
        Dim isAvail = isAWRAvailable()
        If (isAvail) Then
            lAWRDetected.Text = "Project found"
            lAWRDetected.ForeColor = Color.Green
            bStartAWR.Enabled = False
        Else
            lAWRDetected.Text = "Project not found"
            lAWRDetected.ForeColor = Color.Red
            bStartAWR.Enabled = True
            clbSchematics.Items.Clear()
            lProjectName.Text = "< No project >"
        End If
        If (isAvail) Then
            Try
                Project = App.Project
                lProjectName.Text = Project.Name
                ' The list is rebuilt only when the names differ, so user ticks survive unchanged
                ' polls. A rebuild drops all ticks and unticks the select-all box.
                If isSchematicsChanged() Then
                    clbSchematics.Items.Clear()
                    For i = 1 To Project.Schematics.Count
                        clbSchematics.Items.Add(Project.Schematics.Item(i).Name)
                    Next
                    cbAllSchematics.Checked = False
                End If

            Catch ex As Exception

            End Try
        End If
        tReadSchematics.Enabled = True
    End Sub

    ''' <summary>
    ''' Creates a new application instance only when no project is found, then fills the path box in
    ''' the form that matches the current file mode.
    ''' </summary>
    Private Sub bStartAWR_Click(sender As Object, e As EventArgs) Handles bStartAWR.Click
        If Not isAWRAvailable() Then
            Try
                App = New MWOffice.Application
                Project = App.Project
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        ' This call refreshes Project from the new instance before the path helpers use it.
        If (isAWRAvailable) Then
            If cbSeparateFiles.Checked Then
                tbFileName.Text = getSaveDirectory()
            Else
                tbFileName.Text = getSaveFile()
            End If
        End If
    End Sub

    Private Sub bSaveAs_Click(sender As Object, e As EventArgs) Handles bSaveAs.Click
        If cbSeparateFiles.Checked Then
            fbd.SelectedPath = tbFileName.Text
            If fbd.ShowDialog() = DialogResult.OK Then
                ' The trailing separator makes later GetFileName calls see a folder rather than a
                ' file.
                tbFileName.Text = fbd.SelectedPath & Path.DirectorySeparatorChar
            End If
        Else
            sfd.InitialDirectory = tbFileName.Text
            If sfd.ShowDialog() = DialogResult.OK Then
                tbFileName.Text = sfd.FileName
            End If
        End If
    End Sub

    Private Sub cbSeparateFiles_CheckStateChanged(sender As Object, e As EventArgs) Handles cbSeparateFiles.CheckStateChanged
        ' When switching to separate files, a file path is cut down to its folder. Switching back
        ' keeps the folder, and getSaveFile then adds the project name.
        If cbSeparateFiles.Checked And (Path.GetFileName(tbFileName.Text) <> "") Then
            ' got file name not folder
            tbFileName.Text = Path.GetDirectoryName(tbFileName.Text) & Path.DirectorySeparatorChar
        End If
    End Sub


    Private Sub cbAllSchematics_CheckStateChanged(sender As Object, e As EventArgs)
        For i = 0 To clbSchematics.Items.Count - 1
            clbSchematics.SetItemChecked(i, cbAllSchematics.Checked)
        Next
    End Sub

    Private Sub bSettings_Click(sender As Object, e As EventArgs) Handles bSettings.Click
        Dim f As New fmSettings
        f.setup(settings)
        f.ShowDialog()
    End Sub

    Private Sub fmMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    ''' <summary>
    ''' If no valid licence is found, the settings dialog opens so a key can be entered before use.
    ''' </summary>
    Private Sub fmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' read settings
        settings.load()
        tbFileName.Text = settings.savePath

        If Not checkLicense() Then
            ' not found license, got to settings page
            Dim f As New fmSettings
            f.setup(settings)
            f.ShowDialog()
        End If
    End Sub

    Private Sub fmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' save settings
        settings.savePath = tbFileName.Text
        settings.save()
    End Sub

    ''' <summary>
    ''' Licensed when KeyMan's expiry for the stored key has not passed, or when the fixed cutoff
    ''' has not yet passed.
    ''' </summary>
    Private Function checkLicense() As Boolean
        Dim sn As String = KeyMan.getID("AG")
        Dim valid As Date = New Date(2018, 1, 30)
        Return ((KeyMan.keyValidUntil(sn, settings.key) >= Now) Or (valid >= Now))

    End Function

    ''' <summary>
    ''' Copies the select-all state to every schematic in the list.
    ''' </summary>
    Private Sub cbAllSchematics_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllSchematics.CheckedChanged
        For i = 0 To clbSchematics.Items.Count - 1
            clbSchematics.SetItemChecked(i, cbAllSchematics.Checked)
        Next
    End Sub
End Class
