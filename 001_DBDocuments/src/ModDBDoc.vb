Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports LogicNP.CryptoLicensing

Imports VistaDB.DDA
Imports VistaDB


Imports VistaDB.Provider


Imports System.IO
Imports System.Management
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraTreeList.Nodes


Module ModDBDoc

    Public Const ValidationKey As String = _
    "YOUR_VALIDATION_KEY" ' Replace with your validation key (once only)
    Public license As New CryptoLicense                                               ' Creates a new CryptoLicense object

    ''' <summary>
    ''' Stays Nothing until a tree node is assigned.
    ''' </summary>
    Public MainNode As TreeListNode = Nothing


    Public engine As VistaDBEngine = VistaDBEngine.Connections
    Public DDA As IVistaDBDDA = CreateDda(VistaDBEngine.Connections)
    ''' <summary>
    ''' Module fields are initialised top to bottom, so dbPath must stay above the vdbConn
    ''' declaration, which builds its connection string from dbPath.
    ''' </summary>
    Public dbPath As String = CombinePath(CreateRoot(), "")
    Public dbName As String = ""

    Public logdate As Date
    ''' <summary>
    ''' In VB.NET the one As clause types all four names as String, and each starts as Nothing.
    ''' </summary>
    Public strWrd, strChar, str, strDoc As String

    Public WrdCnt As Integer
    Public ChrCnt As Integer
    Public openWrdCnt As Integer

    Public rowId As Integer
    Public LnPos As Integer
    Public logdata As String

    Public DocTable As String = "Documents"
    Public TipTable As String = "Tips"
    Public LogTable As String = "Logs", vdbConn As String = BuildConnString("", dbPath)
    Public Conn As VistaDBConnection = New VistaDBConnection(vdbConn)

    ''' <summary>
    ''' Opens the database, first creating the file with its tables when it is missing.
    ''' </summary>
    Public Sub OpenDatabase()
        If Not IO.File.Exists(dbPath) Then
            DDA.CreateDatabase(dbPath).Dispose()
            Conn.Open()
            For Each sql As String In New String() { _
                "CREATE TABLE " & DocTable & " (DocId INTEGER PRIMARY KEY AUTOINCREMENT, DocKey TEXT UNIQUE, DocNum INTEGER, DocTitle TEXT, DocType TEXT, DocText TEXT, DocDate DATETIME)", _
                "CREATE TABLE " & LogTable & " (logdate DATETIME, logdata TEXT)", _
                "CREATE TABLE " & TipTable & " (TipId INTEGER PRIMARY KEY AUTOINCREMENT, TipText TEXT)"}
                Using cmd As New VistaDBCommand(sql, Conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        ElseIf Conn.State <> ConnectionState.Open Then
            Conn.Open()
        End If
    End Sub

    ''' <summary>
    ''' Characters of str: ChrCnt without white space, strChar with spaces (line breaks not counted).
    ''' </summary>
    Public Sub CharCount()
        Dim withSpaces As Integer = 0
        ChrCnt = 0
        For Each c As Char In str
            If c <> vbCr AndAlso c <> vbLf Then withSpaces += 1
            If Not Char.IsWhiteSpace(c) Then ChrCnt += 1
        Next
        strChar = withSpaces.ToString()
    End Sub

    ''' <summary>
    ''' Counts the editor's text and shows words, characters and lines in the status bar.
    ''' </summary>
    Public Sub GetStats()
        str = MainForm.RTB.Text
        WordCount()
        CharCount()
        MainForm.SelWord.Caption = "字数: " & strWrd
        MainForm.SelChar.Caption = "字符: " & ChrCnt & " (" & strChar & ")"
        MainForm.SelCount.Caption = "行数: " & MainForm.RTB.Lines.Length
        LinePos()
    End Sub

    ''' <summary>
    ''' The caret's line (LnPos) and column, both from 1.
    ''' </summary>
    Public Sub LinePos()
        Dim caret As Integer = MainForm.RTB.SelectionStart
        LnPos = MainForm.RTB.GetLineFromCharIndex(caret) + 1
        Dim column As Integer = caret - MainForm.RTB.GetFirstCharIndexFromLine(LnPos - 1) + 1
        MainForm.SelLine.Caption = "行: " & LnPos
        MainForm.SelRow.Caption = "列: " & column
    End Sub

    Public Sub LoadManageTreeList()
    End Sub

    ''' <summary>
    ''' Each name has its own initialiser, so both start as empty strings rather than Nothing.
    ''' </summary>
    Public oldstr As String = "", casestr As String = ""

    Public Sub ReloadDocList()
        MainForm.刷新ToolStripMenuItem_Click(Nothing, EventArgs.Empty)
        Using cmd As New VistaDBCommand("SELECT COUNT(*) FROM " & DocTable, Conn)
            MainForm.SelDocNumber.Caption = "文档: " & CInt(cmd.ExecuteScalar())
        End Using
    End Sub


    ''' <summary>
    ''' A title may not be empty and may not hold characters that a file or tree name can't.
    ''' </summary>
    Public Function validateName(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) OrElse name.Trim().Length = 0 Then Return False
        For Each c As Char In name
            If Char.IsControl(c) OrElse "\/:*?""<>|".IndexOf(c) >= 0 Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Words of str: each CJK character is one word, each run of other letters or digits one word.
    ''' </summary>
    Public Sub WordCount()
        Dim inWord As Boolean = False
        WrdCnt = 0
        For Each c As Char In str
            Dim code As Integer = AscW(c)
            If (code >= &H2E80 AndAlso code <= &H9FFF AndAlso Char.IsLetterOrDigit(c)) OrElse (code >= &HAC00 AndAlso code <= &HD7AF) OrElse (code >= &HF900 AndAlso code <= &HFAFF) Then
                WrdCnt += 1
                inWord = False
            ElseIf Char.IsLetterOrDigit(c) Then
                If Not inWord Then WrdCnt += 1
                inWord = True
            Else
                inWord = False
            End If
        Next
        strWrd = WrdCnt.ToString()
    End Sub

    Friend Function CreateRoot() As String
        Dim root As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "DBDocuments")
        IO.Directory.CreateDirectory(root)
        Return root
    End Function

    Friend Function CombinePath(ByVal root As String, ByVal name As String) As String
        Return IO.Path.Combine(root, If(name = "", "DBDocuments.vdb3", name))
    End Function

    Friend Function CreateDda(ByVal connections As VistaDBEngine) As IVistaDBDDA
        Return connections.OpenDDA()
    End Function

    Friend Function BuildConnString(ByVal prefix As String, ByVal path As String) As String
        Return prefix & "Data Source=" & path
    End Function
End Module
