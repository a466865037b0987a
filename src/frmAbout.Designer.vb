<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lldocLockHome = New System.Windows.Forms.LinkLabel()
        Me.llTerms = New System.Windows.Forms.LinkLabel()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblLicenseData = New System.Windows.Forms.LinkLabel()
        Me.lblLicenseTypeData = New System.Windows.Forms.Label()
        Me.lblModules = New System.Windows.Forms.Label()
        Me.lblLicenseType = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ttAbout = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblLicenseCode = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lldocLockHome)
        Me.GroupBox1.Controls.Add(Me.llTerms)
        Me.GroupBox1.Location = New System.Drawing.Point(63, 156)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(486, 206)
        Me.GroupBox1.TabIndex = 264
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "License Terms"
        '
        'lldocLockHome
        '
        Me.lldocLockHome.AutoSize = True
        Me.lldocLockHome.LinkArea = New System.Windows.Forms.LinkArea(6, 13)
        Me.lldocLockHome.Location = New System.Drawing.Point(21, 178)
        Me.lldocLockHome.Name = "lldocLockHome"
        Me.lldocLockHome.Size = New System.Drawing.Size(203, 17)
        Me.lldocLockHome.TabIndex = 260
        Me.lldocLockHome.TabStop = True
        Me.lldocLockHome.Text = "Visit PDF-Bookmarks Home on the web"
        Me.lldocLockHome.UseCompatibleTextRendering = True
        '
        'llTerms
        '
        Me.llTerms.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.llTerms.Location = New System.Drawing.Point(21, 32)
        Me.llTerms.Name = "llTerms"
        Me.llTerms.Size = New System.Drawing.Size(459, 132)
        Me.llTerms.TabIndex = 0
        Me.llTerms.Text = resources.GetString("llTerms.Text")
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.Location = New System.Drawing.Point(47, 73)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(70, 13)
        Me.lblLicense.TabIndex = 263
        Me.lblLicense.Text = "License Key:"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblInfo.Location = New System.Drawing.Point(47, 52)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(316, 13)
        Me.lblInfo.TabIndex = 262
        Me.lblInfo.Text = "docLOCK™ for Microsoft Outlook (Version 20.11.24.02) 64bit"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(244, 13)
        Me.Label2.TabIndex = 261
        Me.Label2.Text = "About PDF-Bookmarks for Microsoft Windows"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(475, 455)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 23)
        Me.btnOK.TabIndex = 260
        Me.btnOK.Text = "OK"
        '
        'lblLicenseData
        '
        Me.lblLicenseData.AutoSize = True
        Me.lblLicenseData.Location = New System.Drawing.Point(164, 73)
        Me.lblLicenseData.Name = "lblLicenseData"
        Me.lblLicenseData.Size = New System.Drawing.Size(33, 13)
        Me.lblLicenseData.TabIndex = 272
        Me.lblLicenseData.TabStop = True
        Me.lblLicenseData.Text = "None"
        Me.ttAbout.SetToolTip(Me.lblLicenseData, "Click to copy to the clipboard")
        '
        'lblLicenseTypeData
        '
        Me.lblLicenseTypeData.AutoSize = True
        Me.lblLicenseTypeData.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseTypeData.Location = New System.Drawing.Point(164, 93)
        Me.lblLicenseTypeData.Name = "lblLicenseTypeData"
        Me.lblLicenseTypeData.Size = New System.Drawing.Size(25, 13)
        Me.lblLicenseTypeData.TabIndex = 270
        Me.lblLicenseTypeData.Text = "Lite"
        '
        'lblModules
        '
        Me.lblModules.AutoSize = True
        Me.lblModules.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModules.Location = New System.Drawing.Point(47, 114)
        Me.lblModules.Name = "lblModules"
        Me.lblModules.Size = New System.Drawing.Size(78, 13)
        Me.lblModules.TabIndex = 268
        Me.lblModules.Text = "License Code:"
        '
        'lblLicenseType
        '
        Me.lblLicenseType.AutoSize = True
        Me.lblLicenseType.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseType.Location = New System.Drawing.Point(47, 93)
        Me.lblLicenseType.Name = "lblLicenseType"
        Me.lblLicenseType.Size = New System.Drawing.Size(76, 13)
        Me.lblLicenseType.TabIndex = 267
        Me.lblLicenseType.Text = "License Type:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(60, 372)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(489, 68)
        Me.Label4.TabIndex = 265
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'lblLicenseCode
        '
        Me.lblLicenseCode.AutoSize = True
        Me.lblLicenseCode.Location = New System.Drawing.Point(164, 114)
        Me.lblLicenseCode.Name = "lblLicenseCode"
        Me.lblLicenseCode.Size = New System.Drawing.Size(100, 13)
        Me.lblLicenseCode.TabIndex = 273
        Me.lblLicenseCode.TabStop = True
        Me.lblLicenseCode.Text = "XXX-XXX-XXX-XXX"
        Me.ttAbout.SetToolTip(Me.lblLicenseCode, "Click to email code to Support")
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 489)
        Me.Controls.Add(Me.lblLicenseCode)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblLicenseData)
        Me.Controls.Add(Me.lblLicenseTypeData)
        Me.Controls.Add(Me.lblModules)
        Me.Controls.Add(Me.lblLicenseType)
        Me.Controls.Add(Me.Label4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lldocLockHome As System.Windows.Forms.LinkLabel
    Friend WithEvents llTerms As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblLicenseData As System.Windows.Forms.LinkLabel
    Friend WithEvents ttAbout As ToolTip
    Friend WithEvents lblLicenseTypeData As Label
    Friend WithEvents lblModules As Label
    Friend WithEvents lblLicenseType As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblLicenseCode As LinkLabel
End Class
