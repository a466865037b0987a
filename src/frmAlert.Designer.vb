<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlert))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.chkAlerts = New System.Windows.Forms.CheckBox()
        Me.wbAlert = New System.Windows.Forms.WebBrowser()
        Me.btnResetAlerts = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(456, 258)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(97, 30)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'chkAlerts
        '
        Me.chkAlerts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAlerts.AutoSize = True
        Me.chkAlerts.Enabled = False
        Me.chkAlerts.Location = New System.Drawing.Point(30, 265)
        Me.chkAlerts.Name = "chkAlerts"
        Me.chkAlerts.Size = New System.Drawing.Size(146, 17)
        Me.chkAlerts.TabIndex = 307
        Me.chkAlerts.Text = "Do not show alerts again."
        Me.chkAlerts.UseVisualStyleBackColor = True
        '
        'wbAlert
        '
        Me.wbAlert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbAlert.Location = New System.Drawing.Point(1, 2)
        Me.wbAlert.Margin = New System.Windows.Forms.Padding(0)
        Me.wbAlert.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbAlert.Name = "wbAlert"
        Me.wbAlert.ScrollBarsEnabled = False
        Me.wbAlert.Size = New System.Drawing.Size(559, 248)
        Me.wbAlert.TabIndex = 308
        Me.wbAlert.TabStop = False
        '
        'btnResetAlerts
        '
        Me.btnResetAlerts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetAlerts.Location = New System.Drawing.Point(353, 262)
        Me.btnResetAlerts.Name = "btnResetAlerts"
        Me.btnResetAlerts.Size = New System.Drawing.Size(78, 23)
        Me.btnResetAlerts.TabIndex = 321
        Me.btnResetAlerts.TabStop = False
        Me.btnResetAlerts.Text = "Reset Alerts"
        Me.btnResetAlerts.UseVisualStyleBackColor = True
        Me.btnResetAlerts.Visible = False
        '
        'frmAlert
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(560, 294)
        Me.Controls.Add(Me.btnResetAlerts)
        Me.Controls.Add(Me.wbAlert)
        Me.Controls.Add(Me.chkAlerts)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAlert"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alert"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents chkAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents wbAlert As System.Windows.Forms.WebBrowser
    Friend WithEvents btnResetAlerts As Button
End Class
