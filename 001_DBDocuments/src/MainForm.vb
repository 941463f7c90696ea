Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Localization
Imports DevExpress.XtraRichEdit.API.Native
Imports VistaDB.DDA
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraRichEdit.Services
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraEditors.Controls
Imports DBDocuments.MyControl
Imports VistaDB.Diagnostic
Imports Microsoft.VisualBasic.FileIO
Imports LogicNP.CryptoLicensing
Imports System.Text
Imports System.Media
Imports System.Resources
Imports CoreAudioApi
Imports System.Xml
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Drawing
Imports DevExpress.XtraEditors.Base
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.Data.Filtering
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Design
Imports DevExpress.Utils.Text
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports DevExpress.Utils.Frames
Imports Microsoft.Win32
Imports SHDocVw
Imports System.Threading.Thread
Imports System.Security.Permissions

Partial Public Class MainForm

    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Private device As CoreAudioApi.MMDevice

    Public SaveFilePath As String
    Public Changed As Boolean
    Public FirstEnter As Integer
    Public TimerCount As Integer
    Public Reged As Boolean
    Public frmlogo As FrmLogo
    Public publicNode As System.Windows.Forms.TreeNode

    Private Shared constant As Char()


    Public Sub New()
        InitializeComponent()
        ' With this off, plain-text export does not end with a line break after the last
        ' paragraph.
        RTB.Options.Export.Txt.ExportFinalParagraphMark = False  '去掉\n20110419
        InitIme() '加载输入法 20110420
    End Sub


    Private Sub AddDocument()

    End Sub


