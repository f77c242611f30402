''' <summary>
''' Settings dialog that shows this machine's ID for product "OE" and the expiry of the stored key,
''' and lets the user enter a new key. setup must run before the form is shown; saving writes the
''' key back through settings.
''' </summary>
Public Class fmSettings
    Dim settings As _settings
    Sub setup(ByRef aSettings As _settings)
        Dim ID As String
        settings = aSettings
        ID = getID("OE")
        tbID.Text = getReadableID(ID)
        Dim validUntil As Date

        validUntil = KeyMan.keyValidUntil(ID, settings.key)
        lValid.Text = validUntil.ToShortDateString
        ' Expired keys, including those failing the CRC, turn the date red and show tbFree.
        If validUntil < Now Then
            lValid.ForeColor = System.Drawing.Color.Red
            tbFree.Show()
        Else
            tbFree.Hide()
        End If
        tbSerial.Text = settings.key
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        settings.key = tbSerial.Text
        settings.save()
        Me.Close()
    End Sub

    Private Sub llGoToSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llGoToSite.LinkClicked
        llGoToSite.LinkVisited = True
        ' Navigate to a URL.
        System.Diagnostics.Process.Start("https://www.vendor.example/products/software/awr-3d-export/")
    End Sub
End Class
