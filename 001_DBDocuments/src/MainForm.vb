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

    ''' <summary>
    ''' Default playback endpoint, assigned in MainForm_Load. barEditItem4_EditValueChanged checks
    ''' it for Nothing, so a volume change that arrives before Load has set it is ignored.
    ''' </summary>
    Private device As CoreAudioApi.MMDevice

    ''' <summary>
    ''' Written only by BtnRTF_ItemClick, and only after the save dialog is confirmed. It holds the
    ''' last path the editor was exported to as RTF.
    ''' </summary>
    Public SaveFilePath As String
    ''' <summary>
    ''' Unsaved-edit flag for the open chapter. RTB_ContentChanged sets it. SaveDocument,
    ''' OpenTreeLabel and DelTreeLabel clear it. MainForm_FormClosing and OpenTreeLabel read it to
    ''' decide whether to write RTB back before moving on.
    ''' </summary>
    Public Changed As Boolean
    Public FirstEnter As Integer
    Public TimerCount As Integer
    ''' <summary>
    ''' Overwritten by each license check in BtnLicense_ItemClick_1 with whether a license object
    ''' came back.
    ''' </summary>
    Public Reged As Boolean
    ''' <summary>
    ''' Splash form shown at the start of MainForm_Load and closed and released in MainForm_Shown.
    ''' </summary>
    Public frmlogo As FrmLogo
    ''' <summary>
    ''' Tree node of the chapter currently loaded in the editor. Its Name is the DocKey and its Text
    ''' the DocTitle. Nothing means no chapter is open, which makes SaveDocument return at once.
    ''' </summary>
    Public publicNode As System.Windows.Forms.TreeNode

    Private Shared constant As Char()


    ''' <summary>
    ''' InitializeComponent must run first because the next lines touch RTB and input settings that
    ''' it creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' With this off, plain-text export does not end with a line break after the last
        ' paragraph.
        RTB.Options.Export.Txt.ExportFinalParagraphMark = False  '去掉\n20110419
        InitIme() '加载输入法 20110420
    End Sub


    ''' <summary>
    ''' Inserts the row for the open chapter. DocNum is the node's position among its siblings plus
    ''' one, so the third chapter of a volume gets 3. SaveDocument calls it only when its UPDATE
    ''' matched no row, so a chapter's row is created on its first save rather than when its tree
    ''' node is made.
    ''' </summary>
    Private Sub AddDocument()
        ' Only values travel as parameters. The table name from DocTable is joined into the SQL
        ' text because a parameter cannot name a table.
        Using cmd As New VistaDB.Provider.VistaDBCommand("INSERT INTO " & DocTable & " (DocKey, DocNum, DocTitle, DocType, DocText, DocDate) VALUES (@key, @num, @title, @type, @text, @date)", Conn)
            cmd.Parameters.AddWithValue("@key", publicNode.Name)
            cmd.Parameters.AddWithValue("@num", publicNode.Index + 1)
            cmd.Parameters.AddWithValue("@title", publicNode.Text)
            cmd.Parameters.AddWithValue("@type", "章节")
            cmd.Parameters.AddWithValue("@text", RTB.Rtf)
            cmd.Parameters.AddWithValue("@date", Now)
            cmd.ExecuteNonQuery()
        End Using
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
        ''' <summary>
        ''' RTB_KeyPress combines this with SND_ASYNC and SND_NODEFAULT, so the string it passes is
        ''' read as a file path.
        ''' </summary>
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
    ''' <summary>
    ''' Matches the native hook callback. wParam carries the keyboard message id and lParam points
    ''' at a record laid out like KeyBoardHookStruct.
    ''' </summary>
    Public Delegate Function HookProc(ByVal nCode As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As Integer
    ''' <summary>
    ''' Used only by GetVistaStartMenuWnd. The enumeration finishes before EnumThreadWindows
    ''' returns, so the delegate made by AddressOf there does not need the field that the keyboard
    ''' hook needs.
    ''' </summary>
    Private Delegate Function EnumThreadProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean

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
    ''' <summary>
    ''' The return value reports the window's previous visibility. SetVisibility ignores it.
    ''' </summary>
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
        ' A negative nCode must be handed straight to CallNextHookEx without reading lParam, which
        ' is why the key checks sit inside this test.
        If nCode >= 0 Then
            ' Copies the native record into a new managed object. lParam is only valid during this
            ' call, so nothing keeps the pointer.
            Dim kbh As KeyBoardHookStruct = CType(Marshal.PtrToStructure(lParam, GetType(KeyBoardHookStruct)), KeyBoardHookStruct)
            ' vkCode is a Windows virtual-key code, and the Keys enumeration uses the same
            ' numbers, so the cast needs no table.
            Dim key As Keys = CType(kbh.vkCode, Keys)
            ' 0x20 is the flag of a key pressed with Alt held.
            If key = Keys.LWin OrElse key = Keys.RWin Then Return 1
            ' Only a Tab pressed while Alt is down is swallowed. Tab alone, or with Shift or Ctrl,
            ' passes on.
            If key = Keys.Tab AndAlso (kbh.flags And &H20) <> 0 Then Return 1
            ' Control.ModifierKeys reads the live keyboard state, so Ctrl held at the moment
            ' Escape arrives is seen even though the hook runs before any window gets the key.
            If key = Keys.Escape AndAlso (Control.ModifierKeys And Keys.Control) = Keys.Control Then Return 1
        End If
        ' Each key not swallowed above goes on down the chain. The low-level hook is installed
        ' with thread id 0, so while it is in place these three combinations are blocked for every
        ' application on the desktop, not just this form.
        Return CallNextHookEx(hHook, nCode, wParam, lParam)
    End Function

#End Region
    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order, so they line up with the native
    ''' low-level keyboard record: virtual key, scan code, flags, time, then extra info. Reordering,
    ''' adding or resizing a field shifts every later value.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class KeyBoardHookStruct

        ''' <summary>
        ''' Virtual-key code, the only field the hook turns into a Keys value.
        ''' </summary>
        Public vkCode As Integer
        Public scanCode As Integer
        ''' <summary>
        ''' Bit field from the system. KeyBoardHookProc tests bit 0x20 here.
        ''' </summary>
        Public flags As Integer
        Public time As Integer
        Public dwExtraInfo As Integer
    End Class


    ''' <summary>
    ''' Hides or shows both the taskbar and the Start button. The taskbar is found by its class
    ''' name. The Start button is looked for first as a child "Button" with the caption, and failing
    ''' that among the taskbar thread's top-level windows. barCheckItem1_CheckedChanged passes Not
    ''' full, so entering full screen hides both.
    ''' </summary>
    Private Shared Sub SetVisibility(ByVal visible As Boolean)
        Dim taskBarWnd As IntPtr = FindWindow("Shell_TrayWnd", Nothing)
        Dim startWnd As IntPtr = FindWindowEx(taskBarWnd, IntPtr.Zero, "Button", VistaStartMenuCaption)
        ' When the button is not a child of the taskbar, GetVistaStartMenuWnd searches the
        ' top-level windows of the thread that owns the taskbar instead.
        If startWnd = IntPtr.Zero Then startWnd = GetVistaStartMenuWnd(taskBarWnd)
        ' Visibility picks between SW_SHOW (5) and SW_HIDE (0) for each handle.
        ShowWindow(taskBarWnd, If(visible, SW_SHOW, SW_HIDE))
        ShowWindow(startWnd, If(visible, SW_SHOW, SW_HIDE))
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
    ''' <summary>
    ''' Shared result slot. MyEnumThreadWindowsProc writes it and GetVistaStartMenuWnd returns it,
    ''' because the callback has no other way to hand back a handle.
    ''' </summary>
    Private Shared vistaStartMenuWnd As IntPtr
    Private Shared Function GetVistaStartMenuWnd(ByVal taskBarWnd As IntPtr) As IntPtr
        Dim processId As Integer
        ' The return value is the thread id EnumThreadWindows needs. processId is filled but not
        ' used afterwards.
        Dim threadId As UInt32 = GetWindowThreadProcessId(taskBarWnd, processId)
        ' Reset before each enumeration so a handle found by an earlier call is not returned when
        ' nothing matches this time, in which case the result is IntPtr.Zero.
        vistaStartMenuWnd = IntPtr.Zero
        EnumThreadWindows(CInt(threadId), AddressOf MyEnumThreadWindowsProc, IntPtr.Zero)
        Return vistaStartMenuWnd
    End Function
    ''' <summary>
    ''' Returning True asks EnumThreadWindows to keep going, so every window of the thread is
    ''' visited. Returning False stops the enumeration at the current window.
    ''' </summary>
    Private Shared Function MyEnumThreadWindowsProc(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        ' 256-character buffer. Its capacity is passed as maxCount, so longer titles come back
        ' truncated and cannot equal the caption.
        Dim buffer As New System.Text.StringBuilder(256)
        ' Ordinal, case-sensitive comparison. Windows with empty text fail the length test and are
        ' skipped.
        If GetWindowText(hWnd, buffer, buffer.Capacity) > 0 AndAlso buffer.ToString() = VistaStartMenuCaption Then
            vistaStartMenuWnd = hWnd
            Return False
        End If
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Must be called on the UI thread because it touches controls. It locks the PackLockedItems
    ''' commands, zeroes the bar and queues the pack on the thread pool so the window keeps
    ''' painting. ThreadSafePackComplete unlocks the commands when the work ends.
    ''' </summary>
    Public Sub ActionPackDatabase(ByVal databaseName As String)
        DisableButtons()
        ProgressBar.EditValue = 0
        System.Threading.ThreadPool.QueueUserWorkItem(AddressOf AsyncPackDatabase, databaseName)
    End Sub

    ''' <summary>
    ''' Runs on a pool thread, so any control access has to go through BeginInvoke as below.
    ''' </summary>
    Private Sub AsyncPackDatabase(ByVal state As Object)
        Try
            DDA.PackDatabase(CStr(state), AddressOf Pack_ReportStatus)
        Catch ex As Exception
            ' The error box is queued on the UI thread with BeginInvoke, which does not wait, so
            ' the worker goes straight on to Finally.
            Me.BeginInvoke(New MethodInvoker(Sub() XtraMessageBox.Show(ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)))
        Finally
            ' In Finally so the commands come back on after success and after an exception alike.
            ' It is posted after any error box, so the UI thread receives the two in that order.
            Me.BeginInvoke(New MethodInvoker(AddressOf ThreadSafePackComplete))
        End Try
    End Sub

    ''' <summary>
    ''' Using disposes the dialog once ShowDialog returns, since a modal form is not disposed on
    ''' close.
    ''' </summary>
    Private Sub BtnAbout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Using frm As New FrmAbout()
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Asks before discarding the editor's content. publicNode is left as it was, so a save
    ''' afterwards writes the emptied document into the open chapter's row.
    ''' </summary>
    Private Sub BtnClearDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If XtraMessageBox.Show("清空编辑器中的全部内容?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            RTB.CreateNewDocument()
        End If
    End Sub

    Private Sub BtnEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The mailto: scheme hands the address from settings to whatever program the shell has
        ' registered for mail.
        StartProcess("mailto:" & My.Settings.Email)
    End Sub

    ''' <summary>
    ''' The contents, index and search buttons, F1 and HelpRequested all open the same HelpNamespace
    ''' file set in MainForm_Load.
    ''' </summary>
    Private Sub BtnHelpContents_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        StartProcess(HelpProvider1.HelpNamespace)
    End Sub

    Private Sub BtnHelpIndex_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        StartProcess(HelpProvider1.HelpNamespace)
    End Sub

    Private Sub BtnHelpSearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        StartProcess(HelpProvider1.HelpNamespace)
    End Sub

    Private Sub BtnImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The extension is lowercased, so ".RTF" also loads as RTF. Any other extension, for
        ' example ".txt", is read as plain text.
        If OpenDoc.ShowDialog(Me) = DialogResult.OK Then
            ImportDocument(OpenDoc.FileName, If(IO.Path.GetExtension(OpenDoc.FileName).ToLower() = ".rtf", DevExpress.XtraRichEdit.DocumentFormat.Rtf, DevExpress.XtraRichEdit.DocumentFormat.PlainText))
        End If
    End Sub

    Private Sub BtnLicense_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        BtnLicense_ItemClick_1(sender, e)
    End Sub

    ''' <summary>
    ''' Modeless, so it is not wrapped in Using. The form stays open after Show returns.
    ''' </summary>
    Private Sub BtnLog_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim frm As New FrmLog()
        frm.Show(Me)
    End Sub

    Private Sub BtnOptimize_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Packs the database file whose path is dbPath.
        ActionPackDatabase(dbPath)
    End Sub

    Private Sub BtnReadme_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        BtnReadme_ItemClick_1(sender, e)
    End Sub

    Private Sub BtnRecords_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Counts every row in the document table. The caption doubles as the status-bar value and
        ' as the text of the message form below.
        Using cmd As New VistaDB.Provider.VistaDBCommand("SELECT COUNT(*) FROM " & DocTable, Conn)
            SelDocNumber.Caption = "文档: " & CInt(cmd.ExecuteScalar())
        End Using
        Dim frm As New FrmMsg(SelDocNumber.Caption)
        frm.Show(Me)
    End Sub

    ''' <summary>
    ''' Proposes the open chapter's title as the file name. Cancelling returns before SaveFilePath
    ''' changes.
    ''' </summary>
    Public Sub BtnRTF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Using dlg As New SaveFileDialog()
            dlg.Filter = "RTF (*.rtf)|*.rtf"
            dlg.DefaultExt = "rtf"
            dlg.FileName = SelTitle.Caption
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            SaveFilePath = dlg.FileName
        End Using
        ' The write happens after the dialog is disposed, using the path kept in SaveFilePath.
        RTB.SaveDocument(SaveFilePath, DevExpress.XtraRichEdit.DocumentFormat.Rtf)
    End Sub

    ''' <summary>
    ''' The Save and Save-to-database buttons both write to the database through SaveDocument.
    ''' </summary>
    Private Sub BtnSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        SaveDocument()
    End Sub

    Private Sub BtnSavetoDB_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        SaveDocument()
    End Sub

    Private Sub BtnWeb_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        StartProcess(My.Settings.WebSite)
    End Sub

    Private Sub BtnWords_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Called first so the count shown in strWrd comes from this call and not from an earlier
        ' one.
        GetStats()
        Dim frm As New FrmMsg("字数: " & strWrd)
        frm.Show(Me)
    End Sub

    Private Sub CbDocView_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The combo's value must be the exact, case-sensitive name of a RichEditViewType member.
        ' Enum.Parse throws for any other text, including an empty string restored from settings.
        RTB.ActiveViewType = CType([Enum].Parse(GetType(DevExpress.XtraRichEdit.RichEditViewType), CStr(CbDocView.EditValue)), DevExpress.XtraRichEdit.RichEditViewType)
    End Sub

    Private Sub CbRibbonStyle_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same rule as the view combo: the text must name a RibbonControlStyle member exactly, or
        ' Parse throws.
        RibbonControl.RibbonStyle = CType([Enum].Parse(GetType(DevExpress.XtraBars.Ribbon.RibbonControlStyle), CStr(CbRibbonStyle.EditValue)), DevExpress.XtraBars.Ribbon.RibbonControlStyle)
    End Sub

    Private Sub ChkSplit_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub CommonRibbonPageGroup1_CaptionButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs)

    End Sub

    ''' <summary>
    ''' Uses the same array as ThreadSafePackComplete, so whatever the pack disables is exactly what
    ''' is re-enabled.
    ''' </summary>
    Private Sub DisableButtons()
        For Each item As BarItem In PackLockedItems()
            item.Enabled = False
        Next
        SelStatus.Caption = "正在压缩数据库..."
    End Sub

    Private Sub GetDocStyle()
        ' Restores the combo from settings. SetDocStyle writes the same value back on close.
        CbDocView.EditValue = My.Settings.DocStyle
    End Sub

    ''' <summary>
    ''' Manual start position makes the saved Location take effect. Maximized is applied last, so
    ''' un-maximizing returns to the saved normal bounds.
    ''' </summary>
    Private Sub GetProgSize()
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = My.Settings.ProgLocation
        Me.Size = My.Settings.ProgSize
        If My.Settings.ProgMaximized Then Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub GetRibbonStyle()
        CbRibbonStyle.EditValue = My.Settings.RibbonStyle
    End Sub

    ''' <summary>
    ''' Replaces the editor's content with the file. publicNode is not changed, so the imported text
    ''' goes to the open chapter on the next save.
    ''' </summary>
    Public Sub ImportDocument(ByVal fileName As String, ByVal format As DevExpress.XtraRichEdit.DocumentFormat)
        RTB.LoadDocument(fileName, format)
        SelStatus.Caption = "已导入: " & fileName
    End Sub

    ''' <summary>
    ''' Builds the spell checker at run time. It is added to components so it is disposed with the
    ''' form. The first dictionary is the English word list in the application folder. The second is
    ''' a custom word list kept in the database's folder. Check runs through a lambda on
    ''' CheckSpellingItem1.
    ''' </summary>
    Private Sub LoadDict()
        SpellChecker1 = New SpellChecker()
        Me.components.Add(SpellChecker1)
        ' ApplicationDir is joined by plain concatenation, so it has to end with a directory
        ' separator for this path to be right.
        SpellChecker1.Dictionaries.Add(New SpellCheckerDictionary(modGlobal.ApplicationDir & "Dictionary" & IO.Path.DirectorySeparatorChar & "english.txt"))
        SpellChecker1.Dictionaries.Add(New SpellCheckerCustomDictionary(IO.Path.Combine(IO.Path.GetDirectoryName(dbPath), "custom.txt")))
        SpellChecker1.ParentContainer = Me
        ' As-you-type mode underlines words while typing, and the menu item runs a full check of
        ' RTB.
        SpellChecker1.SpellCheckMode = SpellCheckMode.AsYouType
        AddHandler CheckSpellingItem1.ItemClick, Sub(s, args) SpellChecker1.Check(RTB)
    End Sub

    ''' <summary>
    ''' Logs the word count change since the chapter was opened. If it opened at 1200 words and now
    ''' has 1450, logdata is "250". Deleting text gives a negative number. MainForm_FormClosing and
    ''' OpenTreeLabel call it.
    ''' </summary>
    Public Sub LogDetails()
        logdate = Now
        logdata = (WrdCnt - openWrdCnt).ToString()
        Using cmd As New VistaDB.Provider.VistaDBCommand("INSERT INTO " & LogTable & " (logdate, logdata) VALUES (@date, @data)", Conn)
            cmd.Parameters.AddWithValue("@date", logdate)
            cmd.Parameters.AddWithValue("@data", logdata)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <STAThread()> _
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The save prompt appears only with an open chapter and unsaved edits. Cancel stops the
        ' close and skips the settings below. No closes without saving.
        If Changed AndAlso publicNode IsNot Nothing Then
            Select Case XtraMessageBox.Show("保存对 " & publicNode.Text & " 的修改?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    SaveDocument()
                Case DialogResult.Cancel
                    e.Cancel = True
                    Return
            End Select
        End If
        LogDetails()
        ' Clearing the check runs the full-screen handler, which brings the taskbar back and
        ' removes the keyboard hook. It comes before SetProgSize so the saved bounds are not the
        ' borderless full-screen ones.
        If barCheckItem1.Checked Then barCheckItem1.Checked = False
        void_setIni()
        SetProgSize()
        SetRibbonStyle()
        SetDocStyle()
        ' Persists everything the Set calls above put into My.Settings, so they must all run
        ' before this line.
        My.Settings.Save()
    End Sub

    Private Sub MainForm_HelpRequested(ByVal sender As Object, ByVal e As System.Windows.Forms.HelpEventArgs)
        StartProcess(HelpProvider1.HelpNamespace)
        ' Marks help as done so no other help handling runs for this request.
        e.Handled = True
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            StartProcess(HelpProvider1.HelpNamespace)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the splash and lets it paint before the slower work. Settings are read before the
    ''' window geometry and styles are applied. LoadDict and Loadxml build paths from dbPath and
    ''' come after OpenDatabase.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        frmlogo = New FrmLogo()
        frmlogo.Show()
        ' DoEvents lets the splash paint now, since Load holds the UI thread until it returns.
        Application.DoEvents()
        HelpProvider1.HelpNamespace = modGlobal.ApplicationDir & "Help.htm"
        ' A single gallery group. rgbiSkins_GalleryItemClick walks Groups(0), so skins must stay
        ' in this first group.
        rgbISkins.Gallery.Groups.Add(New DevExpress.XtraBars.Ribbon.GalleryItemGroup())
        For Each skin As SkinContainer In SkinManager.Default.Skins
            rgbISkins.Gallery.Groups(0).Items.Add(New DevExpress.XtraBars.Ribbon.GalleryItem(skin.SkinName))
        Next
        ' Created before void_readIni, so the restored volume value finds a device in
        ' barEditItem4_EditValueChanged.
        device = New MMDeviceEnumerator().GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
        void_readIni()
        GetProgSize()
        GetRibbonStyle()
        GetDocStyle()
        OpenDatabase()
        LoadDict()
        Loadxml()
        ' Fills the clock caption now instead of leaving it blank until the timer's first tick.
        TmrDateTime_Tick(sender, e)
    End Sub

    ''' <summary>
    ''' Called on the pack thread. Progress is copied into a local first so the queued lambda shows
    ''' the value reported at this moment.
    ''' </summary>
    Private Sub Pack_ReportStatus(ByVal status As VistaDB.DDA.IVistaDBOperationCallbackStatus)
        Dim progress As Integer = status.Progress
        Me.BeginInvoke(New MethodInvoker(Sub() ProgressBar.EditValue = progress))
    End Sub

    Private Sub rgbiSkins_GalleryItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.GalleryItemClickEventArgs)
        ' Applies the skin named by the clicked item. Then only that item is left checked.
        UserLookAndFeel.Default.SetSkinStyle(e.Item.Caption)
        For Each item As DevExpress.XtraBars.Ribbon.GalleryItem In rgbISkins.Gallery.Groups(0).Items
            item.Checked = item Is e.Item
        Next
    End Sub

    Private Sub RibbonControl_ApplicationButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RibbonGroupPrint_CaptionButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs)

    End Sub

    Private Sub RibbonGroupSettings_CaptionButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs)

    End Sub

    Private Sub RibbonLinkChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.HighlightedLinkChangedEventArgs)
        ' When the pointer leaves the ribbon, e.Link is Nothing and the last caption stays in the
        ' status bar.
        If e.Link IsNot Nothing Then SelStatus.Caption = e.Link.Item.Caption
    End Sub

    Private Sub RTB_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' LinePos runs on click and on key release (RTB_KeyUp), so the position display follows
        ' the caret whether it moves by mouse or by keyboard.
        LinePos()
    End Sub

    Private Sub RTB_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Saves the open chapter with an UPDATE first and falls back to AddDocument when no row
    ''' matched. Changed is cleared only after the database call returns, so if the command throws,
    ''' the edit stays marked unsaved.
    ''' </summary>
    Private Sub SaveDocument()
        If publicNode Is Nothing Then Return
        Using cmd As New VistaDB.Provider.VistaDBCommand("UPDATE " & DocTable & " SET DocTitle = @title, DocText = @text, DocDate = @date WHERE DocKey = @key", Conn)
            cmd.Parameters.AddWithValue("@title", publicNode.Text)
            cmd.Parameters.AddWithValue("@text", RTB.Rtf)
            cmd.Parameters.AddWithValue("@date", Now)
            cmd.Parameters.AddWithValue("@key", publicNode.Name)
            ' ExecuteNonQuery returns the number of rows affected, so 0 means this key has no row
            ' yet.
            If cmd.ExecuteNonQuery() = 0 Then AddDocument()
        End Using
        Changed = False
        SelStatus.Caption = "已保存: " & publicNode.Text
    End Sub

    Private Sub SetDocStyle()
        My.Settings.DocStyle = CStr(CbDocView.EditValue)
    End Sub

    Private Sub SetProgSize()
        ' A minimized window saves Maximized as False and keeps the old location and size. Only a
        ' Normal window overwrites the bounds that GetProgSize restores.
        My.Settings.ProgMaximized = Me.WindowState = FormWindowState.Maximized
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.ProgLocation = Me.Location
            My.Settings.ProgSize = Me.Size
        End If
    End Sub

    Private Sub SetRibbonStyle()
        My.Settings.RibbonStyle = CStr(CbRibbonStyle.EditValue)
    End Sub

    Private Sub SplitCont_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SplitCont_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SplitCont_SplitGroupPanelCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.SplitGroupPanelCollapsedEventArgs)

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through BeginInvoke from AsyncPackDatabase, so it may touch bar items
    ''' directly.
    ''' </summary>
    Private Sub ThreadSafePackComplete()
        For Each item As BarItem In PackLockedItems()
            item.Enabled = True
        Next
        SelStatus.Caption = "数据库压缩完成"
    End Sub

    Private Sub TmrDateTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Uses a 24-hour clock with a fixed pattern, so the caption does not follow regional time
        ' formats.
        SelDate.Caption = Now.ToString("yyyy-MM-dd HH:mm:ss")
    End Sub

    Private Sub FindItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub ChangeSectionPaperKindItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub RTB_BeforeExport(ByVal sender As Object, ByVal e As DevExpress.XtraRichEdit.BeforeExportEventArgs)

    End Sub

    Private Sub RTB_EmptyDocumentCreated(ByVal sender As Object, ByVal e As System.EventArgs)
        SelStatus.Caption = "已清空"
    End Sub

    Private Sub RTB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Plays the typing sound only when the sound toggle is on. The flags add up to 1 + 131072
        ' + 2 = 131075. The call returns at once. Without SND_NOSTOP, each keystroke cuts off the
        ' previous sound. With SND_NODEFAULT, a missing file gives silence rather than the system
        ' beep.
        If CBool(barSound.EditValue) Then
            PlaySound(modGlobal.ApplicationDir & "Sound" & IO.Path.DirectorySeparatorChar & "type.wav", IntPtr.Zero, PlaySoundFlags.SND_ASYNC Or PlaySoundFlags.SND_FILENAME Or PlaySoundFlags.SND_NODEFAULT)
        End If
    End Sub

    Private Sub barButtonItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub BtnLicense_ItemClick_1(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The last argument is LicenseProvider.GetLicense's allowExceptions flag. With False,
        ' failure is expected to come back as Nothing, and LastError supplies the text shown.
        Dim lic As System.ComponentModel.License = New Licensing.ActivationLicenseProvider().GetLicense(Nothing, GetType(MainForm), Me, False)
        Reged = lic IsNot Nothing
        Dim frm As New FrmMsg(If(Reged, "已注册", "未注册: " & Licensing.ActivationLicenseProvider.LastError))
        frm.Show(Me)
    End Sub

    Private Sub BtnReadme_ItemClick_1(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        StartProcess(modGlobal.ApplicationDir & "ReadMe.htm")
    End Sub

    ''' <summary>
    ''' Installs the low-level keyboard hook once. The guard keeps a second call from replacing
    ''' hHook and losing the first handle. Thread id 0 with the executable's module handle makes it
    ''' a desktop-wide hook. If installation fails, hHook stays 0 and a later call tries again.
    ''' </summary>
    Public Sub KeyBoard_NO()
        If hHook <> 0 Then Return
        ' The delegate is stored in the field before it is handed to native code, so the field
        ' keeps it alive.
        KeyBoardHookProcedure = New HookProc(AddressOf KeyBoardHookProc)
        hHook = SetWindowsHookEx(WH_KEYBOARD_LL, KeyBoardHookProcedure, GetModuleHandle(Nothing), 0)
    End Sub

    ''' <summary>
    ''' Removes the hook if one is installed. The handle is zeroed so KeyBoard_NO can install again.
    ''' The delegate reference is dropped only after unhooking, when native code no longer calls it.
    ''' </summary>
    Public Sub KeyBoard_OK()
        If hHook = 0 Then Return
        UnhookWindowsHookEx(hHook)
        hHook = 0
        KeyBoardHookProcedure = Nothing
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
        ' Full screen hides the taskbar and Start button, blocks the Windows, Alt+Tab and Ctrl+Esc
        ' keys, drops the border and maximizes. Unchecking reverses each step. The border is set
        ' before the window state so the maximized window is sized without a frame.
        Dim full As Boolean = barCheckItem1.Checked
        SetVisibility(Not full)
        If full Then KeyBoard_NO() Else KeyBoard_OK()
        Me.FormBorderStyle = If(full, FormBorderStyle.None, FormBorderStyle.Sizable)
        Me.WindowState = If(full, FormWindowState.Maximized, FormWindowState.Normal)
    End Sub

    Private Sub void_setIni()
        ' Only copies values into My.Settings. They reach disk through My.Settings.Save in
        ' MainForm_FormClosing.
        My.Settings.Sound = CBool(barSound.EditValue)
        My.Settings.Volume = CInt(barEditItem4.EditValue)
        My.Settings.SkinName = UserLookAndFeel.Default.SkinName
    End Sub

    ''' <summary>
    ''' Mirror of void_setIni, called from MainForm_Load. The skin is applied through the global
    ''' look-and-feel, so every skinned control follows it.
    ''' </summary>
    Private Sub void_readIni()
        barSound.EditValue = My.Settings.Sound
        barEditItem4.EditValue = My.Settings.Volume
        UserLookAndFeel.Default.SetSkinStyle(My.Settings.SkinName)
    End Sub

    Private Sub barSound_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        SelStatus.Caption = If(CBool(barSound.EditValue), "打字音效: 开", "打字音效: 关")
    End Sub

    Private Sub rgbISkins_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub rgbISkins_GalleryFilterMenuItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.GalleryFilterMenuClickEventArgs)

    End Sub

    Private Sub timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barEditItem4_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The bar holds 0 to 100 and the endpoint takes 0.0 to 1.0, so 35 becomes 0.35. In VB, "/"
        ' always divides as a floating-point number.
        If device IsNot Nothing Then device.AudioEndpointVolume.MasterVolumeLevelScalar = CInt(barEditItem4.EditValue) / 100.0F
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
        ' Every content change marks the chapter dirty and refreshes the statistics, including
        ' changes made by code such as loading a chapter. That is why OpenTreeLabel clears Changed
        ' afterwards.
        Changed = True
        GetStats()
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shown fires after the main window first appears, so the splash covers the whole of
        ' MainForm_Load.
        If frmlogo IsNot Nothing Then frmlogo.Close()
        frmlogo = Nothing
    End Sub

    Private Sub RTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub RTB_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        LinePos()
    End Sub

    Private Sub barEditItem5_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub timer4_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Switches input to the first installed language whose culture name starts with "zh", such as
    ''' zh-CN or zh-TW. If none is installed, the current input language is left as it is.
    ''' </summary>
    Private Sub InitIme()
        For Each lang As InputLanguage In InputLanguage.InstalledInputLanguages
            If lang.Culture.Name.StartsWith("zh") Then
                InputLanguage.CurrentInputLanguage = lang
                Exit For
            End If
        Next
    End Sub

    Private Sub repositoryItemComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub repositoryItemComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub barCheckItem5_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub Loadxml()
        ' Cleared first so a reload does not duplicate nodes. If the XML file is missing, the tree
        ' stays empty. Each Node element directly under the root becomes a top-level node.
        treeView1.Nodes.Clear()
        If Not IO.File.Exists(TreeFile) Then Return
        Dim doc As New XmlDocument()
        doc.Load(TreeFile)
        For Each element As XmlElement In doc.DocumentElement.SelectNodes("Node")
            treeView1.Nodes.Add(GetChildNodes(element, New TreeNode()))
        Next
        treeView1.ExpandAll()
    End Sub

    ''' <summary>
    ''' Recursive: it fills the node and then adds a freshly built node for each child Node element.
    ''' A missing key or text attribute comes back from GetAttribute as an empty string. The code
    ''' places no limit on depth, but the menus handle only levels 0 to 2.
    ''' </summary>
    Public Function GetChildNodes(ByVal element As System.Xml.XmlElement, ByVal node As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode
        node.Name = element.GetAttribute("key")
        node.Text = element.GetAttribute("text")
        For Each child As XmlElement In element.SelectNodes("Node")
            node.Nodes.Add(GetChildNodes(child, New TreeNode()))
        Next
        Return node
    End Function

    Private Sub treeView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A right-click on empty space shows only the new-book and refresh items.
        If e.Button = MouseButtons.Right AndAlso treeView1.GetNodeAt(e.Location) Is Nothing Then
            For Each item As ToolStripItem In contextMenuStrip1.Items
                item.Visible = item Is 新建书籍ToolStripMenuItem OrElse item Is 刷新ToolStripMenuItem
            Next
            contextMenuStrip1.Show(treeView1, e.Location)
        End If
    End Sub

    Private Sub treeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        If e.Button <> MouseButtons.Right Then Return
        ' Selects the clicked node first because every menu handler works on SelectedNode. Which
        ' items are visible then depends on the node's level.
        treeView1.SelectedNode = e.Node
        Dim level As Integer = e.Node.Level
        新建书籍ToolStripMenuItem.Visible = level = 0
        新建分卷ToolStripMenuItem.Visible = level = 0
        新建章节ToolStripMenuItem.Visible = level = 1
        重命名ToolStripMenuItem.Visible = True
        删除ToolStripMenuItem.Visible = level = 0
        删除分卷ToolStripMenuItem.Visible = level = 1
        删除章节ToolStripMenuItem.Visible = level = 2
        刷新ToolStripMenuItem.Visible = True
        contextMenuStrip1.Show(treeView1, e.Location)
    End Sub

    Private Sub 重命名ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If treeView1.SelectedNode Is Nothing Then Return
        ' Label editing is turned on only for this edit. treeView1_AfterLabelEdit turns it off
        ' again.
        treeView1.LabelEdit = True
        treeView1.SelectedNode.BeginEdit()
    End Sub

    Private Sub treeView1_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)
        treeView1.LabelEdit = False
        ' e.Label is Nothing when the edit is cancelled or leaves the text unchanged, so nothing
        ' is written. When validateName rejects the text, CancelEdit puts the old text back.
        If e.Label Is Nothing Then Return
        If Not validateName(e.Label) Then
            e.CancelEdit = True
            SelStatus.Caption = "名称无效: " & e.Label
            Return
        End If
        EditTreeLabel(e.Node.Name, e.Label)
    End Sub

    ''' <summary>
    ''' Renames in three places: the XML attribute, the DocTitle column and, when the renamed node
    ''' is the open chapter, the title caption. The key must exist in the XML. The keys made by
    ''' GenerateRandom contain no quote characters, so the XPath literal stays well formed.
    ''' </summary>
    Private Sub EditTreeLabel(ByVal key As String, ByVal label As String)
        Dim doc As XmlDocument = TreeDocument()
        DirectCast(doc.SelectSingleNode("//Node[@key='" & key & "']"), XmlElement).SetAttribute("text", label)
        doc.Save(TreeFile)
        Using cmd As New VistaDB.Provider.VistaDBCommand("UPDATE " & DocTable & " SET DocTitle = @title WHERE DocKey = @key", Conn)
            cmd.Parameters.AddWithValue("@title", label)
            cmd.Parameters.AddWithValue("@key", key)
            cmd.ExecuteNonQuery()
        End Using
        If publicNode IsNot Nothing AndAlso publicNode.Name = key Then SelTitle.Caption = label
    End Sub

    ''' <summary>
    ''' Adds the node to both the XML file and the TreeView and then selects it. Level 0 goes under
    ''' the root. Other levels go under parentKey, which must already exist in both. No database row
    ''' is made here; AddDocument creates it on the first save.
    ''' </summary>
    Public Sub AddTreeLabel(ByVal key As String, ByVal label As String, ByVal level As Integer, ByVal parentKey As String)
        Dim doc As XmlDocument = TreeDocument()
        Dim element As XmlElement = doc.CreateElement("Node")
        element.SetAttribute("key", key)
        element.SetAttribute("text", label)
        Dim node As New TreeNode(label)
        node.Name = key
        If level = 0 Then
            doc.DocumentElement.AppendChild(element)
            treeView1.Nodes.Add(node)
        Else
            doc.SelectSingleNode("//Node[@key='" & parentKey & "']").AppendChild(element)
            treeView1.Nodes.Find(parentKey, True)(0).Nodes.Add(node)
        End If
        doc.Save(TreeFile)
        treeView1.SelectedNode = node
    End Sub

    ''' <summary>
    ''' Deletes the database row of the node and of every node below it. A book with two volumes of
    ''' three chapters each yields 1 + 2 + 6 = 9 DELETE commands. If the open chapter is among them,
    ''' the editor and its state are cleared. The subtree then leaves the XML and the TreeView.
    ''' </summary>
    Private Sub DelTreeLabel(ByVal key As String, ByVal label As String)
        Dim doc As XmlDocument = TreeDocument()
        Dim element As XmlNode = doc.SelectSingleNode("//Node[@key='" & key & "']")
        For Each item As XmlElement In element.SelectNodes("descendant-or-self::Node")
            Using cmd As New VistaDB.Provider.VistaDBCommand("DELETE FROM " & DocTable & " WHERE DocKey = @key", Conn)
                cmd.Parameters.AddWithValue("@key", item.GetAttribute("key"))
                cmd.ExecuteNonQuery()
            End Using
            If publicNode IsNot Nothing AndAlso publicNode.Name = item.GetAttribute("key") Then
                publicNode = Nothing
                ' The text is cleared before Changed is reset, so the change event from clearing
                ' does not leave the chapter marked as edited.
                RTB.Text = ""
                openWrdCnt = 0
                Changed = False
                SelTitle.Caption = ""
            End If
        Next
        ' Removing the element removes all its descendants with it, so one call removes the whole
        ' subtree.
        element.ParentNode.RemoveChild(element)
        doc.Save(TreeFile)
        treeView1.Nodes.Find(key, True)(0).Remove()
        SelStatus.Caption = "已删除: " & label
    End Sub

    Private Sub treeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Maps the level to one of three captions. Math.Min gives any deeper node the level-2
        ' caption instead of reading past the array.
        SelType.Caption = New String() {"书籍", "分卷", "章节"}(Math.Min(e.Node.Level, 2))
    End Sub

    Public Sub 刷新ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Loadxml()
        ' Loadxml discarded the old TreeNode objects, so publicNode is pointed at the newly built
        ' node with the same key.
        If publicNode IsNot Nothing Then publicNode = treeView1.Nodes.Find(publicNode.Name, True)(0)
    End Sub

    Private Sub 删除章节ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        删除ToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The volume-delete and chapter-delete items forward here, so one confirmation covers all
    ''' three levels.
    ''' </summary>
    Private Sub 删除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim node As TreeNode = treeView1.SelectedNode
        If node Is Nothing Then Return
        If XtraMessageBox.Show("删除 " & node.Text & " 及其下的全部内容?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            DelTreeLabel(node.Name, node.Text)
        End If
    End Sub

    Private Sub 删除分卷ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        删除ToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub 新建书籍ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A 12-character key drawn from 62 symbols gives 62^12 possible keys.
        AddTreeLabel(GenerateRandom(12), "新书籍", 0, "")
    End Sub

    Private Sub 新建分卷ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If treeView1.SelectedNode IsNot Nothing AndAlso treeView1.SelectedNode.Level = 0 Then AddTreeLabel(GenerateRandom(12), "新分卷", 1, treeView1.SelectedNode.Name)
    End Sub

    Private Sub 新建章节ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If treeView1.SelectedNode IsNot Nothing AndAlso treeView1.SelectedNode.Level = 1 Then AddTreeLabel(GenerateRandom(12), "新章节", 2, treeView1.SelectedNode.Name)
    End Sub

    ''' <summary>
    ''' Builds a string of length characters drawn from 62 letters and digits. SyncLock guards the
    ''' shared Random, whose instance methods are not thread-safe. A length of 0 gives an empty
    ''' string, and a negative length makes the StringBuilder constructor throw.
    ''' </summary>
    Public Shared Function GenerateRandom(ByVal length As Integer) As String
        Const chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
        Dim builder As New System.Text.StringBuilder(length)
        SyncLock random
            For i As Integer = 1 To length
                builder.Append(chars(random.Next(chars.Length)))
            Next
        End SyncLock
        Return builder.ToString()
    End Function

    Private Sub barSound_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub barButtonItem8_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    Private Sub treeView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub treeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' Only level-2 nodes (chapters) open in the editor on double-click.
        If e.Node.Level = 2 Then OpenTreeLabel(e.Node.Name, e.Node.Text)
    End Sub

    ''' <summary>
    ''' Before switching, the previous chapter is saved if it changed and its word gain is logged.
    ''' The new text comes through strDoc and GetDocument. Changed is reset last because loading
    ''' fires the content-change event.
    ''' </summary>
    Private Sub OpenTreeLabel(ByVal key As String, ByVal label As String)
        If publicNode IsNot Nothing Then
            If Changed Then SaveDocument()
            LogDetails()
        End If
        strDoc = key
        GetDocument()
        ' An empty DocText clears the editor through Text instead of being parsed as RTF.
        If DocText = "" Then RTB.Text = "" Else RTB.Rtf = DocText
        publicNode = treeView1.Nodes.Find(key, True)(0)
        SelTitle.Caption = label
        GetStats()
        ' Baseline that LogDetails later subtracts from WrdCnt.
        openWrdCnt = WrdCnt
        Changed = False
    End Sub

    ''' <summary>
    ''' One shared generator for GenerateRandom, so keys made in quick succession do not repeat a
    ''' time-based seed.
    ''' </summary>
    Private Shared ReadOnly random As New Random()

    ''' <summary>
    ''' The book tree's file beside the database.
    ''' </summary>
    Private ReadOnly Property TreeFile() As String
        Get
            Return IO.Path.Combine(IO.Path.GetDirectoryName(dbPath), "Books.xml")
        End Get
    End Property

    ''' <summary>
    ''' The commands that stay off while the database is packed.
    ''' </summary>
    Private Function PackLockedItems() As BarItem()
        ' Builds a new array on each call. The pack disables these items and
        ' ThreadSafePackComplete re-enables them.
        Return New BarItem() {BtnOptimize, BtnSave, BtnSavetoDB, BtnImport, BtnClearDoc, BtnRecords}
    End Function

    Private Function TreeDocument() As XmlDocument
        Dim doc As New XmlDocument()
        ' When the file is missing, a fresh document with an empty Books root is returned. Nothing
        ' reaches disk until a caller saves it.
        If IO.File.Exists(TreeFile) Then doc.Load(TreeFile) Else doc.AppendChild(doc.CreateElement("Books"))
        Return doc
    End Function

    ''' <summary>
    ''' Hands the target to the shell, which opens files and URLs with their registered programs.
    ''' The cursor is reset on both the success path and the exception path, and a failure shows its
    ''' message and stack trace.
    ''' </summary>
    Private Sub StartProcess(ByVal target As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            System.Diagnostics.Process.Start(target)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message & vbCrLf & vbCrLf & ex.StackTrace, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RTB_BeforeImport(ByVal sender As Object, ByVal e As DevExpress.XtraRichEdit.BeforeImportEventArgs)

    End Sub

End Class
