<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TC = New System.Windows.Forms.TabControl()
        Me.tpLicense = New System.Windows.Forms.TabPage()
        Me.tbFree = New System.Windows.Forms.TextBox()
        Me.llGoToSite = New System.Windows.Forms.LinkLabel()
        Me.lValid = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbSerial = New System.Windows.Forms.TextBox()
        Me.tbID = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.bSave = New System.Windows.Forms.Button()
        Me.TC.SuspendLayout()
        Me.tpLicense.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TC
        '
        Me.TC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TC.Controls.Add(Me.tpLicense)
        Me.TC.Location = New System.Drawing.Point(-2, -2)
        Me.TC.Name = "TC"
        Me.TC.SelectedIndex = 0
        Me.TC.Size = New System.Drawing.Size(286, 232)
        Me.TC.TabIndex = 0
        '
        'tpLicense
        '
        Me.tpLicense.Controls.Add(Me.tbFree)
        Me.tpLicense.Controls.Add(Me.llGoToSite)
        Me.tpLicense.Controls.Add(Me.lValid)
        Me.tpLicense.Controls.Add(Me.Label3)
        Me.tpLicense.Controls.Add(Me.Label2)
        Me.tpLicense.Controls.Add(Me.Label1)
        Me.tpLicense.Controls.Add(Me.tbSerial)
        Me.tpLicense.Controls.Add(Me.tbID)
        Me.tpLicense.Location = New System.Drawing.Point(4, 22)
        Me.tpLicense.Name = "tpLicense"
        Me.tpLicense.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLicense.Size = New System.Drawing.Size(278, 206)
        Me.tpLicense.TabIndex = 1
        Me.tpLicense.Text = "License"
        Me.tpLicense.UseVisualStyleBackColor = True
        '
        'tbFree
        '
        Me.tbFree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tbFree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbFree.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbFree.Location = New System.Drawing.Point(13, 125)
        Me.tbFree.Multiline = True
        Me.tbFree.Name = "tbFree"
        Me.tbFree.Size = New System.Drawing.Size(257, 44)
        Me.tbFree.TabIndex = 8
        Me.tbFree.Text = "Free version restricted to 50 shapes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Get license at:"
        Me.tbFree.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'llGoToSite
        '
        Me.llGoToSite.AutoSize = True
        Me.llGoToSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.llGoToSite.Location = New System.Drawing.Point(48, 172)
        Me.llGoToSite.Name = "llGoToSite"
        Me.llGoToSite.Size = New System.Drawing.Size(179, 17)
        Me.llGoToSite.TabIndex = 6
        Me.llGoToSite.TabStop = True
        Me.llGoToSite.Text = "www.vendor.example"
        '
        'lValid
        '
        Me.lValid.AutoSize = True
        Me.lValid.Location = New System.Drawing.Point(86, 99)
        Me.lValid.Name = "lValid"
        Me.lValid.Size = New System.Drawing.Size(10, 13)
        Me.lValid.TabIndex = 5
        Me.lValid.Text = "-"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Valid until"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Key"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ID"
        '
        'tbSerial
        '
        Me.tbSerial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSerial.Location = New System.Drawing.Point(51, 55)
        Me.tbSerial.Name = "tbSerial"
        Me.tbSerial.Size = New System.Drawing.Size(219, 20)
        Me.tbSerial.TabIndex = 1
        '
        'tbID
        '
        Me.tbID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbID.Location = New System.Drawing.Point(51, 20)
        Me.tbID.Name = "tbID"
        Me.tbID.ReadOnly = True
        Me.tbID.Size = New System.Drawing.Size(219, 20)
        Me.tbID.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.bSave)
        Me.Panel1.Location = New System.Drawing.Point(1, 227)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(281, 33)
        Me.Panel1.TabIndex = 1
        '
        'bSave
        '
        Me.bSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSave.Location = New System.Drawing.Point(203, 5)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(75, 23)
        Me.bSave.TabIndex = 0
        Me.bSave.Text = "Save"
        Me.bSave.UseVisualStyleBackColor = True
        '
        'fmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TC)
        Me.MinimizeBox = False
        Me.Name = "fmSettings"
        Me.Text = "Settings"
        Me.TC.ResumeLayout(False)
        Me.tpLicense.ResumeLayout(False)
        Me.tpLicense.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TC As System.Windows.Forms.TabControl
    Friend WithEvents tpLicense As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbSerial As System.Windows.Forms.TextBox
    Friend WithEvents tbID As System.Windows.Forms.TextBox
    Friend WithEvents bSave As System.Windows.Forms.Button
    Friend WithEvents lValid As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents llGoToSite As System.Windows.Forms.LinkLabel
    Friend WithEvents tbFree As System.Windows.Forms.TextBox
End Class
