<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class fmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmMain))
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.tReadSchematics = New System.Windows.Forms.Timer(Me.components)
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.bSettings = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.bStartAWR = New System.Windows.Forms.Button()
        Me.lAWRDetected = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.clbSchematics = New System.Windows.Forms.CheckedListBox()
        Me.lProjectName = New System.Windows.Forms.Label()
        Me.cbAllSchematics = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tbFileName = New System.Windows.Forms.TextBox()
        Me.bSaveAs = New System.Windows.Forms.Button()
        Me.cbSeparateFiles = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.pbShapes = New System.Windows.Forms.ProgressBar()
        Me.pbStatus = New System.Windows.Forms.ProgressBar()
        Me.bCreate = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'sfd
        '
        Me.sfd.DefaultExt = "obj"
        Me.sfd.Filter = "OBJ files|*.obj|All files|*.*"
        Me.sfd.RestoreDirectory = True
        Me.sfd.Title = "Save as"
        '
        'tReadSchematics
        '
        Me.tReadSchematics.Enabled = True
        Me.tReadSchematics.Interval = 1000
        '
        'fbd
        '
        Me.fbd.Description = "Save to"
        '
        'bSettings
        '
        Me.bSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSettings.Location = New System.Drawing.Point(196, 2)
        Me.bSettings.Name = "bSettings"
        Me.bSettings.Size = New System.Drawing.Size(54, 22)
        Me.bSettings.TabIndex = 11
        Me.bSettings.Text = "Settings"
        Me.bSettings.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.bStartAWR)
        Me.Panel1.Controls.Add(Me.lAWRDetected)
        Me.Panel1.Location = New System.Drawing.Point(4, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(189, 41)
        Me.Panel1.TabIndex = 12
        '
        'bStartAWR
        '
        Me.bStartAWR.Location = New System.Drawing.Point(105, 7)
        Me.bStartAWR.Name = "bStartAWR"
        Me.bStartAWR.Size = New System.Drawing.Size(73, 23)
        Me.bStartAWR.TabIndex = 7
        Me.bStartAWR.Text = "Start AWR"
        Me.bStartAWR.UseVisualStyleBackColor = True
        '
        'lAWRDetected
        '
        Me.lAWRDetected.AutoSize = True
        Me.lAWRDetected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lAWRDetected.Location = New System.Drawing.Point(3, 12)
        Me.lAWRDetected.Name = "lAWRDetected"
        Me.lAWRDetected.Size = New System.Drawing.Size(96, 13)
        Me.lAWRDetected.TabIndex = 6
        Me.lAWRDetected.Text = "AWR not detected"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.clbSchematics)
        Me.Panel2.Controls.Add(Me.lProjectName)
        Me.Panel2.Controls.Add(Me.cbAllSchematics)
        Me.Panel2.Location = New System.Drawing.Point(4, 45)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(246, 115)
        Me.Panel2.TabIndex = 13
        '
        'clbSchematics
        '
        Me.clbSchematics.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbSchematics.CheckOnClick = True
        Me.clbSchematics.FormattingEnabled = True
        Me.clbSchematics.Location = New System.Drawing.Point(3, 28)
        Me.clbSchematics.Name = "clbSchematics"
        Me.clbSchematics.Size = New System.Drawing.Size(236, 79)
        Me.clbSchematics.TabIndex = 11
        '
        'lProjectName
        '
        Me.lProjectName.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lProjectName.Location = New System.Drawing.Point(51, 4)
        Me.lProjectName.Name = "lProjectName"
        Me.lProjectName.Size = New System.Drawing.Size(121, 16)
        Me.lProjectName.TabIndex = 10
        Me.lProjectName.Text = "Project"
        '
        'cbAllSchematics
        '
        Me.cbAllSchematics.AutoSize = True
        Me.cbAllSchematics.Location = New System.Drawing.Point(8, 3)
        Me.cbAllSchematics.Name = "cbAllSchematics"
        Me.cbAllSchematics.Size = New System.Drawing.Size(37, 17)
        Me.cbAllSchematics.TabIndex = 9
        Me.cbAllSchematics.Text = "All"
        Me.cbAllSchematics.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.tbFileName)
        Me.Panel3.Controls.Add(Me.bSaveAs)
        Me.Panel3.Controls.Add(Me.cbSeparateFiles)
        Me.Panel3.Location = New System.Drawing.Point(4, 161)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(246, 68)
        Me.Panel3.TabIndex = 14
        '
        'tbFileName
        '
        Me.tbFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFileName.Location = New System.Drawing.Point(86, 31)
        Me.tbFileName.Name = "tbFileName"
        Me.tbFileName.Size = New System.Drawing.Size(144, 20)
        Me.tbFileName.TabIndex = 10
        '
        'bSaveAs
        '
        Me.bSaveAs.Location = New System.Drawing.Point(5, 29)
        Me.bSaveAs.Name = "bSaveAs"
        Me.bSaveAs.Size = New System.Drawing.Size(75, 23)
        Me.bSaveAs.TabIndex = 9
        Me.bSaveAs.Text = "Export to"
        Me.bSaveAs.UseVisualStyleBackColor = True
        '
        'cbSeparateFiles
        '
        Me.cbSeparateFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbSeparateFiles.AutoSize = True
        Me.cbSeparateFiles.Location = New System.Drawing.Point(5, 2)
        Me.cbSeparateFiles.Name = "cbSeparateFiles"
        Me.cbSeparateFiles.Size = New System.Drawing.Size(184, 17)
        Me.cbSeparateFiles.TabIndex = 8
        Me.cbSeparateFiles.Text = "Save schematics to separate files"
        Me.cbSeparateFiles.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.pbShapes)
        Me.Panel4.Controls.Add(Me.pbStatus)
        Me.Panel4.Controls.Add(Me.bCreate)
        Me.Panel4.Location = New System.Drawing.Point(4, 230)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(246, 46)
        Me.Panel4.TabIndex = 15
        '
        'pbShapes
        '
        Me.pbShapes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbShapes.Location = New System.Drawing.Point(8, 26)
        Me.pbShapes.Name = "pbShapes"
        Me.pbShapes.Size = New System.Drawing.Size(144, 11)
        Me.pbShapes.TabIndex = 13
        '
        'pbStatus
        '
        Me.pbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStatus.Location = New System.Drawing.Point(8, 9)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(144, 11)
        Me.pbStatus.TabIndex = 12
        '
        'bCreate
        '
        Me.bCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bCreate.Location = New System.Drawing.Point(158, 9)
        Me.bCreate.Name = "bCreate"
        Me.bCreate.Size = New System.Drawing.Size(75, 28)
        Me.bCreate.TabIndex = 11
        Me.bCreate.Text = "Start"
        Me.bCreate.UseVisualStyleBackColor = True
        '
        'fmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(253, 278)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bSettings)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fmMain"
        Me.Text = "3D OBJ Export"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents clbSchematics As CheckedListBox
    Friend WithEvents sfd As SaveFileDialog
    Friend WithEvents tReadSchematics As Timer
    Friend WithEvents fbd As FolderBrowserDialog
    Friend WithEvents cbAllSchematics As CheckBox
    Friend WithEvents lProjectName As Label
    Friend WithEvents bSettings As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents bStartAWR As Button
    Friend WithEvents lAWRDetected As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents tbFileName As TextBox
    Friend WithEvents bSaveAs As Button
    Friend WithEvents cbSeparateFiles As CheckBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents pbShapes As ProgressBar
    Friend WithEvents pbStatus As ProgressBar
    Friend WithEvents bCreate As Button
End Class
