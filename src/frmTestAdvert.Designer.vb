<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestAdvert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTestAdvert))
        Me.pnlAdvert = New System.Windows.Forms.Panel()
        Me.picWhatsApp = New System.Windows.Forms.PictureBox()
        Me.picLogoSmall = New System.Windows.Forms.PictureBox()
        Me.picYouTube = New System.Windows.Forms.PictureBox()
        Me.picInstagram = New System.Windows.Forms.PictureBox()
        Me.picWebsite = New System.Windows.Forms.PictureBox()
        Me.llAdvertiserLogoWebsite = New System.Windows.Forms.Label()
        Me.picFacebookRenmeVia = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.llAdvertiserName = New System.Windows.Forms.Label()
        Me.wbTest = New System.Windows.Forms.WebBrowser()
        Me.pnlAdvert.SuspendLayout()
        CType(Me.picWhatsApp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogoSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picYouTube, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInstagram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWebsite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFacebookRenmeVia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlAdvert
        '
        Me.pnlAdvert.BackgroundImage = CType(resources.GetObject("pnlAdvert.BackgroundImage"), System.Drawing.Image)
        Me.pnlAdvert.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlAdvert.Controls.Add(Me.picWhatsApp)
        Me.pnlAdvert.Controls.Add(Me.picLogoSmall)
        Me.pnlAdvert.Controls.Add(Me.picYouTube)
        Me.pnlAdvert.Controls.Add(Me.picInstagram)
        Me.pnlAdvert.Controls.Add(Me.picWebsite)
        Me.pnlAdvert.Controls.Add(Me.llAdvertiserLogoWebsite)
        Me.pnlAdvert.Controls.Add(Me.picFacebookRenmeVia)
        Me.pnlAdvert.Controls.Add(Me.Label15)
        Me.pnlAdvert.Controls.Add(Me.llAdvertiserName)
        Me.pnlAdvert.Location = New System.Drawing.Point(11, 9)
        Me.pnlAdvert.Name = "pnlAdvert"
        Me.pnlAdvert.Size = New System.Drawing.Size(340, 150)
        Me.pnlAdvert.TabIndex = 258
        '
        'picWhatsApp
        '
        Me.picWhatsApp.BackColor = System.Drawing.Color.Transparent
        Me.picWhatsApp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picWhatsApp.Image = CType(resources.GetObject("picWhatsApp.Image"), System.Drawing.Image)
        Me.picWhatsApp.Location = New System.Drawing.Point(167, 120)
        Me.picWhatsApp.Name = "picWhatsApp"
        Me.picWhatsApp.Size = New System.Drawing.Size(66, 27)
        Me.picWhatsApp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWhatsApp.TabIndex = 309
        Me.picWhatsApp.TabStop = False
        '
        'picLogoSmall
        '
        Me.picLogoSmall.BackColor = System.Drawing.Color.Transparent
        Me.picLogoSmall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLogoSmall.Location = New System.Drawing.Point(3, 9)
        Me.picLogoSmall.Name = "picLogoSmall"
        Me.picLogoSmall.Size = New System.Drawing.Size(56, 56)
        Me.picLogoSmall.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLogoSmall.TabIndex = 307
        Me.picLogoSmall.TabStop = False
        '
        'picYouTube
        '
        Me.picYouTube.BackColor = System.Drawing.Color.Transparent
        Me.picYouTube.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picYouTube.Image = CType(resources.GetObject("picYouTube.Image"), System.Drawing.Image)
        Me.picYouTube.Location = New System.Drawing.Point(281, 37)
        Me.picYouTube.Name = "picYouTube"
        Me.picYouTube.Size = New System.Drawing.Size(52, 21)
        Me.picYouTube.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picYouTube.TabIndex = 306
        Me.picYouTube.TabStop = False
        '
        'picInstagram
        '
        Me.picInstagram.BackColor = System.Drawing.Color.Transparent
        Me.picInstagram.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picInstagram.Image = CType(resources.GetObject("picInstagram.Image"), System.Drawing.Image)
        Me.picInstagram.Location = New System.Drawing.Point(254, 74)
        Me.picInstagram.Name = "picInstagram"
        Me.picInstagram.Size = New System.Drawing.Size(78, 28)
        Me.picInstagram.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picInstagram.TabIndex = 305
        Me.picInstagram.TabStop = False
        '
        'picWebsite
        '
        Me.picWebsite.BackColor = System.Drawing.Color.Transparent
        Me.picWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picWebsite.Image = CType(resources.GetObject("picWebsite.Image"), System.Drawing.Image)
        Me.picWebsite.Location = New System.Drawing.Point(6, 127)
        Me.picWebsite.Name = "picWebsite"
        Me.picWebsite.Size = New System.Drawing.Size(17, 17)
        Me.picWebsite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWebsite.TabIndex = 304
        Me.picWebsite.TabStop = False
        '
        'llAdvertiserLogoWebsite
        '
        Me.llAdvertiserLogoWebsite.AutoSize = True
        Me.llAdvertiserLogoWebsite.BackColor = System.Drawing.Color.Transparent
        Me.llAdvertiserLogoWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAdvertiserLogoWebsite.ForeColor = System.Drawing.Color.White
        Me.llAdvertiserLogoWebsite.Location = New System.Drawing.Point(24, 129)
        Me.llAdvertiserLogoWebsite.Name = "llAdvertiserLogoWebsite"
        Me.llAdvertiserLogoWebsite.Size = New System.Drawing.Size(95, 13)
        Me.llAdvertiserLogoWebsite.TabIndex = 4
        Me.llAdvertiserLogoWebsite.Text = "https://advertiser.example"
        Me.llAdvertiserLogoWebsite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picFacebookRenmeVia
        '
        Me.picFacebookRenmeVia.BackColor = System.Drawing.Color.Transparent
        Me.picFacebookRenmeVia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFacebookRenmeVia.Image = CType(resources.GetObject("picFacebookRenmeVia.Image"), System.Drawing.Image)
        Me.picFacebookRenmeVia.Location = New System.Drawing.Point(245, 116)
        Me.picFacebookRenmeVia.Name = "picFacebookRenmeVia"
        Me.picFacebookRenmeVia.Size = New System.Drawing.Size(86, 28)
        Me.picFacebookRenmeVia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFacebookRenmeVia.TabIndex = 303
        Me.picFacebookRenmeVia.TabStop = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label15.Location = New System.Drawing.Point(6, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 25)
        Me.Label15.TabIndex = 1
        '
        'llAdvertiserName
        '
        Me.llAdvertiserName.BackColor = System.Drawing.Color.Transparent
        Me.llAdvertiserName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAdvertiserName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llAdvertiserName.ForeColor = System.Drawing.Color.White
        Me.llAdvertiserName.Location = New System.Drawing.Point(2, 4)
        Me.llAdvertiserName.Name = "llAdvertiserName"
        Me.llAdvertiserName.Size = New System.Drawing.Size(338, 21)
        Me.llAdvertiserName.TabIndex = 0
        Me.llAdvertiserName.Text = "Demo Advertiser"
        Me.llAdvertiserName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'wbTest
        '
        Me.wbTest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbTest.Location = New System.Drawing.Point(1, 174)
        Me.wbTest.Margin = New System.Windows.Forms.Padding(0)
        Me.wbTest.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTest.Name = "wbTest"
        Me.wbTest.ScriptErrorsSuppressed = True
        Me.wbTest.Size = New System.Drawing.Size(559, 243)
        Me.wbTest.TabIndex = 259
        '
        'frmTestAdvert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 450)
        Me.Controls.Add(Me.wbTest)
        Me.Controls.Add(Me.pnlAdvert)
        Me.Name = "frmTestAdvert"
        Me.Text = "frmTestAdvert"
        Me.pnlAdvert.ResumeLayout(False)
        Me.pnlAdvert.PerformLayout()
        CType(Me.picWhatsApp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogoSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picYouTube, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInstagram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWebsite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFacebookRenmeVia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlAdvert As Panel
    Friend WithEvents picWhatsApp As PictureBox
    Friend WithEvents picLogoSmall As PictureBox
    Friend WithEvents picYouTube As PictureBox
    Friend WithEvents picInstagram As PictureBox
    Friend WithEvents picWebsite As PictureBox
    Friend WithEvents llAdvertiserLogoWebsite As Label
    Friend WithEvents picFacebookRenmeVia As PictureBox
    Friend WithEvents Label15 As Label
    Friend WithEvents llAdvertiserName As Label
    Friend WithEvents wbTest As WebBrowser
End Class
