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

    Sub GetDocument()

    End Sub
    Function GetFileNum(ByVal name As String) As Integer
        Return 0
    End Function


    Sub GetBackups()

    End Sub


    Sub CountListFiles()

    End Sub
    Sub RestoreDatabase()

    End Sub
    Sub DeleteDatabase()

    End Sub


    Sub CopyFolder()

    End Sub

End Module
