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
    Public DDA As IVistaDBDDA = DirectCast(CreateDda(VistaDBEngine.Connections), IVistaDBDDA)
    Public Conn As VistaDBConnection = New VistaDBConnection(vdbConn)
    ''' <summary>
    ''' Module fields are initialised top to bottom, so dbPath must stay above the vdbConn
    ''' declaration, which builds its connection string from dbPath.
    ''' </summary>
    Public dbPath As String = DirectCast(CombinePath(CreateRoot(), ""), String)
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

    Public DocTable As String = ""
    Public TipTable As String = ""
    Public LogTable As String = "", vdbConn As String = DirectCast(BuildConnString("", dbPath), String)

    Public Sub CharCount()

    End Sub

    Public Sub GetStats()

    End Sub

    Public Sub LinePos()
    End Sub

    Public Sub LoadManageTreeList()
    End Sub

    ''' <summary>
    ''' Each name has its own initialiser, so both start as empty strings rather than Nothing.
    ''' </summary>
    Public oldstr As String = "", casestr As String = ""

    Public Sub ReloadDocList()
    End Sub


    Public Function validateName(ByVal name As String) As Boolean
        Return True
    End Function

    Public Sub WordCount()

    End Sub

    Friend Function CreateRoot() As Object
        Return Nothing
    End Function

    Friend Function CombinePath(ByVal root As Object, ByVal name As Object) As Object
        Return Nothing
    End Function

    Friend Function CreateDda(ByVal connections As Object) As Object
        Return Nothing
    End Function

    Friend Function BuildConnString(ByVal prefix As Object, ByVal path As Object) As Object
        Return Nothing
    End Function
End Module