#Region "关闭软件"
#Region "挂钩修改"
    ''' <summary>
    ''' The flags decide whether pszSound is read as a file name, an alias or a resource. With
    ''' SND_ASYNC the call returns before the sound finishes.
    ''' </summary>
    <DllImport("WinMM.dll", EntryPoint:="PlaySound")> _
    Public Shared Function PlaySound(ByVal pszSound As String, ByVal hmod As IntPtr, ByVal fdwSound As PlaySoundFlags) As Boolean

    End Function

    ''' <summary>
    ''' The other values are single bits meant to be combined with Or, for example SND_ASYNC Or
    ''' SND_FILENAME is 131073.
    ''' </summary>
    Public Enum PlaySoundFlags As Integer
        ''' <summary>
        ''' Zero sets no bit, so SND_SYNC is simply the absence of SND_ASYNC and cannot be detected
        ''' with And.
        ''' </summary>
        SND_SYNC = 0
        SND_ASYNC = 1
        SND_NODEFAULT = 2
        SND_MEMORY = 4
        SND_LOOP = 8
        SND_NOSTOP = 16
        SND_NOWAIT = 8192
        SND_ALIAS = 65536
        ''' <summary>
        ''' 1114112 is 0x110000, the SND_ALIAS bit 65536 plus 0x100000, so an And test for SND_ALIAS
        ''' also matches this value.
        ''' </summary>
        SND_ALIAS_ID = 1114112
        SND_FILENAME = 131072
        ''' <summary>
        ''' 262148 is 0x40004, the resource bit 0x40000 plus the SND_MEMORY bit 4, so testing for
        ''' SND_MEMORY with And also matches this value.
        ''' </summary>
        SND_RESOURCE = 262148
    End Enum

    ''' <summary>
    ''' 128 is 0x80 and 64 is 0x40. Pass one of them in uFlags to hide or show the window while it
    ''' is being positioned.
    ''' </summary>
    Public Const SWP_HIDEWINDOW As Integer = 128
    Public Const SWP_SHOWWINDOW As Integer = 64
    ''' <summary>
    ''' Low-level keyboard hook id. This hook type needs a thread id of 0 and a module handle, and
    ''' its callback runs on the installing thread, which must keep pumping messages.
    ''' </summary>
    Public Const WH_KEYBOARD_LL As Integer = 13

    ''' <summary>
    ''' Zero means no hook is installed. Being Shared, there is one handle per process, not per
    ''' form, so installing twice without unhooking loses the first handle.
    ''' </summary>
    Private Shared hHook As Integer = 0
    ''' <summary>
    ''' Must stay a field for as long as the hook is installed: native code holds only a function
    ''' pointer to this delegate, so if nothing managed references it the garbage collector can
    ''' reclaim it and the next keystroke calls into freed memory.
    ''' </summary>
    Private KeyBoardHookProcedure As HookProc

    <DllImport("user32.dll", EntryPoint:="SetWindowPos")> _
    Public Shared Function SetWindowPos(ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Int16, ByVal y As Int16, ByVal cx As Int16, ByVal cy As Int16, ByVal uFlags As UInt32) As Boolean

    End Function
    ''隐藏任务栏
    <DllImport("user32.dll", EntryPoint:="GetWindowText")> _
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal text As System.Text.StringBuilder, ByVal maxCount As Integer) As Integer

    End Function
    ''' <summary>
    ''' The callback runs synchronously, once for each top-level window owned by the thread, before
    ''' this call returns.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="EnumThreadWindows", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function EnumThreadWindows(ByVal threadId As Integer, ByVal callback As EnumThreadProc, ByVal lParam As IntPtr) As Boolean

    End Function
    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report why a zero handle came back. A zero
    ''' handle means no window matched.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindow", SetLastError:=True)> _
    Private Shared Function FindWindow(ByVal className As String, ByVal windowName As String) As IntPtr

    End Function
    ''' <summary>
    ''' Searches the children of parentHandle after childAfter. A zero childAfter starts from the
    ''' first child.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindowEx", SetLastError:=True)> _
    Private Shared Function FindWindowEx(ByVal parentHandle As IntPtr, ByVal childAfter As IntPtr, ByVal className As String, ByVal windowTitle As String) As IntPtr

    End Function
    <DllImport("user32.dll", EntryPoint:="ShowWindow")> _
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Int32) As Int32

    End Function
    ''' <summary>
    ''' Returns the id of the thread that created the window, which is what EnumThreadWindows
    ''' expects. The process id comes back through processId.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowThreadProcessId")> _
    Private Shared Function GetWindowThreadProcessId(ByVal hWnd As IntPtr, <Out()> ByRef processId As Integer) As UInt32

    End Function


    ''' <summary>
    ''' Returns 0 on failure. The result is the handle that CallNextHookEx and UnhookWindowsHookEx
    ''' need.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowsHookEx")> _
    Public Shared Function SetWindowsHookEx(ByVal idHook As Integer, ByVal lpfn As HookProc, ByVal hInstance As IntPtr, ByVal threadId As Integer) As Integer

    End Function
    ''' <summary>
    ''' Pass the handle from SetWindowsHookEx. Until this returns True, the delegate in
    ''' KeyBoardHookProcedure must stay referenced.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="UnhookWindowsHookEx", CharSet:=System.Runtime.InteropServices.CharSet.Auto, CallingConvention:=System.Runtime.InteropServices.CallingConvention.StdCall)> _
    Public Shared Function UnhookWindowsHookEx(ByVal idHook As Integer) As Boolean

    End Function
    ''' <summary>
    ''' Passes the event on to the next hook in the chain. nCode, wParam and lParam should go
    ''' through unchanged.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="CallNextHookEx")> _
    Public Shared Function CallNextHookEx(ByVal idHook As Integer, ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' This is the native thread id, which is not the same as the managed thread id, and it is the
    ''' value thread-scoped hooks expect.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetCurrentThreadId")> _
    Public Shared Function GetCurrentThreadId() As Integer

    End Function

    ''' <summary>
    ''' Passing Nothing returns the handle of the running executable.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="GetModuleHandle")> _
    Public Shared Function GetModuleHandle(ByVal moduleName As String) As IntPtr

    End Function

    ''' <summary>
    ''' For a low-level keyboard hook, a nonzero return swallows the keystroke and zero lets it
    ''' continue to the target window.
    ''' </summary>
    Public Shared Function KeyBoardHookProc(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As Integer
        Return 0
    End Function

#End Region
    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order, so they line up with the native
    ''' low-level keyboard record: virtual key, scan code, flags, time, then extra info. Reordering,
    ''' adding or resizing a field shifts every later value.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class KeyBoardHookStruct

        Public vkCode As Integer
        Public scanCode As Integer
        Public flags As Integer
        Public time As Integer
        Public DreamweaverExtraInfo As Integer
    End Class


    Private Shared Sub SetVisibility(ByVal visible As Boolean)

    End Sub


    ''隐藏任务栏
    Private Const SW_HIDE As Integer = 0
    ''' <summary>
    ''' ShowWindow command values, where 0 hides the window and 5 shows it in its current size and
    ''' position.
    ''' </summary>
    Private Const SW_SHOW As Integer = 5
    ''' <summary>
    ''' Matched against the window text returned by GetWindowText, so it must equal the caption
    ''' exactly.
    ''' </summary>
    Private Const VistaStartMenuCaption As String = "Start"
    Private Shared vistaStartMenuWnd As IntPtr
    Private Shared Function GetVistaStartMenuWnd(ByVal taskBarWnd As IntPtr) As IntPtr
        Return IntPtr.Zero
    End Function
    ''' <summary>
    ''' Returning True asks EnumThreadWindows to keep going, so every window of the thread is
    ''' visited. Returning False stops the enumeration at the current window.
    ''' </summary>
    Private Shared Function MyEnumThreadWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        Return True
    End Function
#End Region

    Public Sub ActionPackDatabase(ByVal databaseName As String)

    End Sub

    Private Sub AsyncPackDatabase(ByVal state As Object)

    End Sub

    Private Sub BtnAbout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnClearDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnHelpContents_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnHelpIndex_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnHelpSearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnLicense_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnLog_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnOptimize_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnReadme_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnRecords_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Public Sub BtnRTF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnSavetoDB_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnWeb_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnWords_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub CbDocView_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CbRibbonStyle_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ChkSplit_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub CommonRibbonPageGroup1_CaptionButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs)

    End Sub

    Private Sub DisableButtons()

    End Sub

    Private Sub GetDocStyle()

    End Sub

    Private Sub GetProgSize()

    End Sub

    Private Sub GetRibbonStyle()

    End Sub

    Public Sub ImportDocument(ByVal fileName As String, ByVal format As DevExpress.XtraRichEdit.DocumentFormat)

    End Sub

    Private Sub LoadDict()

    End Sub

    Public Sub LogDetails()

    End Sub

    <STAThread()> _
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

    End Sub

    Private Sub MainForm_HelpRequested(ByVal sender As Object, ByVal e As System.Windows.Forms.HelpEventArgs)

    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Pack_ReportStatus(ByVal status As VistaDB.DDA.IVistaDBOperationCallbackStatus)

    End Sub

    Private Sub rgbiSkins_GalleryItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.GalleryItemClickEventArgs)

    End Sub

    Private Sub RibbonControl_ApplicationButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RibbonGroupPrint_CaptionButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs)

    End Sub

    Private Sub RibbonGroupSettings_CaptionButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs)

    End Sub

    Private Sub RibbonLinkChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.HighlightedLinkChangedEventArgs)

    End Sub

    Private Sub RTB_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RTB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SaveDocument()

    End Sub

    Private Sub SetDocStyle()

    End Sub

    Private Sub SetProgSize()

    End Sub

    Private Sub SetRibbonStyle()

    End Sub

    Private Sub SplitCont_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SplitCont_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SplitCont_SplitGroupPanelCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.SplitGroupPanelCollapsedEventArgs)

    End Sub

    Private Sub ThreadSafePackComplete()

    End Sub

    Private Sub TmrDateTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub FindItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub ChangeSectionPaperKindItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub RTB_BeforeExport(ByVal sender As Object, ByVal e As DevExpress.XtraRichEdit.BeforeExportEventArgs)

    End Sub

    Private Sub RTB_EmptyDocumentCreated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RTB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub barButtonItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnLicense_ItemClick_1(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnReadme_ItemClick_1(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Public Sub KeyBoard_NO()

    End Sub

    Public Sub KeyBoard_OK()

    End Sub

    Private Sub barButtonItem2_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barEditItem1_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barEditItem2_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barButtonItem4_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barCheckItem1_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub void_setIni()

    End Sub

    Private Sub void_readIni()

    End Sub

    Private Sub barSound_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub rgbISkins_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub rgbISkins_GalleryFilterMenuItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.GalleryFilterMenuClickEventArgs)

    End Sub

    Private Sub timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barEditItem4_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barEditItem4_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barEditItem1_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barEditItem2_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub ChangeFontBackColorItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub ChangeFontBackColorItem1_DownChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub ChangeFontBackColorItem1_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barButtonItem5_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barButtonItem3_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barButtonItem6_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barButtonItem7_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barCheckItem2_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barCheckItem3_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barCheckItem4_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RTB_TextChanged_1(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RTB_ContentChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub RTB_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub barEditItem5_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub timer4_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub InitIme()

    End Sub

    Private Sub repositoryItemComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub repositoryItemComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barCheckItem5_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub Loadxml()

    End Sub

    Public Function GetChildNodes(ByVal element As System.Xml.XmlElement, ByVal node As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode
        Return Nothing
    End Function

    Private Sub treeView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub treeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

    End Sub

    Private Sub 重命名ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub treeView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)

    End Sub

    Private Sub EditTreeLabel(ByVal key As String, ByVal label As String)

    End Sub

    Public Sub AddTreeLabel(ByVal key As String, ByVal label As String, ByVal level As Integer, ByVal parentKey As String)

    End Sub

    Private Sub DelTreeLabel(ByVal key As String, ByVal label As String)

    End Sub

    Private Sub treeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

    End Sub

    Public Sub 刷新ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 删除章节ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 删除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 删除分卷ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 新建书籍ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 新建分卷ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 新建章节ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Public Shared Function GenerateRandom(ByVal length As Integer) As String
        Return ""
    End Function

    Private Sub barSound_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barButtonItem8_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub treeView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub treeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

    End Sub

    Private Sub OpenTreeLabel(ByVal key As String, ByVal label As String)

    End Sub

    Private Sub RTB_BeforeImport(ByVal sender As Object, ByVal e As DevExpress.XtraRichEdit.BeforeImportEventArgs)

    End Sub

End Class
