Imports System.IO
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.ComponentModel

Partial Public Class Form1

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ComboBox1 = New CustomControl1.MyComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.picBox1 = New System.Windows.Forms.PictureBox()
        Me.picBox2 = New System.Windows.Forms.PictureBox()
        Me.cbListAll = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbQuickSearch = New System.Windows.Forms.Label()
        Me.lbTips = New System.Windows.Forms.Label()
        Me.lbClear = New System.Windows.Forms.Label()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PathSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageExtensionSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoExtensionSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RewriteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeFolderNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchByArzonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchByDMMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchByYahooJapanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripComboBox3 = New System.Windows.Forms.ToolStripComboBox()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdatePostToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutGARRIVIKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Update = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_LuckyDraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ExportList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeachingTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.cbSortByLastWriteDate = New System.Windows.Forms.CheckBox()
        Me.lbListInfo = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.picBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.AllowDrop = True
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.TextBox1.Location = New System.Drawing.Point(65, 59)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(419, 22)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "\\fileserver.example\本機磁碟 (h)\h-movie\Name list"
        Me.TextBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Tag = "Path is imported by the path.txt (Setting-->Path Setting)"
        Me.Label1.Text = "路徑:"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(701, 58)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(89, 51)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "更新 [F5]"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "搜尋:"
        '
        'TextBox2
        '
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.TextBox2.Location = New System.Drawing.Point(65, 87)
        Me.TextBox2.MaxLength = 62
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(583, 22)
        Me.TextBox2.TabIndex = 0
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(706, 121)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(83, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "隨機播放"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.HorizontalExtent = 3500
        Me.ListBox1.HorizontalScrollbar = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(65, 121)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(583, 388)
        Me.ListBox1.TabIndex = 2
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(65, 59)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(583, 20)
        Me.ComboBox1.TabIndex = 6
        Me.ComboBox1.Tag = "Path is imported by the path.txt (Setting-->Path Setting)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(654, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "(Ctrl+D)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(652, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "(Ctrl+F)"
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("PMingLiU", 9.0!)
        Me.Button4.Location = New System.Drawing.Point(656, 313)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(134, 26)
        Me.Button4.TabIndex = 11
        Me.Button4.Text = "開啟最上層資料夾"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Font = New System.Drawing.Font("PMingLiU", 9.0!)
        Me.Button5.Location = New System.Drawing.Point(656, 483)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(133, 26)
        Me.Button5.TabIndex = 12
        Me.Button5.Text = "以 JPG 格式匯出列表"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'picBox1
        '
        Me.picBox1.BackColor = System.Drawing.Color.Transparent
        Me.picBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBox1.Location = New System.Drawing.Point(656, 146)
        Me.picBox1.Name = "picBox1"
        Me.picBox1.Size = New System.Drawing.Size(133, 137)
        Me.picBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBox1.TabIndex = 13
        Me.picBox1.TabStop = False
        '
        'picBox2
        '
        Me.picBox2.BackColor = System.Drawing.Color.Transparent
        Me.picBox2.Location = New System.Drawing.Point(39, 135)
        Me.picBox2.Name = "picBox2"
        Me.picBox2.Size = New System.Drawing.Size(143, 115)
        Me.picBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBox2.TabIndex = 14
        Me.picBox2.TabStop = False
        Me.picBox2.Visible = False
        '
        'cbListAll
        '
        Me.cbListAll.AutoSize = True
        Me.cbListAll.BackColor = System.Drawing.Color.Transparent
        Me.cbListAll.Location = New System.Drawing.Point(691, 35)
        Me.cbListAll.Name = "cbListAll"
        Me.cbListAll.Size = New System.Drawing.Size(108, 16)
        Me.cbListAll.TabIndex = 15
        Me.cbListAll.Text = "列出所有資料夾"
        Me.cbListAll.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 521)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(799, 22)
        Me.StatusStrip1.TabIndex = 17
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(149, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'lbQuickSearch
        '
        Me.lbQuickSearch.BackColor = System.Drawing.Color.Transparent
        Me.lbQuickSearch.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbQuickSearch.ForeColor = System.Drawing.Color.Red
        Me.lbQuickSearch.Location = New System.Drawing.Point(691, 3)
        Me.lbQuickSearch.Name = "lbQuickSearch"
        Me.lbQuickSearch.Size = New System.Drawing.Size(127, 19)
        Me.lbQuickSearch.TabIndex = 18
        Me.lbQuickSearch.Text = "Client Search 啟用"
        Me.lbQuickSearch.Visible = False
        '
        'lbTips
        '
        Me.lbTips.BackColor = System.Drawing.Color.Transparent
        Me.lbTips.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lbTips.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbTips.Location = New System.Drawing.Point(658, 343)
        Me.lbTips.Name = "lbTips"
        Me.lbTips.Size = New System.Drawing.Size(132, 105)
        Me.lbTips.TabIndex = 19
        Me.lbTips.Text = "Tips: "
        '
        'lbClear
        '
        Me.lbClear.AutoSize = True
        Me.lbClear.BackColor = System.Drawing.Color.White
        Me.lbClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbClear.Font = New System.Drawing.Font("Tw Cen MT Condensed Extra Bold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbClear.ForeColor = System.Drawing.Color.LightGray
        Me.lbClear.Location = New System.Drawing.Point(630, 91)
        Me.lbClear.Name = "lbClear"
        Me.lbClear.Size = New System.Drawing.Size(14, 14)
        Me.lbClear.TabIndex = 20
        Me.lbClear.Text = "X"
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(656, 286)
        Me.HScrollBar1.Maximum = 0
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(133, 24)
        Me.HScrollBar1.TabIndex = 21
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.RewriteToolStripMenuItem, Me.ChangeFolderNameToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip1.Size = New System.Drawing.Size(799, 24)
        Me.MenuStrip1.TabIndex = 22
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PathSettingToolStripMenuItem, Me.ToolStripSeparator4, Me.ImageExtensionSettingToolStripMenuItem, Me.VideoExtensionSettingToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.FileToolStripMenuItem.Text = "設定(&S)"
        '
        'PathSettingToolStripMenuItem
        '
        Me.PathSettingToolStripMenuItem.Name = "PathSettingToolStripMenuItem"
        Me.PathSettingToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.PathSettingToolStripMenuItem.Text = "設定選項"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(151, 6)
        '
        'ImageExtensionSettingToolStripMenuItem
        '
        Me.ImageExtensionSettingToolStripMenuItem.Name = "ImageExtensionSettingToolStripMenuItem"
        Me.ImageExtensionSettingToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.ImageExtensionSettingToolStripMenuItem.Text = "圖像副檔名設定"
        '
        'VideoExtensionSettingToolStripMenuItem
        '
        Me.VideoExtensionSettingToolStripMenuItem.Name = "VideoExtensionSettingToolStripMenuItem"
        Me.VideoExtensionSettingToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.VideoExtensionSettingToolStripMenuItem.Text = "影片副檔名設定"
        '
        'RewriteToolStripMenuItem
        '
        Me.RewriteToolStripMenuItem.Name = "RewriteToolStripMenuItem"
        Me.RewriteToolStripMenuItem.Size = New System.Drawing.Size(127, 20)
        Me.RewriteToolStripMenuItem.Text = "強制資料重寫模式(&F)"
        '
        'ChangeFolderNameToolStripMenuItem
        '
        Me.ChangeFolderNameToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SearchByArzonToolStripMenuItem, Me.SearchByDMMToolStripMenuItem, Me.SearchByYahooJapanToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripComboBox1, Me.ToolStripComboBox2, Me.ToolStripComboBox3})
        Me.ChangeFolderNameToolStripMenuItem.Name = "ChangeFolderNameToolStripMenuItem"
        Me.ChangeFolderNameToolStripMenuItem.Size = New System.Drawing.Size(151, 20)
        Me.ChangeFolderNameToolStripMenuItem.Text = "網上搜尋 - 命名資料夾(&R)"
        '
        'SearchByArzonToolStripMenuItem
        '
        Me.SearchByArzonToolStripMenuItem.Name = "SearchByArzonToolStripMenuItem"
        Me.SearchByArzonToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.SearchByArzonToolStripMenuItem.Text = "搜尋 Arzon"
        '
        'SearchByDMMToolStripMenuItem
        '
        Me.SearchByDMMToolStripMenuItem.Name = "SearchByDMMToolStripMenuItem"
        Me.SearchByDMMToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.SearchByDMMToolStripMenuItem.Text = "搜尋 DMM"
        '
        'SearchByYahooJapanToolStripMenuItem
        '
        Me.SearchByYahooJapanToolStripMenuItem.Name = "SearchByYahooJapanToolStripMenuItem"
        Me.SearchByYahooJapanToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.SearchByYahooJapanToolStripMenuItem.Text = "搜尋 Yahoo! Japan"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(238, 6)
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Items.AddRange(New Object() {"忽略英文字尾", "保留英文字尾"})
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 20)
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox2.Items.AddRange(New Object() {"擁有 [-] 在中間", "沒有 [-] 在中間"})
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(121, 20)
        '
        'ToolStripComboBox3
        '
        Me.ToolStripComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox3.DropDownWidth = 181
        Me.ToolStripComboBox3.IntegralHeight = False
        Me.ToolStripComboBox3.Items.AddRange(New Object() {"不詢問關鍵字", "要求詢問關鍵字"})
        Me.ToolStripComboBox3.Name = "ToolStripComboBox3"
        Me.ToolStripComboBox3.Size = New System.Drawing.Size(181, 20)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckUpdatePostToolStripMenuItem, Me.AboutGARRIVIKToolStripMenuItem})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.AboutToolStripMenuItem.Text = "關於(&A)"
        '
        'CheckUpdatePostToolStripMenuItem
        '
        Me.CheckUpdatePostToolStripMenuItem.Name = "CheckUpdatePostToolStripMenuItem"
        Me.CheckUpdatePostToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CheckUpdatePostToolStripMenuItem.Text = "檢查更新"
        '
        'AboutGARRIVIKToolStripMenuItem
        '
        Me.AboutGARRIVIKToolStripMenuItem.Name = "AboutGARRIVIKToolStripMenuItem"
        Me.AboutGARRIVIKToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutGARRIVIKToolStripMenuItem.Text = "關於 GARRIVIK"
        '
        'Timer1
        '
        Me.Timer1.Interval = 20000
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(194, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 19)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "v 1.2.6"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(12, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(186, 19)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Personal Film Searcher"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(654, 525)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(128, 15)
        Me.ProgressBar1.TabIndex = 26
        Me.ProgressBar1.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "Personal Film Searcher"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem3, Me.ToolStripSeparator2, Me.TSMI_Update, Me.TSMI_LuckyDraw, Me.TSMI_ExportList, Me.ToolStripSeparator3, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(156, 148)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(155, 22)
        Me.ToolStripMenuItem1.Text = "Open (&O)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(155, 22)
        Me.ToolStripMenuItem3.Text = "Hide (&H)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(152, 6)
        '
        'TSMI_Update
        '
        Me.TSMI_Update.Name = "TSMI_Update"
        Me.TSMI_Update.Size = New System.Drawing.Size(155, 22)
        Me.TSMI_Update.Text = "Update List"
        '
        'TSMI_LuckyDraw
        '
        Me.TSMI_LuckyDraw.Name = "TSMI_LuckyDraw"
        Me.TSMI_LuckyDraw.Size = New System.Drawing.Size(155, 22)
        Me.TSMI_LuckyDraw.Text = "Lucky Draw"
        '
        'TSMI_ExportList
        '
        Me.TSMI_ExportList.Name = "TSMI_ExportList"
        Me.TSMI_ExportList.Size = New System.Drawing.Size(155, 22)
        Me.TSMI_ExportList.Text = "Export List to JPG"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(152, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(155, 22)
        Me.ToolStripMenuItem2.Text = "Exit (&E)"
        '
        'SeachingTimer
        '
        Me.SeachingTimer.Interval = 500
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(65, 121)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowTemplate.Height = 18
        Me.DataGridView1.RowTemplate.ReadOnly = True
        Me.DataGridView1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(579, 150)
        Me.DataGridView1.TabIndex = 27
        Me.DataGridView1.Visible = False
        '
        'cbSortByLastWriteDate
        '
        Me.cbSortByLastWriteDate.AutoSize = True
        Me.cbSortByLastWriteDate.Location = New System.Drawing.Point(577, 36)
        Me.cbSortByLastWriteDate.Name = "cbSortByLastWriteDate"
        Me.cbSortByLastWriteDate.Size = New System.Drawing.Size(108, 16)
        Me.cbSortByLastWriteDate.TabIndex = 28
        Me.cbSortByLastWriteDate.Text = "依修改日期排序"
        Me.cbSortByLastWriteDate.UseVisualStyleBackColor = True
        '
        'lbListInfo
        '
        Me.lbListInfo.AutoSize = True
        Me.lbListInfo.BackColor = System.Drawing.Color.Transparent
        Me.lbListInfo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbListInfo.Location = New System.Drawing.Point(257, 34)
        Me.lbListInfo.Name = "lbListInfo"
        Me.lbListInfo.Size = New System.Drawing.Size(0, 15)
        Me.lbListInfo.TabIndex = 29
        Me.lbListInfo.Tag = "Path is imported by the path.txt (Setting-->Path Setting)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(2, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 16)
        Me.Label8.TabIndex = 30
        Me.Label8.Tag = "Path is imported by the path.txt (Setting-->Path Setting)"
        Me.Label8.Text = "Space:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label8.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 50000
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(656, 121)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 23)
        Me.Button1.TabIndex = 31
        Me.Button1.Text = "播放"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(799, 543)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lbListInfo)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.cbSortByLastWriteDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbClear)
        Me.Controls.Add(Me.lbTips)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbQuickSearch)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.picBox2)
        Me.Controls.Add(Me.picBox1)
        Me.Controls.Add(Me.cbListAll)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Personal Film Searcher"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
