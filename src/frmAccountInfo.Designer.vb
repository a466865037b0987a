<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAccountInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountInfo))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLicenseData = New System.Windows.Forms.LinkLabel()
        Me.lblLicenseTypeData = New System.Windows.Forms.Label()
        Me.lblLicenseType = New System.Windows.Forms.Label()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.ssLicense = New System.Windows.Forms.StatusStrip()
        Me.slAccount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.slLicense = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnChangeLicense = New System.Windows.Forms.Button()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.lblUpdateInfo = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ttAccount = New System.Windows.Forms.ToolTip(Me.components)
        Me.picSigned = New System.Windows.Forms.PictureBox()
        Me.txtLicenseKey = New System.Windows.Forms.TextBox()
        Me.lblKeyError = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.llContactPrilaLin = New System.Windows.Forms.LinkLabel()
        Me.chkCheckForUpdateAtStartup = New System.Windows.Forms.CheckBox()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.ssLicense.SuspendLayout()
        CType(Me.picSigned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Product Information"
        '
        'lblLicenseData
        '
        Me.lblLicenseData.AutoSize = True
        Me.lblLicenseData.ForeColor = System.Drawing.Color.Blue
        Me.lblLicenseData.LinkArea = New System.Windows.Forms.LinkArea(6, 7)
        Me.lblLicenseData.Location = New System.Drawing.Point(138, 129)
        Me.lblLicenseData.Name = "lblLicenseData"
        Me.lblLicenseData.Size = New System.Drawing.Size(31, 17)
        Me.lblLicenseData.TabIndex = 296
        Me.lblLicenseData.Text = "None"
        Me.ttAccount.SetToolTip(Me.lblLicenseData, "Click to copy License Key to the clipboard")
        Me.lblLicenseData.UseCompatibleTextRendering = True
        '
        'lblLicenseTypeData
        '
        Me.lblLicenseTypeData.AutoSize = True
        Me.lblLicenseTypeData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLicenseTypeData.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseTypeData.ForeColor = System.Drawing.Color.Blue
        Me.lblLicenseTypeData.Location = New System.Drawing.Point(138, 149)
        Me.lblLicenseTypeData.Name = "lblLicenseTypeData"
        Me.lblLicenseTypeData.Size = New System.Drawing.Size(144, 13)
        Me.lblLicenseTypeData.TabIndex = 295
        Me.lblLicenseTypeData.Text = "Lite (Upgrade to PRO now)"
        Me.ttAccount.SetToolTip(Me.lblLicenseTypeData, "Click here to send an email upgrade request to Lanredex")
        '
        'lblLicenseType
        '
        Me.lblLicenseType.AutoSize = True
        Me.lblLicenseType.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseType.Location = New System.Drawing.Point(21, 149)
        Me.lblLicenseType.Name = "lblLicenseType"
        Me.lblLicenseType.Size = New System.Drawing.Size(76, 13)
        Me.lblLicenseType.TabIndex = 293
        Me.lblLicenseType.Text = "License Type:"
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.Location = New System.Drawing.Point(21, 129)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(70, 13)
        Me.lblLicense.TabIndex = 291
        Me.lblLicense.Text = "License Key:"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblInfo.Location = New System.Drawing.Point(21, 102)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(184, 13)
        Me.lblInfo.TabIndex = 290
        Me.lblInfo.Text = "Bookmark Adobe PDF Documents"
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(326, 381)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(79, 23)
        Me.btnExit.TabIndex = 298
        Me.btnExit.Text = "&Close"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(326, 176)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(79, 23)
        Me.btnApply.TabIndex = 297
        Me.btnApply.Text = "&Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        Me.btnApply.Visible = False
        '
        'ssLicense
        '
        Me.ssLicense.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.slAccount})
        Me.ssLicense.Location = New System.Drawing.Point(0, 412)
        Me.ssLicense.Name = "ssLicense"
        Me.ssLicense.Size = New System.Drawing.Size(416, 22)
        Me.ssLicense.TabIndex = 299
        '
        'slAccount
        '
        Me.slAccount.Name = "slAccount"
        Me.slAccount.Size = New System.Drawing.Size(401, 17)
        Me.slAccount.Spring = True
        '
        'slLicense
        '
        Me.slLicense.Name = "slLicense"
        Me.slLicense.Size = New System.Drawing.Size(401, 17)
        Me.slLicense.Spring = True
        '
        'btnChangeLicense
        '
        Me.btnChangeLicense.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChangeLicense.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnChangeLicense.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnChangeLicense.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeLicense.Location = New System.Drawing.Point(24, 175)
        Me.btnChangeLicense.Name = "btnChangeLicense"
        Me.btnChangeLicense.Size = New System.Drawing.Size(97, 24)
        Me.btnChangeLicense.TabIndex = 300
        Me.btnChangeLicense.TabStop = False
        Me.btnChangeLicense.Text = "Change License"
        Me.btnChangeLicense.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnChangeLicense.UseVisualStyleBackColor = True
        '
        'lblUpdate
        '
        Me.lblUpdate.AutoSize = True
        Me.lblUpdate.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdate.ForeColor = System.Drawing.Color.Black
        Me.lblUpdate.Location = New System.Drawing.Point(108, 227)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(67, 21)
        Me.lblUpdate.TabIndex = 304
        Me.lblUpdate.Text = "Updates"
        '
        'lblUpdateInfo
        '
        Me.lblUpdateInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateInfo.Location = New System.Drawing.Point(108, 251)
        Me.lblUpdateInfo.Name = "lblUpdateInfo"
        Me.lblUpdateInfo.Size = New System.Drawing.Size(272, 33)
        Me.lblUpdateInfo.TabIndex = 305
        Me.lblUpdateInfo.Text = "Product updates are downloaded manually." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click the Update button t" &
    "o check for updates."
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(108, 329)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 30)
        Me.Label3.TabIndex = 307
        Me.Label3.Text = "Learn more about PDF-Bookmarks, Support and Product Information."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(108, 305)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(168, 21)
        Me.Label4.TabIndex = 306
        Me.Label4.Text = "About PDF-Bookmarks"
        '
        'picSigned
        '
        Me.picSigned.BackColor = System.Drawing.Color.Transparent
        Me.picSigned.BackgroundImage = My.Resources.Resources.Code_Signed_33x33
        Me.picSigned.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.picSigned.Location = New System.Drawing.Point(282, 304)
        Me.picSigned.Name = "picSigned"
        Me.picSigned.Size = New System.Drawing.Size(21, 21)
        Me.picSigned.TabIndex = 319
        Me.picSigned.TabStop = False
        Me.ttAccount.SetToolTip(Me.picSigned, "This application contains a valid certificate")
        Me.picSigned.Visible = False
        '
        'txtLicenseKey
        '
        Me.txtLicenseKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtLicenseKey.BackColor = System.Drawing.SystemColors.Window
        Me.txtLicenseKey.Location = New System.Drawing.Point(138, 178)
        Me.txtLicenseKey.MaxLength = 23
        Me.txtLicenseKey.Name = "txtLicenseKey"
        Me.txtLicenseKey.Size = New System.Drawing.Size(188, 20)
        Me.txtLicenseKey.TabIndex = 309
        Me.txtLicenseKey.Visible = False
        '
        'lblKeyError
        '
        Me.lblKeyError.AutoSize = True
        Me.lblKeyError.ForeColor = System.Drawing.Color.Red
        Me.lblKeyError.Location = New System.Drawing.Point(174, 201)
        Me.lblKeyError.Name = "lblKeyError"
        Me.lblKeyError.Size = New System.Drawing.Size(99, 13)
        Me.lblKeyError.TabIndex = 310
        Me.lblKeyError.Text = "License Key Invalid"
        Me.lblKeyError.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(181, 44)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(105, 13)
        Me.lblVersion.TabIndex = 311
        Me.lblVersion.Text = "Version: 22.04.01.01"
        '
        'llContactPrilaLin
        '
        Me.llContactPrilaLin.AutoSize = True
        Me.llContactPrilaLin.LinkArea = New System.Windows.Forms.LinkArea(16, 4)
        Me.llContactPrilaLin.Location = New System.Drawing.Point(181, 64)
        Me.llContactPrilaLin.Name = "llContactPrilaLin"
        Me.llContactPrilaLin.Size = New System.Drawing.Size(200, 17)
        Me.llContactPrilaLin.TabIndex = 312
        Me.llContactPrilaLin.TabStop = True
        Me.llContactPrilaLin.Text = "Contact PrilaLin here for more services"
        Me.llContactPrilaLin.UseCompatibleTextRendering = True
        '
        'chkCheckForUpdateAtStartup
        '
        Me.chkCheckForUpdateAtStartup.AutoSize = True
        Me.chkCheckForUpdateAtStartup.Location = New System.Drawing.Point(195, 232)
        Me.chkCheckForUpdateAtStartup.Name = "chkCheckForUpdateAtStartup"
        Me.chkCheckForUpdateAtStartup.Size = New System.Drawing.Size(165, 17)
        Me.chkCheckForUpdateAtStartup.TabIndex = 314
        Me.chkCheckForUpdateAtStartup.TabStop = False
        Me.chkCheckForUpdateAtStartup.Text = "Check for Update at Startup?"
        Me.chkCheckForUpdateAtStartup.UseVisualStyleBackColor = True
        '
        'btnAbout
        '
        Me.btnAbout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAbout.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAbout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAbout.Image = CType(resources.GetObject("btnAbout.Image"), System.Drawing.Image)
        Me.btnAbout.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAbout.Location = New System.Drawing.Point(24, 297)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(67, 59)
        Me.btnAbout.TabIndex = 303
        Me.btnAbout.TabStop = False
        Me.btnAbout.Text = "About"
        Me.btnAbout.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUpdate.Image = My.Resources.Resources.Update
        Me.btnUpdate.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnUpdate.Location = New System.Drawing.Point(24, 222)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(67, 59)
        Me.btnUpdate.TabIndex = 302
        Me.btnUpdate.TabStop = False
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(24, 33)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(139, 49)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 289
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Location = New System.Drawing.Point(17, 84)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(388, 15)
        Me.PictureBox1.TabIndex = 316
        Me.PictureBox1.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox3.Location = New System.Drawing.Point(17, 202)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(388, 15)
        Me.PictureBox3.TabIndex = 317
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.BackgroundImage = CType(resources.GetObject("PictureBox4.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox4.Location = New System.Drawing.Point(17, 362)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(388, 15)
        Me.PictureBox4.TabIndex = 318
        Me.PictureBox4.TabStop = False
        '
        'frmAccountInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(416, 434)
        Me.Controls.Add(Me.picSigned)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkCheckForUpdateAtStartup)
        Me.Controls.Add(Me.llContactPrilaLin)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblKeyError)
        Me.Controls.Add(Me.txtLicenseKey)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblUpdateInfo)
        Me.Controls.Add(Me.lblUpdate)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnChangeLicense)
        Me.Controls.Add(Me.ssLicense)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.lblLicenseData)
        Me.Controls.Add(Me.lblLicenseTypeData)
        Me.Controls.Add(Me.lblLicenseType)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAccountInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ssLicense.ResumeLayout(False)
        Me.ssLicense.PerformLayout()
        CType(Me.picSigned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblLicenseData As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLicenseTypeData As System.Windows.Forms.Label
    Friend WithEvents lblLicenseType As System.Windows.Forms.Label
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents ssLicense As System.Windows.Forms.StatusStrip
    Friend WithEvents slLicense As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnChangeLicense As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents lblUpdate As System.Windows.Forms.Label
    Friend WithEvents lblUpdateInfo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ttAccount As System.Windows.Forms.ToolTip
    Friend WithEvents txtLicenseKey As System.Windows.Forms.TextBox
    Friend WithEvents lblKeyError As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents llContactPrilaLin As System.Windows.Forms.LinkLabel
    Friend WithEvents slAccount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chkCheckForUpdateAtStartup As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents picSigned As System.Windows.Forms.PictureBox
End Class
