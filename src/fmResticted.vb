''' <summary>
''' This class is used as modal info for restricted free version
''' </summary>
''' <remarks></remarks>
Public Class fmResticted


    ''' <summary>
    ''' Opens the licence page in the default browser.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("https://www.vendor.example/products/software/3d-export/")
    End Sub
End Class
