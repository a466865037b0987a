Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUpdate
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdate))
        Me.buttonUpdate = New System.Windows.Forms.Button()
        Me.btnLater = New System.Windows.Forms.Button()
        Me.pictureBoxIcon = New System.Windows.Forms.PictureBox()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.chkCheckForUpdateAtStartup = New System.Windows.Forms.CheckBox()
        CType(Me.pictureBoxIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'buttonUpdate
        '
        Me.buttonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonUpdate.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonUpdate.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.buttonUpdate.Image = CType(resources.GetObject("buttonUpdate.Image"), System.Drawing.Image)
        Me.buttonUpdate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.buttonUpdate.Location = New System.Drawing.Point(430, 98)
        Me.buttonUpdate.Margin = New System.Windows.Forms.Padding(2)
        Me.buttonUpdate.Name = "buttonUpdate"
        Me.buttonUpdate.Size = New System.Drawing.Size(98, 28)
        Me.buttonUpdate.TabIndex = 17
        Me.buttonUpdate.Text = "Update"
        Me.buttonUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.buttonUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.buttonUpdate.UseVisualStyleBackColor = True
        '
        'btnLater
        '
        Me.btnLater.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLater.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnLater.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnLater.Image = CType(resources.GetObject("btnLater.Image"), System.Drawing.Image)
        Me.btnLater.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnLater.Location = New System.Drawing.Point(329, 98)
        Me.btnLater.Margin = New System.Windows.Forms.Padding(2)
        Me.btnLater.Name = "btnLater"
        Me.btnLater.Size = New System.Drawing.Size(98, 28)
        Me.btnLater.TabIndex = 18
        Me.btnLater.Text = "Not now"
        Me.btnLater.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLater.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLater.UseVisualStyleBackColor = True
        '
        'pictureBoxIcon
        '
        Me.pictureBoxIcon.Image = CType(resources.GetObject("pictureBoxIcon.Image"), System.Drawing.Image)
        Me.pictureBoxIcon.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pictureBoxIcon.Location = New System.Drawing.Point(16, 7)
        Me.pictureBoxIcon.Name = "pictureBoxIcon"
        Me.pictureBoxIcon.Size = New System.Drawing.Size(70, 66)
        Me.pictureBoxIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pictureBoxIcon.TabIndex = 16
        Me.pictureBoxIcon.TabStop = False
        '
        'lblUpdate
        '
        Me.lblUpdate.AutoSize = True
        Me.lblUpdate.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.lblUpdate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblUpdate.Location = New System.Drawing.Point(95, 7)
        Me.lblUpdate.MaximumSize = New System.Drawing.Size(560, 0)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(227, 19)
        Me.lblUpdate.TabIndex = 14
        Me.lblUpdate.Text = "A new version of {0} is available!"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(95, 36)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(429, 59)
        Me.lblDescription.TabIndex = 19
        Me.lblDescription.Text = "{0} {1} is now available. You have version {2} installed. Would you like to downl" &
    "oad and install it now? " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note. The application will be shut down and t" &
    "he installation will begin."
        '
        'chkCheckForUpdateAtStartup
        '
        Me.chkCheckForUpdateAtStartup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckForUpdateAtStartup.AutoSize = True
        Me.chkCheckForUpdateAtStartup.Location = New System.Drawing.Point(98, 105)
        Me.chkCheckForUpdateAtStartup.Name = "chkCheckForUpdateAtStartup"
        Me.chkCheckForUpdateAtStartup.Size = New System.Drawing.Size(159, 17)
        Me.chkCheckForUpdateAtStartup.TabIndex = 20
        Me.chkCheckForUpdateAtStartup.TabStop = False
        Me.chkCheckForUpdateAtStartup.Text = "Check for Update at Startup"
        Me.chkCheckForUpdateAtStartup.UseVisualStyleBackColor = True
        '
        'frmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnLater
        Me.ClientSize = New System.Drawing.Size(536, 131)
        Me.Controls.Add(Me.chkCheckForUpdateAtStartup)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.buttonUpdate)
        Me.Controls.Add(Me.btnLater)
        Me.Controls.Add(Me.pictureBoxIcon)
        Me.Controls.Add(Me.lblUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "{0} {1} is available!"
        CType(Me.pictureBoxIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents buttonUpdate As Button
    Private WithEvents btnLater As Button
    Private WithEvents pictureBoxIcon As PictureBox
    Private WithEvents lblUpdate As Label
    Friend WithEvents lblDescription As Label
    Friend WithEvents chkCheckForUpdateAtStartup As CheckBox
End Class
