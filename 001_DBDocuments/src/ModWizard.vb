Imports VistaDB
Imports VistaDB.DDA
Imports System.Management
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

''' <summary>
''' Module members are shared, so every form sees the same copy of this state.
''' </summary>
Module ModWizard
    Dim lastBackup As Integer = 0
    ''' <summary>
    ''' Only num, Myfile and resFile start as String.Empty; the others start as Nothing.
    ''' </summary>
    Public num As String = String.Empty, filename, dFile, bFile As String, Myfile As String = String.Empty, nFile, DocTitle, DocType As String, resFile As String = String.Empty, nPath, DocText As String
    Public fNum, DocNum, DocId As Integer
    Public files As String()
    Public DocDate As Date
    Public Enabled As Boolean

    ''' <summary>
    ''' Reads the chapter whose tree key is strDoc into DocId, DocNum, DocTitle, DocType, DocText
    ''' and DocDate; a key with no row leaves DocId 0 and an empty text.
    ''' </summary>
    Sub GetDocument()
        DocId = 0 : DocNum = 0 : DocTitle = "" : DocType = "" : DocText = "" : DocDate = Nothing
        Using cmd As New VistaDB.Provider.VistaDBCommand("SELECT DocId, DocNum, DocTitle, DocType, DocText, DocDate FROM " & DocTable & " WHERE DocKey = @key", Conn)
            cmd.Parameters.AddWithValue("@key", strDoc)
            Using reader As IDataReader = cmd.ExecuteReader()
                If reader.Read() Then
                    DocId = CInt(reader(0))
                    DocNum = If(IsDBNull(reader(1)), 0, CInt(reader(1)))
                    DocTitle = If(IsDBNull(reader(2)), "", CStr(reader(2)))
                    DocType = If(IsDBNull(reader(3)), "", CStr(reader(3)))
                    DocText = If(IsDBNull(reader(4)), "", CStr(reader(4)))
                    If Not IsDBNull(reader(5)) Then DocDate = CDate(reader(5))
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The backup folder beside the database.
    ''' </summary>
    Private ReadOnly Property BackupDir() As String
        Get
            bFile = IO.Path.Combine(CreateRoot(), "Backup")
            IO.Directory.CreateDirectory(bFile)
            Return bFile
        End Get
    End Property

    ''' <summary>
    ''' The next free number for a copy named name plus a number in the backup folder.
    ''' </summary>
    Function GetFileNum(ByVal name As String) As Integer
        Dim highest As Integer = 0
        For Each file As String In IO.Directory.GetFiles(BackupDir, name & "*")
            Dim n As Integer
            If Integer.TryParse(IO.Path.GetFileNameWithoutExtension(file).Substring(name.Length), n) AndAlso n > highest Then highest = n
        Next
        Return highest + 1
    End Function


    ''' <summary>
    ''' Lists the database copies in the backup folder into files, oldest first.
    ''' </summary>
    Sub GetBackups()
        files = IO.Directory.GetFiles(BackupDir, "*" & IO.Path.GetExtension(dbPath))
        Array.Sort(files, Function(x, y) IO.File.GetLastWriteTime(x).CompareTo(IO.File.GetLastWriteTime(y)))
        CountListFiles()
    End Sub


    Sub CountListFiles()
        fNum = If(files Is Nothing, 0, files.Length)
    End Sub

    ''' <summary>
    ''' Puts the copy Myfile back in place of the database, with the connection closed meanwhile.
    ''' </summary>
    Sub RestoreDatabase()
        Conn.Close()
        IO.File.Copy(Myfile, dbPath, True)
        resFile = Myfile
        Conn.Open()
    End Sub

    Sub DeleteDatabase()
        IO.File.Delete(Myfile)
        GetBackups()
    End Sub


    ''' <summary>
    ''' Backs up the folder nPath (the data folder when empty): each of its files is copied into the
    ''' backup folder under its name plus the next free number.
    ''' </summary>
    Sub CopyFolder()
        If String.IsNullOrEmpty(nPath) Then nPath = CreateRoot()
        For Each file As String In IO.Directory.GetFiles(nPath)
            filename = IO.Path.GetFileNameWithoutExtension(file)
            lastBackup = GetFileNum(filename)
            nFile = IO.Path.Combine(BackupDir, filename & lastBackup & IO.Path.GetExtension(file))
            IO.File.Copy(file, nFile)
        Next
        GetBackups()
    End Sub

End Module
