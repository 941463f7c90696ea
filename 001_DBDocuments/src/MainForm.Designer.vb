<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.ribbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.EditRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ribbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.HelpRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ribbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonGroupTheme = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonGroupStyle = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BtnSave = New DevExpress.XtraRichEdit.UI.FileSaveItem()
        Me.BtnSavetoDB = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnImport = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnRTF = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnClearDoc = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnOptimize = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnRecords = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnLog = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnWords = New DevExpress.XtraBars.BarButtonItem()
        Me.ProgressBar = New DevExpress.XtraBars.BarEditItem()
        Me.rIProgressBar = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.CheckSpellingItem1 = New DevExpress.XtraRichEdit.UI.CheckSpellingItem()
        Me.barSound = New DevExpress.XtraBars.BarEditItem()
        Me.repositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.barEditItem4 = New DevExpress.XtraBars.BarEditItem()
        Me.repositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.barCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.rgbISkins = New DevExpress.XtraBars.RibbonGalleryBarItem()
        Me.CbRibbonStyle = New DevExpress.XtraBars.BarEditItem()
        Me.rIcbRibbonStyle = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.CbDocView = New DevExpress.XtraBars.BarEditItem()
        Me.rIcbDocStyle = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.BtnHelpContents = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnHelpIndex = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnHelpSearch = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnReadme = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnWeb = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnLicense = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnAbout = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.SelStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.SelTitle = New DevExpress.XtraBars.BarStaticItem()
        Me.SelType = New DevExpress.XtraBars.BarStaticItem()
        Me.SelWord = New DevExpress.XtraBars.BarStaticItem()
        Me.SelChar = New DevExpress.XtraBars.BarStaticItem()
        Me.SelCount = New DevExpress.XtraBars.BarStaticItem()
        Me.SelLine = New DevExpress.XtraBars.BarStaticItem()
        Me.SelRow = New DevExpress.XtraBars.BarStaticItem()
        Me.SelDocNumber = New DevExpress.XtraBars.BarStaticItem()
        Me.SelDate = New DevExpress.XtraBars.BarStaticItem()
        Me.splitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.treeView1 = New System.Windows.Forms.TreeView()
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新建书籍ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新建分卷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新建章节ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.重命名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除分卷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除章节ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.刷新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.xtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.xtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.RTB = New DevExpress.XtraRichEdit.RichEditControl()
        Me.OpenDoc = New System.Windows.Forms.OpenFileDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.TmrDateTime = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnSave, Me.BtnSavetoDB, Me.BtnImport, Me.BtnRTF, Me.BtnClearDoc, Me.BtnOptimize, Me.BtnRecords, Me.BtnLog, Me.BtnWords, Me.ProgressBar, Me.CheckSpellingItem1, Me.barSound, Me.barEditItem4, Me.barCheckItem1, Me.rgbISkins, Me.CbRibbonStyle, Me.CbDocView, Me.BtnHelpContents, Me.BtnHelpIndex, Me.BtnHelpSearch, Me.BtnReadme, Me.BtnWeb, Me.BtnEmail, Me.BtnLicense, Me.BtnAbout, Me.SelStatus, Me.SelTitle, Me.SelType, Me.SelWord, Me.SelChar, Me.SelCount, Me.SelLine, Me.SelRow, Me.SelDocNumber, Me.SelDate})
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Pages.AddRange(New System.Windows.Forms.TabPage() {Me.ribbonPage1, Me.EditRibbonPage, Me.ribbonPage2, Me.HelpRibbonPage})
        AddHandler Me.RibbonControl.HighlightedLinkChanged, AddressOf Me.RibbonLinkChanged
        '
        'Ribbon items
        '
        Me.BtnSave.Caption = "保存"
        AddHandler Me.BtnSave.ItemClick, AddressOf Me.BtnSave_ItemClick
        Me.BtnSavetoDB.Caption = "保存到数据库"
        AddHandler Me.BtnSavetoDB.ItemClick, AddressOf Me.BtnSavetoDB_ItemClick
        Me.BtnImport.Caption = "导入"
        AddHandler Me.BtnImport.ItemClick, AddressOf Me.BtnImport_ItemClick
        Me.BtnRTF.Caption = "导出RTF"
        AddHandler Me.BtnRTF.ItemClick, AddressOf Me.BtnRTF_ItemClick
        Me.BtnClearDoc.Caption = "清空"
        AddHandler Me.BtnClearDoc.ItemClick, AddressOf Me.BtnClearDoc_ItemClick
        Me.BtnOptimize.Caption = "压缩数据库"
        AddHandler Me.BtnOptimize.ItemClick, AddressOf Me.BtnOptimize_ItemClick
        Me.ProgressBar.Caption = "进度"
        Me.ProgressBar.Edit = Me.rIProgressBar
        Me.ProgressBar.EditValue = 0
        Me.ProgressBar.Width = 100
        Me.BtnRecords.Caption = "文档数"
        AddHandler Me.BtnRecords.ItemClick, AddressOf Me.BtnRecords_ItemClick
        Me.BtnLog.Caption = "日志"
        AddHandler Me.BtnLog.ItemClick, AddressOf Me.BtnLog_ItemClick
        Me.BtnWords.Caption = "字数统计"
        AddHandler Me.BtnWords.ItemClick, AddressOf Me.BtnWords_ItemClick
        Me.CheckSpellingItem1.Caption = "拼写检查"
        Me.barSound.Caption = "打字音效"
        Me.barSound.Edit = Me.repositoryItemCheckEdit1
        Me.barSound.EditValue = False
        AddHandler Me.barSound.EditValueChanged, AddressOf Me.barSound_EditValueChanged
        Me.barEditItem4.Caption = "音量"
        Me.repositoryItemTrackBar1.Maximum = 100
        Me.barEditItem4.Edit = Me.repositoryItemTrackBar1
        Me.barEditItem4.EditValue = 50
        Me.barEditItem4.Width = 100
        AddHandler Me.barEditItem4.EditValueChanged, AddressOf Me.barEditItem4_EditValueChanged
        Me.barCheckItem1.Caption = "全屏"
        AddHandler Me.barCheckItem1.CheckedChanged, AddressOf Me.barCheckItem1_CheckedChanged
        Me.rgbISkins.Caption = "皮肤"
        AddHandler Me.rgbISkins.GalleryItemClick, AddressOf Me.rgbiSkins_GalleryItemClick
        Me.rIcbRibbonStyle.Items.AddRange(New Object() {"Default", "Office2007", "Office2010", "MacOffice"})
        Me.CbRibbonStyle.Caption = "功能区样式"
        Me.CbRibbonStyle.Edit = Me.rIcbRibbonStyle
        Me.CbRibbonStyle.Width = 100
        AddHandler Me.CbRibbonStyle.EditValueChanged, AddressOf Me.CbRibbonStyle_EditValueChanged
        Me.rIcbDocStyle.Items.AddRange(New Object() {"Simple", "Draft", "PrintLayout"})
        Me.CbDocView.Caption = "视图"
        Me.CbDocView.Edit = Me.rIcbDocStyle
        Me.CbDocView.Width = 100
        AddHandler Me.CbDocView.EditValueChanged, AddressOf Me.CbDocView_EditValueChanged
        Me.BtnHelpContents.Caption = "目录"
        AddHandler Me.BtnHelpContents.ItemClick, AddressOf Me.BtnHelpContents_ItemClick
        Me.BtnHelpIndex.Caption = "索引"
        AddHandler Me.BtnHelpIndex.ItemClick, AddressOf Me.BtnHelpIndex_ItemClick
        Me.BtnHelpSearch.Caption = "搜索"
        AddHandler Me.BtnHelpSearch.ItemClick, AddressOf Me.BtnHelpSearch_ItemClick
        Me.BtnReadme.Caption = "自述"
        AddHandler Me.BtnReadme.ItemClick, AddressOf Me.BtnReadme_ItemClick_1
        Me.BtnWeb.Caption = "网站"
        AddHandler Me.BtnWeb.ItemClick, AddressOf Me.BtnWeb_ItemClick
        Me.BtnEmail.Caption = "邮件"
        AddHandler Me.BtnEmail.ItemClick, AddressOf Me.BtnEmail_ItemClick
        Me.BtnLicense.Caption = "许可"
        AddHandler Me.BtnLicense.ItemClick, AddressOf Me.BtnLicense_ItemClick_1
        Me.BtnAbout.Caption = "关于"
        AddHandler Me.BtnAbout.ItemClick, AddressOf Me.BtnAbout_ItemClick
        Me.ribbonPage1.Text = "文件"
        Me.ribbonPage1.Groups.Add(Me.RibbonPageGroup1)
        Me.ribbonPage1.Groups.Add(Me.RibbonPageGroup2)
        Me.EditRibbonPage.Text = "写作"
        Me.EditRibbonPage.Groups.Add(Me.RibbonPageGroup3)
        Me.EditRibbonPage.Groups.Add(Me.ribbonPageGroup5)
        Me.ribbonPage2.Text = "外观"
        Me.ribbonPage2.Groups.Add(Me.RibbonGroupTheme)
        Me.ribbonPage2.Groups.Add(Me.RibbonGroupStyle)
        Me.HelpRibbonPage.Text = "帮助"
        Me.HelpRibbonPage.Groups.Add(Me.RibbonPageGroup4)
        Me.RibbonPageGroup1.Text = "文档"
        Me.RibbonPageGroup1.ItemLinks.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnSave, Me.BtnSavetoDB, Me.BtnImport, Me.BtnRTF, Me.BtnClearDoc})
        Me.RibbonPageGroup2.Text = "数据库"
        Me.RibbonPageGroup2.ItemLinks.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnOptimize, Me.ProgressBar, Me.BtnRecords, Me.BtnLog, Me.BtnWords})
        Me.RibbonPageGroup3.Text = "校对"
        Me.RibbonPageGroup3.ItemLinks.Add(Me.CheckSpellingItem1)
        Me.ribbonPageGroup5.Text = "辅助"
        Me.ribbonPageGroup5.ItemLinks.AddRange(New DevExpress.XtraBars.BarItem() {Me.barSound, Me.barEditItem4, Me.barCheckItem1})
        Me.RibbonGroupTheme.Text = "皮肤"
        Me.RibbonGroupTheme.ItemLinks.Add(Me.rgbISkins)
        Me.RibbonGroupStyle.Text = "样式"
        Me.RibbonGroupStyle.ItemLinks.AddRange(New DevExpress.XtraBars.BarItem() {Me.CbRibbonStyle, Me.CbDocView})
        Me.RibbonPageGroup4.Text = "帮助"
        Me.RibbonPageGroup4.ItemLinks.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnHelpContents, Me.BtnHelpIndex, Me.BtnHelpSearch, Me.BtnReadme, Me.BtnWeb, Me.BtnEmail, Me.BtnLicense, Me.BtnAbout})
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        Me.RibbonStatusBar.ItemLinks.AddRange(New DevExpress.XtraBars.BarItem() {Me.SelStatus, Me.SelTitle, Me.SelType, Me.SelWord, Me.SelChar, Me.SelCount, Me.SelLine, Me.SelRow, Me.SelDocNumber, Me.SelDate})
        Me.SelStatus.Caption = "就绪"
        Me.SelTitle.Caption = "未打开章节"
        Me.SelWord.Caption = "字数: 0"
        Me.SelChar.Caption = "字符: 0"
        Me.SelCount.Caption = "行数: 0"
        Me.SelLine.Caption = "行: 1"
        Me.SelRow.Caption = "列: 1"
        '
        'splitContainerControl1
        '
        Me.splitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerControl1.Name = "splitContainerControl1"
        Me.splitContainerControl1.Panel1.Controls.Add(Me.treeView1)
        Me.splitContainerControl1.Panel2.Controls.Add(Me.xtraTabControl1)
        Me.splitContainerControl1.Size = New System.Drawing.Size(1000, 600)
        Me.splitContainerControl1.SplitterDistance = 220
        '
        'treeView1
        '
        Me.treeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeView1.HideSelection = False
        Me.treeView1.Name = "treeView1"
        AddHandler Me.treeView1.AfterLabelEdit, AddressOf Me.treeView1_AfterLabelEdit
        AddHandler Me.treeView1.AfterSelect, AddressOf Me.treeView1_AfterSelect
        AddHandler Me.treeView1.NodeMouseClick, AddressOf Me.treeView1_NodeMouseClick
        AddHandler Me.treeView1.MouseUp, AddressOf Me.treeView1_MouseClick
        AddHandler Me.treeView1.NodeMouseDoubleClick, AddressOf Me.treeView1_NodeMouseDoubleClick
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建书籍ToolStripMenuItem, Me.新建分卷ToolStripMenuItem, Me.新建章节ToolStripMenuItem, Me.重命名ToolStripMenuItem, Me.删除ToolStripMenuItem, Me.删除分卷ToolStripMenuItem, Me.删除章节ToolStripMenuItem, Me.刷新ToolStripMenuItem})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.新建书籍ToolStripMenuItem.Text = "新建书籍"
        AddHandler Me.新建书籍ToolStripMenuItem.Click, AddressOf Me.新建书籍ToolStripMenuItem_Click
        Me.新建分卷ToolStripMenuItem.Text = "新建分卷"
        AddHandler Me.新建分卷ToolStripMenuItem.Click, AddressOf Me.新建分卷ToolStripMenuItem_Click
        Me.新建章节ToolStripMenuItem.Text = "新建章节"
        AddHandler Me.新建章节ToolStripMenuItem.Click, AddressOf Me.新建章节ToolStripMenuItem_Click
        Me.重命名ToolStripMenuItem.Text = "重命名"
        AddHandler Me.重命名ToolStripMenuItem.Click, AddressOf Me.重命名ToolStripMenuItem_Click
        Me.删除ToolStripMenuItem.Text = "删除"
        AddHandler Me.删除ToolStripMenuItem.Click, AddressOf Me.删除ToolStripMenuItem_Click
        Me.删除分卷ToolStripMenuItem.Text = "删除分卷"
        AddHandler Me.删除分卷ToolStripMenuItem.Click, AddressOf Me.删除分卷ToolStripMenuItem_Click
        Me.删除章节ToolStripMenuItem.Text = "删除章节"
        AddHandler Me.删除章节ToolStripMenuItem.Click, AddressOf Me.删除章节ToolStripMenuItem_Click
        Me.刷新ToolStripMenuItem.Text = "刷新"
        AddHandler Me.刷新ToolStripMenuItem.Click, AddressOf Me.刷新ToolStripMenuItem_Click
        '
        'xtraTabControl1
        '
        Me.xtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xtraTabControl1.Name = "xtraTabControl1"
        Me.xtraTabControl1.TabPages.Add(Me.xtraTabPage1)
        Me.xtraTabPage1.Text = "文档"
        Me.xtraTabPage1.Controls.Add(Me.RTB)
        '
        'RTB
        '
        Me.RTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTB.Name = "RTB"
        AddHandler Me.RTB.ContentChanged, AddressOf Me.RTB_ContentChanged
        AddHandler Me.RTB.EmptyDocumentCreated, AddressOf Me.RTB_EmptyDocumentCreated
        AddHandler Me.RTB.Click, AddressOf Me.RTB_Click
        AddHandler Me.RTB.KeyUp, AddressOf Me.RTB_KeyUp
        AddHandler Me.RTB.KeyPress, AddressOf Me.RTB_KeyPress
        '
        'OpenDoc
        '
        Me.OpenDoc.Filter = "RTF (*.rtf)|*.rtf|文本 (*.txt)|*.txt"
        '
        'TmrDateTime
        '
        Me.TmrDateTime.Enabled = True
        Me.TmrDateTime.Interval = 1000
        AddHandler Me.TmrDateTime.Tick, AddressOf Me.TmrDateTime_Tick
        '
        'MainForm
        '
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.splitContainerControl1)
        Me.Controls.Add(Me.RibbonControl)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.HelpProvider1.HelpNamespace = "Help.htm"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.KeyPreview = True
        Me.Name = "MainForm"
        Me.Ribbon = Me.RibbonControl
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "DBDocuments"
        AddHandler Me.Load, AddressOf Me.MainForm_Load
        AddHandler Me.Shown, AddressOf Me.MainForm_Shown
        AddHandler Me.FormClosing, AddressOf Me.MainForm_FormClosing
        AddHandler Me.HelpRequested, AddressOf Me.MainForm_HelpRequested
        AddHandler Me.KeyDown, AddressOf Me.MainForm_KeyDown
        Me.ResumeLayout(False)

    End Sub

    Private BtnHelpContents As DevExpress.XtraBars.BarButtonItem
    Private BtnHelpIndex As DevExpress.XtraBars.BarButtonItem
    Private BtnHelpSearch As DevExpress.XtraBars.BarButtonItem
    Private SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker

    Public AddSpacingAfterParagraphItem1 As DevExpress.XtraRichEdit.UI.AddSpacingAfterParagraphItem
    Public AddSpacingBeforeParagraphItem1 As DevExpress.XtraRichEdit.UI.AddSpacingBeforeParagraphItem
    Public BtnAbout As DevExpress.XtraBars.BarButtonItem
    Public BtnClearDoc As DevExpress.XtraBars.BarButtonItem
    Public BtnDOC As DevExpress.XtraBars.BarButtonItem
    Public BtnDOCX As DevExpress.XtraBars.BarButtonItem
    Public BtnEmail As DevExpress.XtraBars.BarButtonItem
    Public BtnHTML As DevExpress.XtraBars.BarButtonItem
    Public BtnImport As DevExpress.XtraBars.BarButtonItem
    Public BtnLicense As DevExpress.XtraBars.BarButtonItem
    Public BtnLog As DevExpress.XtraBars.BarButtonItem
    Public BtnOptimize As DevExpress.XtraBars.BarButtonItem
    Public BtnReadme As DevExpress.XtraBars.BarButtonItem
    Public BtnRecords As DevExpress.XtraBars.BarButtonItem
    Public BtnRTF As DevExpress.XtraBars.BarButtonItem
    Public BtnSave As DevExpress.XtraRichEdit.UI.FileSaveItem
    Public BtnSavetoDB As DevExpress.XtraBars.BarButtonItem
    Public BtnTXT As DevExpress.XtraBars.BarButtonItem
    Public BtnWeb As DevExpress.XtraBars.BarButtonItem
    Public BtnWords As DevExpress.XtraBars.BarButtonItem
    Public BtnXML As DevExpress.XtraBars.BarButtonItem
    Public CbDocView As DevExpress.XtraBars.BarEditItem
    Public CbRibbonStyle As DevExpress.XtraBars.BarEditItem
    Public ChangeFontBackColorItem1 As DevExpress.XtraRichEdit.UI.ChangeFontBackColorItem
    Public ChangeFontColorItem1 As DevExpress.XtraRichEdit.UI.ChangeFontColorItem
    Public ChangeFontNameItem1 As DevExpress.XtraRichEdit.UI.ChangeFontNameItem
    Public ChangeFontSizeItem1 As DevExpress.XtraRichEdit.UI.ChangeFontSizeItem
    Public ChangeParagraphLineSpacingItem1 As DevExpress.XtraRichEdit.UI.ChangeParagraphLineSpacingItem
    Public ChangeRangeEditingPermissionsItem1 As DevExpress.XtraRichEdit.UI.ChangeRangeEditingPermissionsItem
    Public ChangeSectionColumnsItem1 As DevExpress.XtraRichEdit.UI.ChangeSectionColumnsItem
    Public ChangeSectionLineNumberingItem1 As DevExpress.XtraRichEdit.UI.ChangeSectionLineNumberingItem
    Public ChangeSectionPageMarginsItem1 As DevExpress.XtraRichEdit.UI.ChangeSectionPageMarginsItem
    Public ChangeSectionPageOrientationItem1 As DevExpress.XtraRichEdit.UI.ChangeSectionPageOrientationItem
    Public ChangeStyleItem1 As DevExpress.XtraRichEdit.UI.ChangeStyleItem
    Public ChangeTableBorderColorItem1 As DevExpress.XtraRichEdit.UI.ChangeTableBorderColorItem
    Public ChangeTableBorderLineStyleItem1 As DevExpress.XtraRichEdit.UI.ChangeTableBorderLineStyleItem
    Public ChangeTableBorderLineWeightItem1 As DevExpress.XtraRichEdit.UI.ChangeTableBorderLineWeightItem
    Public ChangeTableBordersItem1 As DevExpress.XtraRichEdit.UI.ChangeTableBordersItem
    Public ChangeTableCellsShadingItem1 As DevExpress.XtraRichEdit.UI.ChangeTableCellsShadingItem
    Public ChangeTextCaseItem1 As DevExpress.XtraRichEdit.UI.ChangeTextCaseItem
    Public CheckSpellingItem1 As DevExpress.XtraRichEdit.UI.CheckSpellingItem
    Public ClearFormattingItem1 As DevExpress.XtraRichEdit.UI.ClearFormattingItem
    Public ClipboardRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.ClipboardRibbonPageGroup
    Public ClosePageHeaderFooterItem1 As DevExpress.XtraRichEdit.UI.ClosePageHeaderFooterItem
    Public CommonRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.CommonRibbonPageGroup
    Public CopyItem1 As DevExpress.XtraRichEdit.UI.CopyItem
    Public CutItem1 As DevExpress.XtraRichEdit.UI.CutItem
    Public DecreaseIndentItem1 As DevExpress.XtraRichEdit.UI.DecreaseIndentItem
    Public DeleteTableColumnsItem1 As DevExpress.XtraRichEdit.UI.DeleteTableColumnsItem
    Public DeleteTableElementsItem1 As DevExpress.XtraRichEdit.UI.DeleteTableElementsItem
    Public DeleteTableItem1 As DevExpress.XtraRichEdit.UI.DeleteTableItem
    Public DeleteTableRowsItem1 As DevExpress.XtraRichEdit.UI.DeleteTableRowsItem
    Public DocumentProofingRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.DocumentProofingRibbonPageGroup
    Public DocumentProtectionRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.DocumentProtectionRibbonPageGroup
    Public DocumentViewsRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.DocumentViewsRibbonPageGroup
    Public EditingRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.EditingRibbonPageGroup
    Public EditPageFooterItem1 As DevExpress.XtraRichEdit.UI.EditPageFooterItem
    Public EditPageHeaderItem1 As DevExpress.XtraRichEdit.UI.EditPageHeaderItem
    Public EditRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Public FileRibbonPage1 As DevExpress.XtraRichEdit.UI.FileRibbonPage
    Public FindItem1 As DevExpress.XtraRichEdit.UI.FindItem
    Public FontRibbonPage As DevExpress.XtraRichEdit.UI.HomeRibbonPage
    Public FontRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.FontRibbonPageGroup
    Public FontSizeDecreaseItem1 As DevExpress.XtraRichEdit.UI.FontSizeDecreaseItem
    Public FontSizeIncreaseItem1 As DevExpress.XtraRichEdit.UI.FontSizeIncreaseItem
    Public GoToNextHeaderFooterItem1 As DevExpress.XtraRichEdit.UI.GoToNextHeaderFooterItem
    Public GoToPageFooterItem1 As DevExpress.XtraRichEdit.UI.GoToPageFooterItem
    Public GoToPageHeaderItem1 As DevExpress.XtraRichEdit.UI.GoToPageHeaderItem
    Public GoToPreviousHeaderFooterItem1 As DevExpress.XtraRichEdit.UI.GoToPreviousHeaderFooterItem
    Public HeaderFooterRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.HeaderFooterRibbonPageGroup
    Public HeaderFooterToolsDesignCloseRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.HeaderFooterToolsDesignCloseRibbonPageGroup
    Public HeaderFooterToolsDesignNavigationRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.HeaderFooterToolsDesignNavigationRibbonPageGroup
    Public HeaderFooterToolsDesignOptionsRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.HeaderFooterToolsDesignOptionsRibbonPageGroup
    Public HeaderFooterToolsDesignRibbonPage1 As DevExpress.XtraRichEdit.UI.HeaderFooterToolsDesignRibbonPage
    Public HeaderFooterToolsRibbonPageCategory1 As DevExpress.XtraRichEdit.UI.HeaderFooterToolsRibbonPageCategory
    Public HelpProvider1 As System.Windows.Forms.HelpProvider
    Public HelpRibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Public IllustrationsRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.IllustrationsRibbonPageGroup
    Public Img16 As DevExpress.Utils.ImageCollection
    Public IncreaseIndentItem1 As DevExpress.XtraRichEdit.UI.IncreaseIndentItem
    Public InsertBookmarkItem1 As DevExpress.XtraRichEdit.UI.InsertBookmarkItem
    Public InsertBreakItem1 As DevExpress.XtraRichEdit.UI.InsertBreakItem
    Public InsertColumnBreakItem1 As DevExpress.XtraRichEdit.UI.InsertColumnBreakItem
    Public InsertEquationsCaptionItems1 As DevExpress.XtraRichEdit.UI.InsertEquationsCaptionItems
    Public InsertFiguresCaptionItems1 As DevExpress.XtraRichEdit.UI.InsertFiguresCaptionItems
    Public InsertHyperlinkItem1 As DevExpress.XtraRichEdit.UI.InsertHyperlinkItem
    Public InsertMergeFieldItem1 As DevExpress.XtraRichEdit.UI.InsertMergeFieldItem
    Public InsertPageBreakItem1 As DevExpress.XtraRichEdit.UI.InsertPageBreakItem
    Public InsertPageCountItem1 As DevExpress.XtraRichEdit.UI.InsertPageCountItem
    Public InsertPageNumberItem1 As DevExpress.XtraRichEdit.UI.InsertPageNumberItem
    Public InsertPictureItem1 As DevExpress.XtraRichEdit.UI.InsertPictureItem
    Public InsertRibbonPage1 As DevExpress.XtraRichEdit.UI.InsertRibbonPage
    Public InsertSectionBreakEvenPageItem1 As DevExpress.XtraRichEdit.UI.InsertSectionBreakEvenPageItem
    Public InsertSectionBreakNextPageItem1 As DevExpress.XtraRichEdit.UI.InsertSectionBreakNextPageItem
    Public InsertSectionBreakOddPageItem1 As DevExpress.XtraRichEdit.UI.InsertSectionBreakOddPageItem
    Public InsertSymbolItem1 As DevExpress.XtraRichEdit.UI.InsertSymbolItem
    Public InsertTableColumnToLeftItem1 As DevExpress.XtraRichEdit.UI.InsertTableColumnToLeftItem
    Public InsertTableColumnToRightItem1 As DevExpress.XtraRichEdit.UI.InsertTableColumnToRightItem
    Public InsertTableItem1 As DevExpress.XtraRichEdit.UI.InsertTableItem
    Public InsertTableOfEquationsItems1 As DevExpress.XtraRichEdit.UI.InsertTableOfEquationsItems
    Public InsertTableOfFiguresItems1 As DevExpress.XtraRichEdit.UI.InsertTableOfFiguresItems
    Public InsertTableOfTablesItems1 As DevExpress.XtraRichEdit.UI.InsertTableOfTablesItems
    Public InsertTableRowAboveItem1 As DevExpress.XtraRichEdit.UI.InsertTableRowAboveItem
    Public InsertTableRowBelowItem1 As DevExpress.XtraRichEdit.UI.InsertTableRowBelowItem
    Public InsertTablesCaptionItems1 As DevExpress.XtraRichEdit.UI.InsertTablesCaptionItems
    Public LinksRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.LinksRibbonPageGroup
    Public MainPopup As DevExpress.XtraBars.PopupMenu
    Public MakeTextLowerCaseItem1 As DevExpress.XtraRichEdit.UI.MakeTextLowerCaseItem
    Public MakeTextUpperCaseItem1 As DevExpress.XtraRichEdit.UI.MakeTextUpperCaseItem
    Public MergeTableCellsItem1 As DevExpress.XtraRichEdit.UI.MergeTableCellsItem
    Public OpenDoc As System.Windows.Forms.OpenFileDialog
    Public PageLayoutRibbonPage1 As DevExpress.XtraRichEdit.UI.PageLayoutRibbonPage
    Public PageSetupRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.PageSetupRibbonPageGroup
    Public PagesRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.PagesRibbonPageGroup
    Public ParagraphRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.ParagraphRibbonPageGroup
    Public PasteItem1 As DevExpress.XtraRichEdit.UI.PasteItem
    Public PasteSpecialItem1 As DevExpress.XtraRichEdit.UI.PasteSpecialItem
    Public PrintItem1 As DevExpress.XtraRichEdit.UI.PrintItem
    Public PrintPreviewItem1 As DevExpress.XtraRichEdit.UI.PrintPreviewItem
    Public ProgressBar As DevExpress.XtraBars.BarEditItem
    Public ProtectDocumentItem1 As DevExpress.XtraRichEdit.UI.ProtectDocumentItem
    Public QuickPrintItem1 As DevExpress.XtraRichEdit.UI.QuickPrintItem
    Public RedoItem1 As DevExpress.XtraRichEdit.UI.RedoItem
    Public RemoveSpacingAfterParagraphItem1 As DevExpress.XtraRichEdit.UI.RemoveSpacingAfterParagraphItem
    Public RemoveSpacingBeforeParagraphItem1 As DevExpress.XtraRichEdit.UI.RemoveSpacingBeforeParagraphItem
    Public ReplaceItem1 As DevExpress.XtraRichEdit.UI.ReplaceItem
    Public RepositoryItemBorderLineStyle1 As DevExpress.XtraRichEdit.Forms.Design.RepositoryItemBorderLineStyle
    Public RepositoryItemBorderLineWeight1 As DevExpress.XtraRichEdit.Forms.Design.RepositoryItemBorderLineWeight
    Public RepositoryItemFontEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemFontEdit
    Public RepositoryItemFontEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemFontEdit
    Public RepositoryItemRichEditFontSizeEdit1 As DevExpress.XtraRichEdit.Design.RepositoryItemRichEditFontSizeEdit
    Public RepositoryItemRichEditFontSizeEdit2 As DevExpress.XtraRichEdit.Design.RepositoryItemRichEditFontSizeEdit
    Public RepositoryItemRichEditStyleEdit1 As DevExpress.XtraRichEdit.Design.RepositoryItemRichEditStyleEdit
    Public RepositoryItemRichEditStyleEdit2 As DevExpress.XtraRichEdit.Design.RepositoryItemRichEditStyleEdit
    Public ResetTableCellsAllBordersItem1 As DevExpress.XtraRichEdit.UI.ResetTableCellsAllBordersItem
    Public ReviewRibbonPage1 As DevExpress.XtraRichEdit.UI.ReviewRibbonPage
    Public rgbISkins As DevExpress.XtraBars.RibbonGalleryBarItem
    Public RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Public RibbonGroupPrint As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonGroupStyle As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonGroupTheme As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Public RibbonTheme As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public RibbonTheme1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Public rIcbDocStyle As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Public rIcbRibbonStyle As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Public RichEditBarController1 As DevExpress.XtraRichEdit.UI.RichEditBarController
    Public rIProgressBar As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Public SelChar As DevExpress.XtraBars.BarStaticItem
    Public SelCount As DevExpress.XtraBars.BarStaticItem
    Public SelDate As DevExpress.XtraBars.BarStaticItem
    Public SelDocNumber As DevExpress.XtraBars.BarStaticItem
    Public SelectTableCellItem1 As DevExpress.XtraRichEdit.UI.SelectTableCellItem
    Public SelectTableColumnItem1 As DevExpress.XtraRichEdit.UI.SelectTableColumnItem
    Public SelectTableElementsItem1 As DevExpress.XtraRichEdit.UI.SelectTableElementsItem
    Public SelectTableItem1 As DevExpress.XtraRichEdit.UI.SelectTableItem
    Public SelectTableRowItem1 As DevExpress.XtraRichEdit.UI.SelectTableRowItem
    Public SelLine As DevExpress.XtraBars.BarStaticItem
    Public SelRow As DevExpress.XtraBars.BarStaticItem
    Public SelStatus As DevExpress.XtraBars.BarStaticItem
    Public SelTheme As DevExpress.XtraBars.BarStaticItem
    Public SelTitle As DevExpress.XtraBars.BarStaticItem
    Public SelType As DevExpress.XtraBars.BarStaticItem
    Public SelWord As DevExpress.XtraBars.BarStaticItem
    Public SetDoubleParagraphSpacingItem1 As DevExpress.XtraRichEdit.UI.SetDoubleParagraphSpacingItem
    Public SetLandscapePageOrientationItem1 As DevExpress.XtraRichEdit.UI.SetLandscapePageOrientationItem
    Public SetModerateSectionPageMarginsItem1 As DevExpress.XtraRichEdit.UI.SetModerateSectionPageMarginsItem
    Public SetNarrowSectionPageMarginsItem1 As DevExpress.XtraRichEdit.UI.SetNarrowSectionPageMarginsItem
    Public SetNormalSectionPageMarginsItem1 As DevExpress.XtraRichEdit.UI.SetNormalSectionPageMarginsItem
    Public SetParagraphHeadingLevelItem1 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem10 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem2 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem3 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem4 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem5 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem6 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem7 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem8 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetParagraphHeadingLevelItem9 As DevExpress.XtraRichEdit.UI.SetParagraphHeadingLevelItem
    Public SetPortraitPageOrientationItem1 As DevExpress.XtraRichEdit.UI.SetPortraitPageOrientationItem
    Public SetSectionLineNumberingContinuousItem1 As DevExpress.XtraRichEdit.UI.SetSectionLineNumberingContinuousItem
    Public SetSectionLineNumberingNoneItem1 As DevExpress.XtraRichEdit.UI.SetSectionLineNumberingNoneItem
    Public SetSectionLineNumberingRestartNewPageItem1 As DevExpress.XtraRichEdit.UI.SetSectionLineNumberingRestartNewPageItem
    Public SetSectionLineNumberingRestartNewSectionItem1 As DevExpress.XtraRichEdit.UI.SetSectionLineNumberingRestartNewSectionItem
    Public SetSectionOneColumnItem1 As DevExpress.XtraRichEdit.UI.SetSectionOneColumnItem
    Public SetSectionThreeColumnsItem1 As DevExpress.XtraRichEdit.UI.SetSectionThreeColumnsItem
    Public SetSectionTwoColumnsItem1 As DevExpress.XtraRichEdit.UI.SetSectionTwoColumnsItem
    Public SetSesquialteralParagraphSpacingItem1 As DevExpress.XtraRichEdit.UI.SetSesquialteralParagraphSpacingItem
    Public SetSingleParagraphSpacingItem1 As DevExpress.XtraRichEdit.UI.SetSingleParagraphSpacingItem
    Public SetWideSectionPageMarginsItem1 As DevExpress.XtraRichEdit.UI.SetWideSectionPageMarginsItem
    Public ShowAllFieldCodesItem1 As DevExpress.XtraRichEdit.UI.ShowAllFieldCodesItem
    Public ShowAllFieldResultsItem1 As DevExpress.XtraRichEdit.UI.ShowAllFieldResultsItem
    Public ShowColumnsSetupFormItem1 As DevExpress.XtraRichEdit.UI.ShowColumnsSetupFormItem
    Public ShowDeleteTableCellsFormItem1 As DevExpress.XtraRichEdit.UI.ShowDeleteTableCellsFormItem
    Public ShowFontFormItem1 As DevExpress.XtraRichEdit.UI.ShowFontFormItem
    Public ShowInsertTableCellsFormItem1 As DevExpress.XtraRichEdit.UI.ShowInsertTableCellsFormItem
    Public ShowLineNumberingFormItem1 As DevExpress.XtraRichEdit.UI.ShowLineNumberingFormItem
    Public ShowLineSpacingFormItem1 As DevExpress.XtraRichEdit.UI.ShowLineSpacingFormItem
    Public ShowParagraphFormItem1 As DevExpress.XtraRichEdit.UI.ShowParagraphFormItem
    Public ShowRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.ShowRibbonPageGroup
    Public ShowSplitTableCellsForm1 As DevExpress.XtraRichEdit.UI.ShowSplitTableCellsForm
    Public ShowTablePropertiesFormItem1 As DevExpress.XtraRichEdit.UI.ShowTablePropertiesFormItem
    Public SplitTableItem1 As DevExpress.XtraRichEdit.UI.SplitTableItem
    Public StylesRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.StylesRibbonPageGroup
    Public SwitchToDraftViewItem1 As DevExpress.XtraRichEdit.UI.SwitchToDraftViewItem
    Public SwitchToPrintLayoutViewItem1 As DevExpress.XtraRichEdit.UI.SwitchToPrintLayoutViewItem
    Public SwitchToSimpleViewItem1 As DevExpress.XtraRichEdit.UI.SwitchToSimpleViewItem
    Public SymbolsRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.SymbolsRibbonPageGroup
    Public TableAlignmentRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TableAlignmentRibbonPageGroup
    Public TableCellSizeRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TableCellSizeRibbonPageGroup
    Public TableDesignRibbonPage1 As DevExpress.XtraRichEdit.UI.TableDesignRibbonPage
    Public TableDrawBordersRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TableDrawBordersRibbonPageGroup
    Public TableLayoutRibbonPage1 As DevExpress.XtraRichEdit.UI.TableLayoutRibbonPage
    Public TableMergeRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TableMergeRibbonPageGroup
    Public TableRowsAndColumnsRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TableRowsAndColumnsRibbonPageGroup
    Public TablesRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TablesRibbonPageGroup
    Public TableStylesRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TableStylesRibbonPageGroup
    Public TableTableRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.TableTableRibbonPageGroup
    Public TableToolsRibbonPageCategory1 As DevExpress.XtraRichEdit.UI.TableToolsRibbonPageCategory
    Public TmrDateTime As System.Windows.Forms.Timer
    Public ToggleBulletedListItem1 As DevExpress.XtraRichEdit.UI.ToggleBulletedListItem
    Public ToggleDifferentFirstPageItem1 As DevExpress.XtraRichEdit.UI.ToggleDifferentFirstPageItem
    Public ToggleDifferentOddAndEvenPagesItem1 As DevExpress.XtraRichEdit.UI.ToggleDifferentOddAndEvenPagesItem
    Public ToggleFontBoldItem1 As DevExpress.XtraRichEdit.UI.ToggleFontBoldItem
    Public ToggleFontDoubleStrikeoutItem1 As DevExpress.XtraRichEdit.UI.ToggleFontDoubleStrikeoutItem
    Public ToggleFontDoubleUnderlineItem1 As DevExpress.XtraRichEdit.UI.ToggleFontDoubleUnderlineItem
    Public ToggleFontItalicItem1 As DevExpress.XtraRichEdit.UI.ToggleFontItalicItem
    Public ToggleFontStrikeoutItem1 As DevExpress.XtraRichEdit.UI.ToggleFontStrikeoutItem
    Public ToggleFontSubscriptItem1 As DevExpress.XtraRichEdit.UI.ToggleFontSubscriptItem
    Public ToggleFontSuperscriptItem1 As DevExpress.XtraRichEdit.UI.ToggleFontSuperscriptItem
    Public ToggleFontUnderlineItem1 As DevExpress.XtraRichEdit.UI.ToggleFontUnderlineItem
    Public ToggleLinkToPreviousItem1 As DevExpress.XtraRichEdit.UI.ToggleLinkToPreviousItem
    Public ToggleMultiLevelListItem1 As DevExpress.XtraRichEdit.UI.ToggleMultiLevelListItem
    Public ToggleNumberingListItem1 As DevExpress.XtraRichEdit.UI.ToggleNumberingListItem
    Public ToggleParagraphAlignmentCenterItem1 As DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentCenterItem
    Public ToggleParagraphAlignmentJustifyItem1 As DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentJustifyItem
    Public ToggleParagraphAlignmentLeftItem1 As DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentLeftItem
    Public ToggleParagraphAlignmentRightItem1 As DevExpress.XtraRichEdit.UI.ToggleParagraphAlignmentRightItem
    Public ToggleParagraphSuppressLineNumbersItem1 As DevExpress.XtraRichEdit.UI.ToggleParagraphSuppressLineNumbersItem
    Public ToggleShowHorizontalRulerItem1 As DevExpress.XtraRichEdit.UI.ToggleShowHorizontalRulerItem
    Public ToggleShowTableGridLinesItem1 As DevExpress.XtraRichEdit.UI.ToggleShowTableGridLinesItem
    Public ToggleShowVerticalRulerItem1 As DevExpress.XtraRichEdit.UI.ToggleShowVerticalRulerItem
    Public ToggleShowWhitespaceItem1 As DevExpress.XtraRichEdit.UI.ToggleShowWhitespaceItem
    Public ToggleTableAutoFitContentsItem1 As DevExpress.XtraRichEdit.UI.ToggleTableAutoFitContentsItem
    Public ToggleTableAutoFitItem1 As DevExpress.XtraRichEdit.UI.ToggleTableAutoFitItem
    Public ToggleTableAutoFitWindowItem1 As DevExpress.XtraRichEdit.UI.ToggleTableAutoFitWindowItem
    Public ToggleTableCellsAllBordersItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsAllBordersItem
    Public ToggleTableCellsBottomBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsBottomBorderItem
    Public ToggleTableCellsBottomCenterAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsBottomCenterAlignmentItem
    Public ToggleTableCellsBottomLeftAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsBottomLeftAlignmentItem
    Public ToggleTableCellsBottomRightAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsBottomRightAlignmentItem
    Public ToggleTableCellsInsideBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsInsideBorderItem
    Public ToggleTableCellsInsideHorizontalBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsInsideHorizontalBorderItem
    Public ToggleTableCellsInsideVerticalBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsInsideVerticalBorderItem
    Public ToggleTableCellsLeftBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsLeftBorderItem
    Public ToggleTableCellsMiddleCenterAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsMiddleCenterAlignmentItem
    Public ToggleTableCellsMiddleLeftAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsMiddleLeftAlignmentItem
    Public ToggleTableCellsMiddleRightAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsMiddleRightAlignmentItem
    Public ToggleTableCellsOutsideBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsOutsideBorderItem
    Public ToggleTableCellsRightBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsRightBorderItem
    Public ToggleTableCellsTopBorderItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsTopBorderItem
    Public ToggleTableCellsTopCenterAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsTopCenterAlignmentItem
    Public ToggleTableCellsTopLeftAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsTopLeftAlignmentItem
    Public ToggleTableCellsTopRightAlignmentItem1 As DevExpress.XtraRichEdit.UI.ToggleTableCellsTopRightAlignmentItem
    Public ToggleTableFixedColumnWidthItem1 As DevExpress.XtraRichEdit.UI.ToggleTableFixedColumnWidthItem
    Public ToggleTextCaseItem1 As DevExpress.XtraRichEdit.UI.ToggleTextCaseItem
    Public ToggleViewMergedDataItem1 As DevExpress.XtraRichEdit.UI.ToggleViewMergedDataItem
    Public ToolTipCont As DevExpress.Utils.ToolTipController
    Public UndoItem1 As DevExpress.XtraRichEdit.UI.UndoItem
    Public UnprotectDocumentItem1 As DevExpress.XtraRichEdit.UI.UnprotectDocumentItem
    Public ViewRibbonPage1 As DevExpress.XtraRichEdit.UI.ViewRibbonPage
    Public ZoomInItem1 As DevExpress.XtraRichEdit.UI.ZoomInItem
    Public ZoomOutItem1 As DevExpress.XtraRichEdit.UI.ZoomOutItem
    Public ZoomRibbonPageGroup1 As DevExpress.XtraRichEdit.UI.ZoomRibbonPageGroup
    Private ribbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Private ribbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private ribbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private ribbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private barButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Private barEditItem1 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private barEditItem2 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemSpinEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private barSound As DevExpress.XtraBars.BarEditItem
    Private repositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private barEditItem4 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Private barButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Private repositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private barButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Private ribbonGalleryBarItem1 As DevExpress.XtraBars.RibbonGalleryBarItem
    Private ribbonGalleryBarItem2 As DevExpress.XtraBars.RibbonGalleryBarItem
    Private ribbonGalleryBarItem3 As DevExpress.XtraBars.RibbonGalleryBarItem
    Private barStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem4 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem5 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem6 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem7 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem8 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem9 As DevExpress.XtraBars.BarStaticItem
    Private barButtonGroup1 As DevExpress.XtraBars.BarButtonGroup
    Private barStaticItem10 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem11 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem12 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem13 As DevExpress.XtraBars.BarStaticItem
    Private barStaticItem14 As DevExpress.XtraBars.BarStaticItem
    Private components As System.ComponentModel.IContainer
    Public timer1 As System.Windows.Forms.Timer
    Private barButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Private barCheckItem1 As DevExpress.XtraBars.BarCheckItem
    Private timer2 As System.Windows.Forms.Timer
    Private repositoryItemTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Private repositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private barButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Private popupMenu1 As DevExpress.XtraBars.PopupMenu
    Private barButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Private barButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Public barCheckItem2 As DevExpress.XtraBars.BarCheckItem
    Public barCheckItem3 As DevExpress.XtraBars.BarCheckItem
    Public barCheckItem4 As DevExpress.XtraBars.BarCheckItem
    Private popupMenu2 As DevExpress.XtraBars.PopupMenu
    Private barEditItem3 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemRadioGroup1 As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup
    Private timer3 As System.Windows.Forms.Timer
    Private barCheckItem5 As DevExpress.XtraBars.BarCheckItem
    Private barEditItem5 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private ribbonPageGroup8 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private barEditItem6 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemCheckEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private timer4 As System.Windows.Forms.Timer
    Private repositoryItemCheckEdit6 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private ribbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Private barStaticItem15 As DevExpress.XtraBars.BarStaticItem
    Private ribbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private repositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private ribbonPageGroup10 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Private repositoryItemImageComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Private barEditItem7 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private notifyIcon1 As System.Windows.Forms.NotifyIcon
    Private splitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Public RTB As DevExpress.XtraRichEdit.RichEditControl
    Private treeView1 As System.Windows.Forms.TreeView
    Private barEditItem8 As DevExpress.XtraBars.BarEditItem
    Private repositoryItemCheckEdit7 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private barButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Private imageList1 As System.Windows.Forms.ImageList
    Private contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Private 新建书籍ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private 新建分卷ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private 新建章节ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private 重命名ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private 删除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private 删除分卷ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private 删除章节ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private 刷新ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private barButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Private xtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Private xtraTabPage1 As DevExpress.XtraTab.XtraTabPage
End Class
