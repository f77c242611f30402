''' <summary>
''' Drives ObjEx's windows as a user does: each test gets its own settings folder and project
''' description for the MWOffice stand-in, finds controls by name and runs the message loop.
''' </summary>
Public MustInherit Class UI
    Implements IDisposable

    Protected folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected projectFile As String = Path.Combine(folder, "test.project")

    Sub New()
        Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(folder, "data"))
        Environment.SetEnvironmentVariable("MWOFFICE_PROJECT", projectFile)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        Directory.Delete(folder, True)
    End Sub

    Protected Sub writeProject(ParamArray lines() As String)
        File.WriteAllLines(projectFile, lines)
    End Sub

    Protected Shared Function find(form As Form, name As String) As Object
        Return form.Controls.Find(name, True)(0)
    End Function

    Protected Shared Sub pump(milliseconds As Integer)
        Dim until = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Opens the main window, closing the Settings dialog that an unlicensed start shows.
    ''' </summary>
    Protected Shared Function start(Optional dialogs As Dialogs = Nothing) As ObjEx.fmMain
        Dim f As New ObjEx.fmMain
        Using closer = If(dialogs, New Dialogs)
            f.Show()
        End Using
        Return f
    End Function

    ''' <summary>
    ''' Opens the main window, clicks Start AWR and waits for a tick of the project watch.
    ''' </summary>
    Protected Shared Function startAWR() As ObjEx.fmMain
        Dim f = start()
        CType(find(f, "bStartAWR"), Button).PerformClick()
        pump(1500)
        Return f
    End Function

    ''' <summary>
    ''' Clicks Start, closing the dialogs that the export shows.
    ''' </summary>
    Protected Shared Function export(f As ObjEx.fmMain) As Dialogs
        Dim dialogs As New Dialogs
        Using dialogs
            CType(find(f, "bCreate"), Button).PerformClick()
        End Using
        Return dialogs
    End Function
End Class

''' <summary>
''' While it lives, closes each modal dialog as it opens, noting its type and, through inspect, what
''' the test wants to read from it.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public shown As New List(Of String)
    Public inspect As Action(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 100}

    Sub New()
        timer.Start()
    End Sub

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
            shown.Add(f.GetType().Name)
            inspect?.Invoke(f)
            f.Close()
        Next
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
