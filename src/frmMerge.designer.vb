Partial Class frmMerge
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMerge))
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.ssMerge = New System.Windows.Forms.StatusStrip()
        Me.slMerge = New System.Windows.Forms.ToolStripStatusLabel()
        Me.slCode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ActiveListView = New System.Windows.Forms.ListView()
        Me.colIndexNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBookmark = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colModified = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPages = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPageNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRotate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ilDocs = New System.Windows.Forms.ImageList(Me.components)
        Me.BrowseForFiles = New System.Windows.Forms.OpenFileDialog()
        Me.BrowseForFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.txtIndexText = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSelectPDF = New System.Windows.Forms.Button()
        Me.txtMergeFileName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMergePath = New System.Windows.Forms.TextBox()
        Me.btnSelectFolder = New System.Windows.Forms.Button()
        Me.btnOpenPDF = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnFeatures = New System.Windows.Forms.Button()
        Me.btnAccount = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnRotate0 = New System.Windows.Forms.Button()
        Me.btnRotate270 = New System.Windows.Forms.Button()
        Me.btnRotate180 = New System.Windows.Forms.Button()
        Me.btnRotate90 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnResetCase = New System.Windows.Forms.Button()
        Me.btnProperCase = New System.Windows.Forms.Button()
        Me.btnUpperCase = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnUploadFiles = New System.Windows.Forms.Button()
        Me.btnUploadFolders = New System.Windows.Forms.Button()
        Me.btnMergePDF = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnResetBookmark = New System.Windows.Forms.Button()
        Me.btnProfileLoad = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkShowAlerts = New System.Windows.Forms.CheckBox()
        Me.lblInvalidPath = New System.Windows.Forms.Label()
        Me.chkAutoLoadLastProfile = New System.Windows.Forms.CheckBox()
        Me.chkNoBookmarks = New System.Windows.Forms.CheckBox()
        Me.chkRemoveNumPrefix = New System.Windows.Forms.CheckBox()
        Me.ttMerge = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblRenmeVia1 = New System.Windows.Forms.Label()
        Me.llLocationRenmeVia = New System.Windows.Forms.Label()
        Me.llAdvertiserLogoWebsite = New System.Windows.Forms.Label()
        Me.llAdvertiserName = New System.Windows.Forms.Label()
        Me.picWhatsApp = New System.Windows.Forms.PictureBox()
        Me.picLogoSmall = New System.Windows.Forms.PictureBox()
        Me.picYouTube = New System.Windows.Forms.PictureBox()
        Me.picInstagram = New System.Windows.Forms.PictureBox()
        Me.picWebsite = New System.Windows.Forms.PictureBox()
        Me.picFacebookRenmeVia = New System.Windows.Forms.PictureBox()
        Me.btnProfileDelete = New System.Windows.Forms.Button()
        Me.btnProfileSave = New System.Windows.Forms.Button()
        Me.picPrilaLinLogo = New System.Windows.Forms.PictureBox()
        Me.picAdvertNext = New System.Windows.Forms.PictureBox()
        Me.picAdvertPrevious = New System.Windows.Forms.PictureBox()
        Me.lblMotto = New System.Windows.Forms.Label()
        Me.cboProfiles = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.picPrilaLinEmail = New System.Windows.Forms.PictureBox()
        Me.llPrilaLinSupport = New System.Windows.Forms.LinkLabel()
        Me.lblDevelopedBy = New System.Windows.Forms.Label()
        Me.lblTotalPages = New System.Windows.Forms.Label()
        Me.lblTotalDocs = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tmrIdle = New System.Windows.Forms.Timer(Me.components)
        Me.llAdvertiserEmail = New System.Windows.Forms.LinkLabel()
        Me.lblPhoneNo = New System.Windows.Forms.Label()
        Me.grpAdvert = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.llAdvertiseHere = New System.Windows.Forms.Label()
        Me.picSlideRight = New System.Windows.Forms.PictureBox()
        Me.picSlideLeft = New System.Windows.Forms.PictureBox()
        Me.pnlFeatures = New System.Windows.Forms.Panel()
        Me.pnlMottoImage = New System.Windows.Forms.Panel()
        Me.picLocationRenmeVia = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.pnlAdvert = New System.Windows.Forms.Panel()
        Me.pnlWebSite = New System.Windows.Forms.Panel()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.msMerge = New System.Windows.Forms.MenuStrip()
        Me.wbInfo = New System.Windows.Forms.WebBrowser()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.picWhatsApp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogoSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picYouTube, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInstagram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWebsite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFacebookRenmeVia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPrilaLinLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAdvertNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAdvertPrevious, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.picPrilaLinEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.grpAdvert.SuspendLayout()
        CType(Me.picSlideRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSlideLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFeatures.SuspendLayout()
        CType(Me.picLocationRenmeVia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdvert.SuspendLayout()
        Me.pnlWebSite.SuspendLayout()
        Me.SuspendLayout()
        '
        'ssMerge
        '
        Me.ssMerge.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.slMerge, Me.slCode})
        Me.ssMerge.Location = New System.Drawing.Point(0, 661)
        Me.ssMerge.Name = "ssMerge"
        Me.ssMerge.Size = New System.Drawing.Size(938, 22)
        Me.ssMerge.TabIndex = 2
        Me.ssMerge.Text = "StatusStrip1"
        '
        'slMerge
        '
        Me.slMerge.Name = "slMerge"
        Me.slMerge.Size = New System.Drawing.Size(923, 17)
        Me.slMerge.Spring = True
        '
        'slCode
        '
        Me.slCode.Name = "slCode"
        Me.slCode.Size = New System.Drawing.Size(0, 17)
        '
        'ActiveListView
        '
        Me.ActiveListView.AllowDrop = True
        Me.ActiveListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIndexNo, Me.colBookmark, Me.colModified, Me.colPages, Me.colPageNo, Me.colRotate})
        Me.ActiveListView.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActiveListView.FullRowSelect = True
        Me.ActiveListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ActiveListView.HideSelection = False
        Me.ActiveListView.LabelWrap = False
        Me.ActiveListView.LargeImageList = Me.ilDocs
        Me.ActiveListView.Location = New System.Drawing.Point(7, 364)
        Me.ActiveListView.Name = "ActiveListView"
        Me.ActiveListView.OwnerDraw = True
        Me.ActiveListView.Size = New System.Drawing.Size(799, 243)
        Me.ActiveListView.SmallImageList = Me.ilDocs
        Me.ActiveListView.TabIndex = 2
        Me.ActiveListView.UseCompatibleStateImageBehavior = False
        Me.ActiveListView.View = System.Windows.Forms.View.Details
        '
        'colIndexNo
        '
        Me.colIndexNo.Text = "Index No"
        Me.colIndexNo.Width = 70
        '
        'colBookmark
        '
        Me.colBookmark.Text = "Bookmark Title"
        Me.colBookmark.Width = 380
        '
        'colModified
        '
        Me.colModified.Text = "Date"
        Me.colModified.Width = 140
        '
        'colPages
        '
        Me.colPages.Text = "Pages"
        Me.colPages.Width = 50
        '
        'colPageNo
        '
        Me.colPageNo.Text = "Page No"
        Me.colPageNo.Width = 70
        '
        'colRotate
        '
        Me.colRotate.Text = "Rotate"
        Me.colRotate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ilDocs
        '
        Me.ilDocs.ImageStream = CType(resources.GetObject("ilDocs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilDocs.TransparentColor = System.Drawing.Color.Black
        Me.ilDocs.Images.SetKeyName(0, "SignedPDF_fail.png")
        Me.ilDocs.Images.SetKeyName(1, "SignedPDF.png")
        '
        'BrowseForFiles
        '
        Me.BrowseForFiles.FileName = "OpenFileDialog1"
        '
        'txtIndexText
        '
        Me.txtIndexText.Enabled = False
        Me.txtIndexText.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIndexText.Location = New System.Drawing.Point(16, 23)
        Me.txtIndexText.Name = "txtIndexText"
        Me.txtIndexText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtIndexText.Size = New System.Drawing.Size(551, 22)
        Me.txtIndexText.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSelectPDF)
        Me.GroupBox1.Controls.Add(Me.txtMergeFileName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtMergePath)
        Me.GroupBox1.Controls.Add(Me.btnSelectFolder)
        Me.GroupBox1.Controls.Add(Me.btnOpenPDF)
        Me.GroupBox1.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox1.Location = New System.Drawing.Point(7, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 77)
        Me.GroupBox1.TabIndex = 246
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Merge File Details:"
        '
        'btnSelectPDF
        '
        Me.btnSelectPDF.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSelectPDF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectPDF.FlatAppearance.BorderSize = 0
        Me.btnSelectPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectPDF.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectPDF.Image = CType(resources.GetObject("btnSelectPDF.Image"), System.Drawing.Image)
        Me.btnSelectPDF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectPDF.Location = New System.Drawing.Point(345, 19)
        Me.btnSelectPDF.Name = "btnSelectPDF"
        Me.btnSelectPDF.Size = New System.Drawing.Size(62, 22)
        Me.btnSelectPDF.TabIndex = 282
        Me.btnSelectPDF.TabStop = False
        Me.btnSelectPDF.Text = "Select"
        Me.btnSelectPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnSelectPDF, "Open existing Merged PDF Document")
        Me.btnSelectPDF.UseVisualStyleBackColor = True
        '
        'txtMergeFileName
        '
        Me.txtMergeFileName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtMergeFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtMergeFileName.Location = New System.Drawing.Point(117, 19)
        Me.txtMergeFileName.Name = "txtMergeFileName"
        Me.txtMergeFileName.Size = New System.Drawing.Size(160, 22)
        Me.txtMergeFileName.TabIndex = 0
        Me.ttMerge.SetToolTip(Me.txtMergeFileName, "Press F6 to default to import Folder Name")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(21, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 281
        Me.Label2.Text = "Merge Filename:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(21, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 280
        Me.Label1.Text = "Output Folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMergePath
        '
        Me.txtMergePath.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtMergePath.BackColor = System.Drawing.SystemColors.Window
        Me.txtMergePath.Location = New System.Drawing.Point(117, 45)
        Me.txtMergePath.Name = "txtMergePath"
        Me.txtMergePath.Size = New System.Drawing.Size(370, 22)
        Me.txtMergePath.TabIndex = 1
        '
        'btnSelectFolder
        '
        Me.btnSelectFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnSelectFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectFolder.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectFolder.Image = CType(resources.GetObject("btnSelectFolder.Image"), System.Drawing.Image)
        Me.btnSelectFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectFolder.Location = New System.Drawing.Point(490, 45)
        Me.btnSelectFolder.Name = "btnSelectFolder"
        Me.btnSelectFolder.Size = New System.Drawing.Size(22, 22)
        Me.btnSelectFolder.TabIndex = 277
        Me.btnSelectFolder.TabStop = False
        Me.btnSelectFolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelectFolder.UseVisualStyleBackColor = True
        '
        'btnOpenPDF
        '
        Me.btnOpenPDF.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnOpenPDF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOpenPDF.Enabled = False
        Me.btnOpenPDF.FlatAppearance.BorderSize = 0
        Me.btnOpenPDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOpenPDF.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenPDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOpenPDF.Image = CType(resources.GetObject("btnOpenPDF.Image"), System.Drawing.Image)
        Me.btnOpenPDF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenPDF.Location = New System.Drawing.Point(280, 19)
        Me.btnOpenPDF.Name = "btnOpenPDF"
        Me.btnOpenPDF.Size = New System.Drawing.Size(62, 22)
        Me.btnOpenPDF.TabIndex = 248
        Me.btnOpenPDF.TabStop = False
        Me.btnOpenPDF.Text = "Open"
        Me.btnOpenPDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnOpenPDF, "Open existing Merged PDF Document")
        Me.btnOpenPDF.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnTest)
        Me.GroupBox2.Controls.Add(Me.btnFeatures)
        Me.GroupBox2.Controls.Add(Me.btnAccount)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.btnClear)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.btnRotate0)
        Me.GroupBox2.Controls.Add(Me.btnRotate270)
        Me.GroupBox2.Controls.Add(Me.btnRotate180)
        Me.GroupBox2.Controls.Add(Me.btnRotate90)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.btnResetCase)
        Me.GroupBox2.Controls.Add(Me.btnProperCase)
        Me.GroupBox2.Controls.Add(Me.btnUpperCase)
        Me.GroupBox2.Controls.Add(Me.btnRemove)
        Me.GroupBox2.Controls.Add(Me.btnMoveDown)
        Me.GroupBox2.Controls.Add(Me.btnMoveUp)
        Me.GroupBox2.Controls.Add(Me.btnUploadFiles)
        Me.GroupBox2.Controls.Add(Me.btnUploadFolders)
        Me.GroupBox2.Controls.Add(Me.btnMergePDF)
        Me.GroupBox2.Location = New System.Drawing.Point(811, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(118, 605)
        Me.GroupBox2.TabIndex = 248
        Me.GroupBox2.TabStop = False
        '
        'btnTest
        '
        Me.btnTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTest.Image = CType(resources.GetObject("btnTest.Image"), System.Drawing.Image)
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.Location = New System.Drawing.Point(11, 141)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(97, 24)
        Me.btnTest.TabIndex = 301
        Me.btnTest.Text = "Admin"
        Me.btnTest.UseVisualStyleBackColor = True
        Me.btnTest.Visible = False
        '
        'btnFeatures
        '
        Me.btnFeatures.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFeatures.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFeatures.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFeatures.ForeColor = System.Drawing.Color.DarkRed
        Me.btnFeatures.Location = New System.Drawing.Point(11, 99)
        Me.btnFeatures.Name = "btnFeatures"
        Me.btnFeatures.Size = New System.Drawing.Size(97, 38)
        Me.btnFeatures.TabIndex = 289
        Me.btnFeatures.TabStop = False
        Me.btnFeatures.Text = "Features" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ttMerge.SetToolTip(Me.btnFeatures, "Show Features List")
        Me.btnFeatures.UseVisualStyleBackColor = True
        '
        'btnAccount
        '
        Me.btnAccount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAccount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAccount.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccount.ForeColor = System.Drawing.Color.RoyalBlue
        Me.btnAccount.Location = New System.Drawing.Point(11, 12)
        Me.btnAccount.Name = "btnAccount"
        Me.btnAccount.Size = New System.Drawing.Size(97, 82)
        Me.btnAccount.TabIndex = 288
        Me.btnAccount.TabStop = False
        Me.btnAccount.Text = "&Account Information"
        Me.ttMerge.SetToolTip(Me.btnAccount, "Account, Versioning and License Information")
        Me.btnAccount.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.DimGray
        Me.Label8.Location = New System.Drawing.Point(22, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 13)
        Me.Label8.TabIndex = 287
        Me.Label8.Text = "Page Layout"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Location = New System.Drawing.Point(10, 235)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 13)
        Me.Label7.TabIndex = 263
        Me.Label7.Text = "Load Documents"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DimGray
        Me.Label6.Location = New System.Drawing.Point(34, 498)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 262
        Me.Label6.Text = "Text Case"
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClear.Image = CType(resources.GetObject("btnClear.Image"), System.Drawing.Image)
        Me.btnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.Location = New System.Drawing.Point(11, 199)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(97, 24)
        Me.btnClear.TabIndex = 286
        Me.btnClear.TabStop = False
        Me.btnClear.Text = "New &Layout"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(39, 440)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 261
        Me.Label5.Text = "Rotate"
        '
        'btnRotate0
        '
        Me.btnRotate0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRotate0.FlatAppearance.BorderSize = 0
        Me.btnRotate0.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRotate0.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRotate0.Image = CType(resources.GetObject("btnRotate0.Image"), System.Drawing.Image)
        Me.btnRotate0.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRotate0.Location = New System.Drawing.Point(87, 460)
        Me.btnRotate0.Name = "btnRotate0"
        Me.btnRotate0.Size = New System.Drawing.Size(21, 21)
        Me.btnRotate0.TabIndex = 260
        Me.btnRotate0.TabStop = False
        Me.btnRotate0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnRotate0, "Clear Document Rotation Setting")
        Me.btnRotate0.UseVisualStyleBackColor = True
        '
        'btnRotate270
        '
        Me.btnRotate270.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRotate270.FlatAppearance.BorderSize = 0
        Me.btnRotate270.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRotate270.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRotate270.Image = CType(resources.GetObject("btnRotate270.Image"), System.Drawing.Image)
        Me.btnRotate270.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRotate270.Location = New System.Drawing.Point(59, 460)
        Me.btnRotate270.Name = "btnRotate270"
        Me.btnRotate270.Size = New System.Drawing.Size(21, 21)
        Me.btnRotate270.TabIndex = 259
        Me.btnRotate270.TabStop = False
        Me.btnRotate270.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnRotate270, "Rotate Documents 270°")
        Me.btnRotate270.UseVisualStyleBackColor = True
        '
        'btnRotate180
        '
        Me.btnRotate180.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRotate180.FlatAppearance.BorderSize = 0
        Me.btnRotate180.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRotate180.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRotate180.Image = CType(resources.GetObject("btnRotate180.Image"), System.Drawing.Image)
        Me.btnRotate180.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRotate180.Location = New System.Drawing.Point(35, 460)
        Me.btnRotate180.Name = "btnRotate180"
        Me.btnRotate180.Size = New System.Drawing.Size(21, 21)
        Me.btnRotate180.TabIndex = 258
        Me.btnRotate180.TabStop = False
        Me.btnRotate180.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnRotate180, "Rotate Documents 180°")
        Me.btnRotate180.UseVisualStyleBackColor = True
        '
        'btnRotate90
        '
        Me.btnRotate90.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRotate90.FlatAppearance.BorderSize = 0
        Me.btnRotate90.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRotate90.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRotate90.Image = CType(resources.GetObject("btnRotate90.Image"), System.Drawing.Image)
        Me.btnRotate90.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRotate90.Location = New System.Drawing.Point(11, 460)
        Me.btnRotate90.Name = "btnRotate90"
        Me.btnRotate90.Size = New System.Drawing.Size(21, 21)
        Me.btnRotate90.TabIndex = 257
        Me.btnRotate90.TabStop = False
        Me.btnRotate90.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnRotate90, "Rotate Documents 90°")
        Me.btnRotate90.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Location = New System.Drawing.Point(41, 368)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 256
        Me.Label3.Text = "Move"
        '
        'btnResetCase
        '
        Me.btnResetCase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnResetCase.Enabled = False
        Me.btnResetCase.FlatAppearance.BorderSize = 0
        Me.btnResetCase.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnResetCase.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetCase.Image = CType(resources.GetObject("btnResetCase.Image"), System.Drawing.Image)
        Me.btnResetCase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetCase.Location = New System.Drawing.Point(87, 518)
        Me.btnResetCase.Name = "btnResetCase"
        Me.btnResetCase.Size = New System.Drawing.Size(21, 21)
        Me.btnResetCase.TabIndex = 254
        Me.btnResetCase.TabStop = False
        Me.ttMerge.SetToolTip(Me.btnResetCase, "Reset Bookmark Title Text to default")
        Me.btnResetCase.UseVisualStyleBackColor = True
        '
        'btnProperCase
        '
        Me.btnProperCase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProperCase.Enabled = False
        Me.btnProperCase.FlatAppearance.BorderSize = 0
        Me.btnProperCase.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProperCase.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProperCase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProperCase.Location = New System.Drawing.Point(11, 518)
        Me.btnProperCase.Name = "btnProperCase"
        Me.btnProperCase.Size = New System.Drawing.Size(28, 21)
        Me.btnProperCase.TabIndex = 253
        Me.btnProperCase.TabStop = False
        Me.btnProperCase.Text = "Aa"
        Me.ttMerge.SetToolTip(Me.btnProperCase, "Convert Bookmark Title to Proper Case")
        Me.btnProperCase.UseVisualStyleBackColor = True
        '
        'btnUpperCase
        '
        Me.btnUpperCase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpperCase.Enabled = False
        Me.btnUpperCase.FlatAppearance.BorderSize = 0
        Me.btnUpperCase.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUpperCase.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpperCase.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpperCase.Location = New System.Drawing.Point(48, 518)
        Me.btnUpperCase.Name = "btnUpperCase"
        Me.btnUpperCase.Size = New System.Drawing.Size(29, 21)
        Me.btnUpperCase.TabIndex = 252
        Me.btnUpperCase.TabStop = False
        Me.btnUpperCase.Text = "AA"
        Me.ttMerge.SetToolTip(Me.btnUpperCase, "Convert Bookmark Title to Upper Case")
        Me.btnUpperCase.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemove.FlatAppearance.BorderSize = 0
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRemove.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Image = CType(resources.GetObject("btnRemove.Image"), System.Drawing.Image)
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.Location = New System.Drawing.Point(11, 396)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(97, 24)
        Me.btnRemove.TabIndex = 251
        Me.btnRemove.TabStop = False
        Me.btnRemove.Text = "Remove Files"
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnRemove, "Remove selected Documents from the list")
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMoveDown.FlatAppearance.BorderSize = 0
        Me.btnMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveDown.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMoveDown.Location = New System.Drawing.Point(81, 360)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(26, 28)
        Me.btnMoveDown.TabIndex = 250
        Me.btnMoveDown.TabStop = False
        Me.btnMoveDown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnMoveDown, "Move Document Down")
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMoveUp.FlatAppearance.BorderSize = 0
        Me.btnMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveUp.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMoveUp.Location = New System.Drawing.Point(11, 360)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(26, 28)
        Me.btnMoveUp.TabIndex = 249
        Me.btnMoveUp.TabStop = False
        Me.btnMoveUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnMoveUp, "Move Document Up")
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnUploadFiles
        '
        Me.btnUploadFiles.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUploadFiles.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUploadFiles.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUploadFiles.Image = CType(resources.GetObject("btnUploadFiles.Image"), System.Drawing.Image)
        Me.btnUploadFiles.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUploadFiles.Location = New System.Drawing.Point(11, 255)
        Me.btnUploadFiles.Margin = New System.Windows.Forms.Padding(0)
        Me.btnUploadFiles.Name = "btnUploadFiles"
        Me.btnUploadFiles.Size = New System.Drawing.Size(97, 24)
        Me.btnUploadFiles.TabIndex = 242
        Me.btnUploadFiles.TabStop = False
        Me.btnUploadFiles.Text = "Load &Files  "
        Me.btnUploadFiles.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnUploadFiles, "Selectively load Documents into the list")
        Me.btnUploadFiles.UseVisualStyleBackColor = True
        '
        'btnUploadFolders
        '
        Me.btnUploadFolders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUploadFolders.FlatAppearance.BorderSize = 0
        Me.btnUploadFolders.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUploadFolders.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUploadFolders.Image = CType(resources.GetObject("btnUploadFolders.Image"), System.Drawing.Image)
        Me.btnUploadFolders.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUploadFolders.Location = New System.Drawing.Point(11, 282)
        Me.btnUploadFolders.Name = "btnUploadFolders"
        Me.btnUploadFolders.Size = New System.Drawing.Size(97, 24)
        Me.btnUploadFolders.TabIndex = 241
        Me.btnUploadFolders.TabStop = False
        Me.btnUploadFolders.Text = "Load F&older"
        Me.btnUploadFolders.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnUploadFolders, "Load all Documents from a specific folder into the list")
        Me.btnUploadFolders.UseVisualStyleBackColor = True
        '
        'btnMergePDF
        '
        Me.btnMergePDF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMergePDF.Enabled = False
        Me.btnMergePDF.FlatAppearance.BorderSize = 0
        Me.btnMergePDF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMergePDF.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMergePDF.Image = CType(resources.GetObject("btnMergePDF.Image"), System.Drawing.Image)
        Me.btnMergePDF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMergePDF.Location = New System.Drawing.Point(11, 567)
        Me.btnMergePDF.Name = "btnMergePDF"
        Me.btnMergePDF.Size = New System.Drawing.Size(97, 30)
        Me.btnMergePDF.TabIndex = 247
        Me.btnMergePDF.Text = "Merge PDF"
        Me.btnMergePDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnMergePDF, "Create Merged PDF Document")
        Me.btnMergePDF.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnResetBookmark)
        Me.GroupBox3.Controls.Add(Me.txtIndexText)
        Me.GroupBox3.Controls.Add(Me.btnProfileLoad)
        Me.GroupBox3.Controls.Add(Me.btnSave)
        Me.GroupBox3.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox3.Location = New System.Drawing.Point(8, 301)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(798, 57)
        Me.GroupBox3.TabIndex = 249
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Edit Bookmark Title:"
        '
        'btnResetBookmark
        '
        Me.btnResetBookmark.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnResetBookmark.Enabled = False
        Me.btnResetBookmark.FlatAppearance.BorderSize = 0
        Me.btnResetBookmark.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnResetBookmark.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetBookmark.ForeColor = System.Drawing.Color.Black
        Me.btnResetBookmark.Image = CType(resources.GetObject("btnResetBookmark.Image"), System.Drawing.Image)
        Me.btnResetBookmark.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetBookmark.Location = New System.Drawing.Point(632, 23)
        Me.btnResetBookmark.Name = "btnResetBookmark"
        Me.btnResetBookmark.Size = New System.Drawing.Size(60, 22)
        Me.btnResetBookmark.TabIndex = 255
        Me.btnResetBookmark.TabStop = False
        Me.btnResetBookmark.Text = "Reset"
        Me.btnResetBookmark.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnResetBookmark, "Reset Bookmark Title Text to default")
        Me.btnResetBookmark.UseVisualStyleBackColor = True
        '
        'btnProfileLoad
        '
        Me.btnProfileLoad.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnProfileLoad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProfileLoad.Enabled = False
        Me.btnProfileLoad.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProfileLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnProfileLoad.Image = CType(resources.GetObject("btnProfileLoad.Image"), System.Drawing.Image)
        Me.btnProfileLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProfileLoad.Location = New System.Drawing.Point(722, 23)
        Me.btnProfileLoad.Name = "btnProfileLoad"
        Me.btnProfileLoad.Size = New System.Drawing.Size(68, 22)
        Me.btnProfileLoad.TabIndex = 283
        Me.btnProfileLoad.TabStop = False
        Me.btnProfileLoad.Text = "   Load"
        Me.ttMerge.SetToolTip(Me.btnProfileLoad, "Load selected Profile")
        Me.btnProfileLoad.UseVisualStyleBackColor = True
        Me.btnProfileLoad.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(570, 23)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(59, 22)
        Me.btnSave.TabIndex = 245
        Me.btnSave.Text = "Apply"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnSave, "Apply changes to Bookmark Title")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkShowAlerts)
        Me.GroupBox5.Controls.Add(Me.lblInvalidPath)
        Me.GroupBox5.Controls.Add(Me.chkAutoLoadLastProfile)
        Me.GroupBox5.Controls.Add(Me.chkNoBookmarks)
        Me.GroupBox5.Controls.Add(Me.chkRemoveNumPrefix)
        Me.GroupBox5.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox5.Location = New System.Drawing.Point(7, 245)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(798, 52)
        Me.GroupBox5.TabIndex = 251
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Other Settings:"
        '
        'chkShowAlerts
        '
        Me.chkShowAlerts.AutoSize = True
        Me.chkShowAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowAlerts.Location = New System.Drawing.Point(678, 26)
        Me.chkShowAlerts.Name = "chkShowAlerts"
        Me.chkShowAlerts.Size = New System.Drawing.Size(87, 17)
        Me.chkShowAlerts.TabIndex = 284
        Me.chkShowAlerts.TabStop = False
        Me.chkShowAlerts.Text = "Show Alerts"
        Me.chkShowAlerts.UseVisualStyleBackColor = True
        '
        'lblInvalidPath
        '
        Me.lblInvalidPath.AutoSize = True
        Me.lblInvalidPath.Font = New System.Drawing.Font("Segoe UI", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvalidPath.ForeColor = System.Drawing.Color.DarkRed
        Me.lblInvalidPath.Location = New System.Drawing.Point(197, -3)
        Me.lblInvalidPath.Name = "lblInvalidPath"
        Me.lblInvalidPath.Size = New System.Drawing.Size(145, 13)
        Me.lblInvalidPath.TabIndex = 283
        Me.lblInvalidPath.Text = "Folder path does not exist!"
        Me.lblInvalidPath.Visible = False
        '
        'chkAutoLoadLastProfile
        '
        Me.chkAutoLoadLastProfile.AutoSize = True
        Me.chkAutoLoadLastProfile.Checked = True
        Me.chkAutoLoadLastProfile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoLoadLastProfile.ForeColor = System.Drawing.Color.Black
        Me.chkAutoLoadLastProfile.Location = New System.Drawing.Point(525, 26)
        Me.chkAutoLoadLastProfile.Name = "chkAutoLoadLastProfile"
        Me.chkAutoLoadLastProfile.Size = New System.Drawing.Size(136, 17)
        Me.chkAutoLoadLastProfile.TabIndex = 2
        Me.chkAutoLoadLastProfile.TabStop = False
        Me.chkAutoLoadLastProfile.Text = "Auto load Last Profile"
        Me.ttMerge.SetToolTip(Me.chkAutoLoadLastProfile, "Auto load Last Profile when application starts")
        Me.chkAutoLoadLastProfile.UseVisualStyleBackColor = True
        '
        'chkNoBookmarks
        '
        Me.chkNoBookmarks.AutoSize = True
        Me.chkNoBookmarks.Checked = True
        Me.chkNoBookmarks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoBookmarks.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNoBookmarks.Location = New System.Drawing.Point(253, 26)
        Me.chkNoBookmarks.Name = "chkNoBookmarks"
        Me.chkNoBookmarks.Size = New System.Drawing.Size(248, 17)
        Me.chkNoBookmarks.TabIndex = 1
        Me.chkNoBookmarks.TabStop = False
        Me.chkNoBookmarks.Text = "Do NOT add Bookmarks to Merge Filename"
        Me.ttMerge.SetToolTip(Me.chkNoBookmarks, "Generate Merged PDF with or without Bookmarks")
        Me.chkNoBookmarks.UseVisualStyleBackColor = True
        '
        'chkRemoveNumPrefix
        '
        Me.chkRemoveNumPrefix.AutoSize = True
        Me.chkRemoveNumPrefix.Checked = True
        Me.chkRemoveNumPrefix.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRemoveNumPrefix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRemoveNumPrefix.Location = New System.Drawing.Point(29, 26)
        Me.chkRemoveNumPrefix.Name = "chkRemoveNumPrefix"
        Me.chkRemoveNumPrefix.Size = New System.Drawing.Size(203, 17)
        Me.chkRemoveNumPrefix.TabIndex = 0
        Me.chkRemoveNumPrefix.TabStop = False
        Me.chkRemoveNumPrefix.Text = "Remove No Prefix from Documents"
        Me.ttMerge.SetToolTip(Me.chkRemoveNumPrefix, "If documents numbered for indexing, remove " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "these numbers for the Bookmark Titles")
        Me.chkRemoveNumPrefix.UseVisualStyleBackColor = True
        '
        'ttMerge
        '
        Me.ttMerge.IsBalloon = True
        '
        'lblRenmeVia1
        '
        Me.lblRenmeVia1.AutoSize = True
        Me.lblRenmeVia1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRenmeVia1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRenmeVia1.ForeColor = System.Drawing.Color.Black
        Me.lblRenmeVia1.Location = New System.Drawing.Point(2, 9)
        Me.lblRenmeVia1.Name = "lblRenmeVia1"
        Me.lblRenmeVia1.Size = New System.Drawing.Size(151, 17)
        Me.lblRenmeVia1.TabIndex = 285
        Me.lblRenmeVia1.Text = "Proudly sponsored by :"
        Me.ttMerge.SetToolTip(Me.lblRenmeVia1, "ECU & TCU Remapping" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Performance Upgrades" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Diagnostics & Services" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DPF Delete • EGR Delete • " &
        "AdBlue Delete")
        '
        'llLocationRenmeVia
        '
        Me.llLocationRenmeVia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llLocationRenmeVia.ForeColor = System.Drawing.Color.DarkBlue
        Me.llLocationRenmeVia.Location = New System.Drawing.Point(35, 38)
        Me.llLocationRenmeVia.Name = "llLocationRenmeVia"
        Me.llLocationRenmeVia.Size = New System.Drawing.Size(152, 79)
        Me.llLocationRenmeVia.TabIndex = 298
        Me.ttMerge.SetToolTip(Me.llLocationRenmeVia, "Our location on Google Maps")
        '
        'llAdvertiserLogoWebsite
        '
        Me.llAdvertiserLogoWebsite.AutoSize = True
        Me.llAdvertiserLogoWebsite.BackColor = System.Drawing.Color.Transparent
        Me.llAdvertiserLogoWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAdvertiserLogoWebsite.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llAdvertiserLogoWebsite.ForeColor = System.Drawing.Color.White
        Me.llAdvertiserLogoWebsite.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.llAdvertiserLogoWebsite.Location = New System.Drawing.Point(18, 2)
        Me.llAdvertiserLogoWebsite.Name = "llAdvertiserLogoWebsite"
        Me.llAdvertiserLogoWebsite.Size = New System.Drawing.Size(77, 12)
        Me.llAdvertiserLogoWebsite.TabIndex = 4
        Me.llAdvertiserLogoWebsite.Text = "https://sponsor.example"
        Me.ttMerge.SetToolTip(Me.llAdvertiserLogoWebsite, "Check out our website")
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
        Me.llAdvertiserName.Text = "Example Performance"
        Me.llAdvertiserName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ttMerge.SetToolTip(Me.llAdvertiserName, "Check out our website")
        '
        'picWhatsApp
        '
        Me.picWhatsApp.BackColor = System.Drawing.Color.Transparent
        Me.picWhatsApp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picWhatsApp.Image = CType(resources.GetObject("picWhatsApp.Image"), System.Drawing.Image)
        Me.picWhatsApp.Location = New System.Drawing.Point(265, 54)
        Me.picWhatsApp.Name = "picWhatsApp"
        Me.picWhatsApp.Size = New System.Drawing.Size(66, 27)
        Me.picWhatsApp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWhatsApp.TabIndex = 309
        Me.picWhatsApp.TabStop = False
        Me.ttMerge.SetToolTip(Me.picWhatsApp, "Talk to us now on WhatsApp")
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
        Me.ttMerge.SetToolTip(Me.picLogoSmall, "Check out our website")
        '
        'picYouTube
        '
        Me.picYouTube.BackColor = System.Drawing.Color.Transparent
        Me.picYouTube.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picYouTube.Image = CType(resources.GetObject("picYouTube.Image"), System.Drawing.Image)
        Me.picYouTube.Location = New System.Drawing.Point(279, 28)
        Me.picYouTube.Name = "picYouTube"
        Me.picYouTube.Size = New System.Drawing.Size(52, 21)
        Me.picYouTube.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picYouTube.TabIndex = 306
        Me.picYouTube.TabStop = False
        Me.ttMerge.SetToolTip(Me.picYouTube, "Check out our YouTube Channel")
        '
        'picInstagram
        '
        Me.picInstagram.BackColor = System.Drawing.Color.Transparent
        Me.picInstagram.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picInstagram.Image = CType(resources.GetObject("picInstagram.Image"), System.Drawing.Image)
        Me.picInstagram.Location = New System.Drawing.Point(253, 83)
        Me.picInstagram.Name = "picInstagram"
        Me.picInstagram.Size = New System.Drawing.Size(78, 28)
        Me.picInstagram.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picInstagram.TabIndex = 305
        Me.picInstagram.TabStop = False
        Me.ttMerge.SetToolTip(Me.picInstagram, "Follow us on Instagram")
        '
        'picWebsite
        '
        Me.picWebsite.BackColor = System.Drawing.Color.Transparent
        Me.picWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picWebsite.Image = CType(resources.GetObject("picWebsite.Image"), System.Drawing.Image)
        Me.picWebsite.Location = New System.Drawing.Point(0, 0)
        Me.picWebsite.Name = "picWebsite"
        Me.picWebsite.Size = New System.Drawing.Size(17, 17)
        Me.picWebsite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picWebsite.TabIndex = 304
        Me.picWebsite.TabStop = False
        Me.ttMerge.SetToolTip(Me.picWebsite, "Check out our website")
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
        Me.ttMerge.SetToolTip(Me.picFacebookRenmeVia, "Visit us on Facebook")
        '
        'btnProfileDelete
        '
        Me.btnProfileDelete.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnProfileDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProfileDelete.Enabled = False
        Me.btnProfileDelete.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProfileDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnProfileDelete.Image = CType(resources.GetObject("btnProfileDelete.Image"), System.Drawing.Image)
        Me.btnProfileDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProfileDelete.Location = New System.Drawing.Point(196, 45)
        Me.btnProfileDelete.Name = "btnProfileDelete"
        Me.btnProfileDelete.Size = New System.Drawing.Size(68, 22)
        Me.btnProfileDelete.TabIndex = 285
        Me.btnProfileDelete.TabStop = False
        Me.btnProfileDelete.Text = "Delete"
        Me.btnProfileDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ttMerge.SetToolTip(Me.btnProfileDelete, "Delete selected Profile")
        Me.btnProfileDelete.UseVisualStyleBackColor = True
        '
        'btnProfileSave
        '
        Me.btnProfileSave.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnProfileSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProfileSave.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProfileSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnProfileSave.Image = My.Resources.Resources.Save
        Me.btnProfileSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProfileSave.Location = New System.Drawing.Point(196, 17)
        Me.btnProfileSave.Name = "btnProfileSave"
        Me.btnProfileSave.Size = New System.Drawing.Size(68, 22)
        Me.btnProfileSave.TabIndex = 284
        Me.btnProfileSave.TabStop = False
        Me.btnProfileSave.Text = "    Save"
        Me.ttMerge.SetToolTip(Me.btnProfileSave, "Save current layout to a New or Existing Profile")
        Me.btnProfileSave.UseVisualStyleBackColor = True
        '
        'picPrilaLinLogo
        '
        Me.picPrilaLinLogo.BackColor = System.Drawing.Color.Transparent
        Me.picPrilaLinLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPrilaLinLogo.Image = CType(resources.GetObject("picPrilaLinLogo.Image"), System.Drawing.Image)
        Me.picPrilaLinLogo.Location = New System.Drawing.Point(688, 5)
        Me.picPrilaLinLogo.Name = "picPrilaLinLogo"
        Me.picPrilaLinLogo.Size = New System.Drawing.Size(111, 42)
        Me.picPrilaLinLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPrilaLinLogo.TabIndex = 288
        Me.picPrilaLinLogo.TabStop = False
        Me.ttMerge.SetToolTip(Me.picPrilaLinLogo, "View PrilaLin online...")
        '
        'picAdvertNext
        '
        Me.picAdvertNext.BackColor = System.Drawing.Color.Transparent
        Me.picAdvertNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAdvertNext.Image = CType(resources.GetObject("picAdvertNext.Image"), System.Drawing.Image)
        Me.picAdvertNext.Location = New System.Drawing.Point(531, 7)
        Me.picAdvertNext.Name = "picAdvertNext"
        Me.picAdvertNext.Size = New System.Drawing.Size(27, 37)
        Me.picAdvertNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAdvertNext.TabIndex = 308
        Me.picAdvertNext.TabStop = False
        Me.ttMerge.SetToolTip(Me.picAdvertNext, "Go to next Advertiser")
        Me.picAdvertNext.Visible = False
        '
        'picAdvertPrevious
        '
        Me.picAdvertPrevious.BackColor = System.Drawing.Color.Transparent
        Me.picAdvertPrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAdvertPrevious.Image = CType(resources.GetObject("picAdvertPrevious.Image"), System.Drawing.Image)
        Me.picAdvertPrevious.Location = New System.Drawing.Point(163, 7)
        Me.picAdvertPrevious.Name = "picAdvertPrevious"
        Me.picAdvertPrevious.Size = New System.Drawing.Size(27, 37)
        Me.picAdvertPrevious.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picAdvertPrevious.TabIndex = 307
        Me.picAdvertPrevious.TabStop = False
        Me.ttMerge.SetToolTip(Me.picAdvertPrevious, "Go to previous Advertiser")
        Me.picAdvertPrevious.Visible = False
        '
        'lblMotto
        '
        Me.lblMotto.BackColor = System.Drawing.Color.Transparent
        Me.lblMotto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMotto.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotto.ForeColor = System.Drawing.Color.White
        Me.lblMotto.Location = New System.Drawing.Point(12, 3)
        Me.lblMotto.Name = "lblMotto"
        Me.lblMotto.Size = New System.Drawing.Size(174, 114)
        Me.lblMotto.TabIndex = 5
        Me.lblMotto.Tag = "https://sponsor.example/"
        Me.lblMotto.Text = "DRIVE | BOOST | PASSION"
        Me.lblMotto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttMerge.SetToolTip(Me.lblMotto, "Our maps are effective & reliable." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Incredible & realistic power ga" &
        "ins.")
        '
        'cboProfiles
        '
        Me.cboProfiles.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cboProfiles.FormattingEnabled = True
        Me.cboProfiles.Location = New System.Drawing.Point(23, 19)
        Me.cboProfiles.Name = "cboProfiles"
        Me.cboProfiles.Size = New System.Drawing.Size(167, 21)
        Me.cboProfiles.TabIndex = 1
        Me.ttMerge.SetToolTip(Me.cboProfiles, "Press F6 to default to import Folder Name")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.picPrilaLinEmail)
        Me.GroupBox6.Controls.Add(Me.llPrilaLinSupport)
        Me.GroupBox6.Controls.Add(Me.lblDevelopedBy)
        Me.GroupBox6.Controls.Add(Me.picPrilaLinLogo)
        Me.GroupBox6.Controls.Add(Me.lblTotalPages)
        Me.GroupBox6.Controls.Add(Me.lblTotalDocs)
        Me.GroupBox6.Controls.Add(Me.btnClose)
        Me.GroupBox6.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox6.Location = New System.Drawing.Point(7, 609)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(921, 47)
        Me.GroupBox6.TabIndex = 252
        Me.GroupBox6.TabStop = False
        '
        'picPrilaLinEmail
        '
        Me.picPrilaLinEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPrilaLinEmail.Image = CType(resources.GetObject("picPrilaLinEmail.Image"), System.Drawing.Image)
        Me.picPrilaLinEmail.Location = New System.Drawing.Point(334, 20)
        Me.picPrilaLinEmail.Name = "picPrilaLinEmail"
        Me.picPrilaLinEmail.Size = New System.Drawing.Size(16, 16)
        Me.picPrilaLinEmail.TabIndex = 300
        Me.picPrilaLinEmail.TabStop = False
        '
        'llPrilaLinSupport
        '
        Me.llPrilaLinSupport.AutoSize = True
        Me.llPrilaLinSupport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.llPrilaLinSupport.LinkArea = New System.Windows.Forms.LinkArea(0, 19)
        Me.llPrilaLinSupport.Location = New System.Drawing.Point(353, 20)
        Me.llPrilaLinSupport.Name = "llPrilaLinSupport"
        Me.llPrilaLinSupport.Size = New System.Drawing.Size(116, 13)
        Me.llPrilaLinSupport.TabIndex = 299
        Me.llPrilaLinSupport.TabStop = True
        Me.llPrilaLinSupport.Text = "support@dev.example"
        '
        'lblDevelopedBy
        '
        Me.lblDevelopedBy.AutoSize = True
        Me.lblDevelopedBy.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDevelopedBy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDevelopedBy.Location = New System.Drawing.Point(600, 22)
        Me.lblDevelopedBy.Name = "lblDevelopedBy"
        Me.lblDevelopedBy.Size = New System.Drawing.Size(82, 13)
        Me.lblDevelopedBy.TabIndex = 298
        Me.lblDevelopedBy.Text = "Developed by:"
        '
        'lblTotalPages
        '
        Me.lblTotalPages.AutoSize = True
        Me.lblTotalPages.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPages.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalPages.Location = New System.Drawing.Point(171, 22)
        Me.lblTotalPages.Name = "lblTotalPages"
        Me.lblTotalPages.Size = New System.Drawing.Size(77, 13)
        Me.lblTotalPages.TabIndex = 283
        Me.lblTotalPages.Tag = "Total Pages:"
        Me.lblTotalPages.Text = "Total Pages: 0"
        Me.lblTotalPages.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalDocs
        '
        Me.lblTotalDocs.AutoSize = True
        Me.lblTotalDocs.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDocs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalDocs.Location = New System.Drawing.Point(23, 22)
        Me.lblTotalDocs.Name = "lblTotalDocs"
        Me.lblTotalDocs.Size = New System.Drawing.Size(105, 13)
        Me.lblTotalDocs.TabIndex = 282
        Me.lblTotalDocs.Tag = "Total Documents:"
        Me.lblTotalDocs.Text = "Total Documents: 0"
        Me.lblTotalDocs.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(815, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(97, 30)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.btnProfileDelete)
        Me.GroupBox8.Controls.Add(Me.btnProfileSave)
        Me.GroupBox8.Controls.Add(Me.cboProfiles)
        Me.GroupBox8.ForeColor = System.Drawing.Color.DimGray
        Me.GroupBox8.Location = New System.Drawing.Point(531, 166)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(274, 77)
        Me.GroupBox8.TabIndex = 255
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Profiles:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(23, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(167, 30)
        Me.Label11.TabIndex = 286
        Me.Label11.Text = "Save the layout of your documents for easy recall later."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'llAdvertiserEmail
        '
        Me.llAdvertiserEmail.Location = New System.Drawing.Point(31, 133)
        Me.llAdvertiserEmail.Name = "llAdvertiserEmail"
        Me.llAdvertiserEmail.Size = New System.Drawing.Size(159, 13)
        Me.llAdvertiserEmail.TabIndex = 287
        '
        'lblPhoneNo
        '
        Me.lblPhoneNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPhoneNo.Location = New System.Drawing.Point(31, 116)
        Me.lblPhoneNo.Name = "lblPhoneNo"
        Me.lblPhoneNo.Size = New System.Drawing.Size(169, 13)
        Me.lblPhoneNo.TabIndex = 288
        '
        'grpAdvert
        '
        Me.grpAdvert.BackColor = System.Drawing.Color.Gainsboro
        Me.grpAdvert.Controls.Add(Me.picAdvertNext)
        Me.grpAdvert.Controls.Add(Me.picAdvertPrevious)
        Me.grpAdvert.Controls.Add(Me.Label4)
        Me.grpAdvert.Controls.Add(Me.llAdvertiseHere)
        Me.grpAdvert.Controls.Add(Me.picSlideRight)
        Me.grpAdvert.Controls.Add(Me.picSlideLeft)
        Me.grpAdvert.Controls.Add(Me.pnlFeatures)
        Me.grpAdvert.Controls.Add(Me.picLocationRenmeVia)
        Me.grpAdvert.Controls.Add(Me.llLocationRenmeVia)
        Me.grpAdvert.Controls.Add(Me.PictureBox4)
        Me.grpAdvert.Controls.Add(Me.PictureBox5)
        Me.grpAdvert.Controls.Add(Me.lblPhoneNo)
        Me.grpAdvert.Controls.Add(Me.llAdvertiserEmail)
        Me.grpAdvert.Controls.Add(Me.lblRenmeVia1)
        Me.grpAdvert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpAdvert.ForeColor = System.Drawing.Color.DimGray
        Me.grpAdvert.Location = New System.Drawing.Point(8, 2)
        Me.grpAdvert.Name = "grpAdvert"
        Me.grpAdvert.Padding = New System.Windows.Forms.Padding(0)
        Me.grpAdvert.Size = New System.Drawing.Size(798, 162)
        Me.grpAdvert.TabIndex = 250
        Me.grpAdvert.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(563, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 13)
        Me.Label4.TabIndex = 306
        Me.Label4.Text = "Want to advertise here?"
        '
        'llAdvertiseHere
        '
        Me.llAdvertiseHere.AutoSize = True
        Me.llAdvertiseHere.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llAdvertiseHere.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llAdvertiseHere.ForeColor = System.Drawing.Color.Blue
        Me.llAdvertiseHere.Location = New System.Drawing.Point(694, 16)
        Me.llAdvertiseHere.Name = "llAdvertiseHere"
        Me.llAdvertiseHere.Size = New System.Drawing.Size(88, 13)
        Me.llAdvertiseHere.TabIndex = 305
        Me.llAdvertiseHere.Text = "Contact us now"
        '
        'picSlideRight
        '
        Me.picSlideRight.BackColor = System.Drawing.Color.Transparent
        Me.picSlideRight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSlideRight.Image = CType(resources.GetObject("picSlideRight.Image"), System.Drawing.Image)
        Me.picSlideRight.Location = New System.Drawing.Point(768, 87)
        Me.picSlideRight.Name = "picSlideRight"
        Me.picSlideRight.Size = New System.Drawing.Size(27, 37)
        Me.picSlideRight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSlideRight.TabIndex = 303
        Me.picSlideRight.TabStop = False
        '
        'picSlideLeft
        '
        Me.picSlideLeft.BackColor = System.Drawing.Color.Transparent
        Me.picSlideLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSlideLeft.Image = CType(resources.GetObject("picSlideLeft.Image"), System.Drawing.Image)
        Me.picSlideLeft.Location = New System.Drawing.Point(539, 87)
        Me.picSlideLeft.Name = "picSlideLeft"
        Me.picSlideLeft.Size = New System.Drawing.Size(27, 37)
        Me.picSlideLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSlideLeft.TabIndex = 302
        Me.picSlideLeft.TabStop = False
        '
        'pnlFeatures
        '
        Me.pnlFeatures.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlFeatures.Controls.Add(Me.pnlMottoImage)
        Me.pnlFeatures.Controls.Add(Me.lblMotto)
        Me.pnlFeatures.Location = New System.Drawing.Point(568, 37)
        Me.pnlFeatures.Name = "pnlFeatures"
        Me.pnlFeatures.Size = New System.Drawing.Size(200, 120)
        Me.pnlFeatures.TabIndex = 256
        Me.pnlFeatures.Tag = "https://sponsor.example/"
        '
        'pnlMottoImage
        '
        Me.pnlMottoImage.BackColor = System.Drawing.Color.LightGray
        Me.pnlMottoImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlMottoImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlMottoImage.Location = New System.Drawing.Point(0, 0)
        Me.pnlMottoImage.Name = "pnlMottoImage"
        Me.pnlMottoImage.Size = New System.Drawing.Size(200, 120)
        Me.pnlMottoImage.TabIndex = 6
        Me.pnlMottoImage.Visible = False
        '
        'picLocationRenmeVia
        '
        Me.picLocationRenmeVia.BackColor = System.Drawing.Color.Transparent
        Me.picLocationRenmeVia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLocationRenmeVia.Image = CType(resources.GetObject("picLocationRenmeVia.Image"), System.Drawing.Image)
        Me.picLocationRenmeVia.Location = New System.Drawing.Point(8, 38)
        Me.picLocationRenmeVia.Name = "picLocationRenmeVia"
        Me.picLocationRenmeVia.Size = New System.Drawing.Size(25, 22)
        Me.picLocationRenmeVia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLocationRenmeVia.TabIndex = 299
        Me.picLocationRenmeVia.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(12, 115)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.TabIndex = 290
        Me.PictureBox4.TabStop = False
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(12, 132)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.TabIndex = 289
        Me.PictureBox5.TabStop = False
        '
        'pnlAdvert
        '
        Me.pnlAdvert.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlAdvert.Controls.Add(Me.picWhatsApp)
        Me.pnlAdvert.Controls.Add(Me.pnlWebSite)
        Me.pnlAdvert.Controls.Add(Me.picFacebookRenmeVia)
        Me.pnlAdvert.Controls.Add(Me.picLogoSmall)
        Me.pnlAdvert.Controls.Add(Me.picYouTube)
        Me.pnlAdvert.Controls.Add(Me.picInstagram)
        Me.pnlAdvert.Controls.Add(Me.llAdvertiserName)
        Me.pnlAdvert.Location = New System.Drawing.Point(199, 9)
        Me.pnlAdvert.Name = "pnlAdvert"
        Me.pnlAdvert.Size = New System.Drawing.Size(340, 150)
        Me.pnlAdvert.TabIndex = 257
        '
        'pnlWebSite
        '
        Me.pnlWebSite.BackColor = System.Drawing.Color.Transparent
        Me.pnlWebSite.Controls.Add(Me.llAdvertiserLogoWebsite)
        Me.pnlWebSite.Controls.Add(Me.picWebsite)
        Me.pnlWebSite.Location = New System.Drawing.Point(5, 128)
        Me.pnlWebSite.Name = "pnlWebSite"
        Me.pnlWebSite.Size = New System.Drawing.Size(242, 17)
        Me.pnlWebSite.TabIndex = 310
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(58, 20)
        Me.ToolStripMenuItem1.Text = "Profiles"
        '
        'msMerge
        '
        Me.msMerge.Location = New System.Drawing.Point(0, 0)
        Me.msMerge.Name = "msMerge"
        Me.msMerge.Size = New System.Drawing.Size(938, 24)
        Me.msMerge.TabIndex = 253
        Me.msMerge.Text = "MenuStrip1"
        '
        'wbInfo
        '
        Me.wbInfo.Location = New System.Drawing.Point(7, 364)
        Me.wbInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.wbInfo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbInfo.Name = "wbInfo"
        Me.wbInfo.Size = New System.Drawing.Size(799, 243)
        Me.wbInfo.TabIndex = 260
        Me.wbInfo.TabStop = False
        '
        'frmMerge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(938, 683)
        Me.Controls.Add(Me.wbInfo)
        Me.Controls.Add(Me.pnlAdvert)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.grpAdvert)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ActiveListView)
        Me.Controls.Add(Me.ssMerge)
        Me.Controls.Add(Me.msMerge)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMerge
        Me.MaximizeBox = False
        Me.Name = "frmMerge"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF-Bookmarks"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.picWhatsApp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogoSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picYouTube, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInstagram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWebsite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFacebookRenmeVia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPrilaLinLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAdvertNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAdvertPrevious, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.picPrilaLinEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.grpAdvert.ResumeLayout(False)
        Me.grpAdvert.PerformLayout()
        CType(Me.picSlideRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSlideLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFeatures.ResumeLayout(False)
        CType(Me.picLocationRenmeVia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdvert.ResumeLayout(False)
        Me.pnlWebSite.ResumeLayout(False)
        Me.pnlWebSite.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
