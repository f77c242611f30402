<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests run serially because each sets process-wide environment variables for its own folder
''' and Dialogs closes any modal form it finds.
''' </summary>
Public Class WindowTests
    Inherits UI

    <Fact>
    Sub UnlicensedStartShowsSettingsWithIdAndPassedDate()
        Dim id = "", valid = "", color As Drawing.Color
        ' inspect runs on a timer tick while the Settings dialog is still open, before Dialogs
        ' closes it, so it reads the live controls.
        Dim dialogs As New Dialogs With {.inspect = Sub(d)
                                                        id = CType(find(d, "tbID"), TextBox).Text
                                                        valid = CType(find(d, "lValid"), Label).Text
                                                        color = CType(find(d, "lValid"), Label).ForeColor
                                                    End Sub}
        Dim f = start(dialogs)

        Assert.Equal({"fmSettings"}, dialogs.shown)
        ' The ID is ten groups of four uppercase hex digits joined by dashes.
        Assert.Matches("^([0-9A-F]{4}-){9}[0-9A-F]{4}$", id)
        ' An unlicensed start shows a validity date that has already passed, in red.
        Assert.True(Date.Parse(valid) < Today)
        Assert.Equal(Drawing.Color.Red, color)
        Assert.Equal("3D OBJ Export", f.Text)
    End Sub

    <Fact>
    Sub StartAWRListsTheProjectAndNamesTheFile()
        writeProject("project Lab", "schematic A", "schematic B")
        Dim f = startAWR()

        Assert.Equal("Project found", CType(find(f, "lAWRDetected"), Label).Text)
        Assert.Equal("Lab", CType(find(f, "lProjectName"), Label).Text)
        Assert.Equal({"A", "B"}, CType(find(f, "clbSchematics"), CheckedListBox).Items.Cast(Of String))
        ' With no stored path, the default is the project file's name plus .obj in the program's
        ' startup folder.
        Assert.Equal(Path.Combine(Application.StartupPath, "test.project.obj"), CType(find(f, "tbFileName"), TextBox).Text)
    End Sub

    <Fact>
    Sub ProjectWatchRebuildsTheListWhenSchematicsChange()
        writeProject("project Lab", "schematic A")
        Dim f = startAWR()
        Dim all As CheckBox = find(f, "cbAllSchematics")
        ' All is checked here to show that the rebuild below clears it.
        all.Checked = True

        writeProject("project Lab", "schematic A", "schematic B")
        pump(1500)

        Dim list As CheckedListBox = find(f, "clbSchematics")
        Assert.Equal({"A", "B"}, list.Items.Cast(Of String))
        ' Once the watch sees the new schematic, the list is rebuilt with nothing checked and All
        ' cleared.
        Assert.Empty(list.CheckedItems)
        Assert.False(all.Checked)

        File.Delete(projectFile)
        pump(1500)
        Assert.Equal("Project not found", CType(find(f, "lAWRDetected"), Label).Text)
        Assert.Empty(list.Items)
    End Sub

    <Fact>
    Sub AllChecksAndUnchecksEverySchematic()
        writeProject("project Lab", "schematic A", "schematic B")
        Dim f = startAWR()
        Dim list As CheckedListBox = find(f, "clbSchematics")

        CType(find(f, "cbAllSchematics"), CheckBox).Checked = True
        ' Checking All checks both schematics, and unchecking it clears them again.
        Assert.Equal(2, list.CheckedItems.Count)
        CType(find(f, "cbAllSchematics"), CheckBox).Checked = False
        Assert.Empty(list.CheckedItems)
    End Sub

    <Fact>
    Sub SeparateFilesTurnsAFileNameIntoItsFolder()
        Dim f = start()
        Dim box As TextBox = find(f, "tbFileName")
        box.Text = Path.Combine(folder, "scene.obj")

        CType(find(f, "cbSeparateFiles"), CheckBox).CheckState = CheckState.Checked

        ' A full file name becomes its folder with a trailing separator.
        Assert.Equal(folder & Path.DirectorySeparatorChar, box.Text)
    End Sub

    <Fact>
    Sub ClosingStoresTheExportPathForTheNextStart()
        Dim f = start()
        CType(find(f, "tbFileName"), TextBox).Text = Path.Combine(folder, "scene.obj")
        f.Close()

        ' The second window starts with the same settings folder, so it shows the path the first
        ' one stored on close.
        Assert.Equal(Path.Combine(folder, "scene.obj"), CType(find(start(), "tbFileName"), TextBox).Text)
    End Sub
End Class
