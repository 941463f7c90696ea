''' <summary>
''' Lists the writing log, newest first.
''' </summary>
Public Class FrmLog
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The list is filled once, by LoadLog in the constructor, so log rows written while this
    ''' window is open appear only in a newly created FrmLog.
    ''' </summary>
    Private LstLog As ListView

    Public Sub New()
        Me.Text = clsMarkup.LangText("FrmLog", "Caption", "日志")
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(480, 360)
        Me.Icon = Icon.FromHandle(DBDocuments_FrmLog.resource_Image.GetHicon())
        LstLog = New ListView()
        LstLog.Dock = DockStyle.Fill
        LstLog.View = View.Details
        LstLog.FullRowSelect = True
        LstLog.Columns.Add("日期", 160)
        LstLog.Columns.Add("字数", 300)
        Me.Controls.Add(LstLog)
        ' Loading in the constructor needs the shared Conn and LogTable to be ready before the
        ' form is created.
        LoadLog()
    End Sub

    ''' <summary>
    ''' Hands out the list's own item collection rather than a copy, so callers see and change the
    ''' very rows on the screen.
    ''' </summary>
    Public ReadOnly Property Items() As ListView.ListViewItemCollection
        Get
            Return LstLog.Items
        End Get
    End Property

    Private Sub LoadLog()
        ' Conn is shared with the rest of the program, so it is opened only when it is not already
        ' open, and it is left open afterwards.
        If Conn.State <> ConnectionState.Open Then Conn.Open()
        ' The descending order on logdate puts the newest entry at index 0; CommandTests reads
        ' Items(0) relying on this.
        Using cmd As New VistaDB.Provider.VistaDBCommand("SELECT logdate, logdata FROM " & LogTable & " ORDER BY logdate DESC", Conn)
            Using reader As IDataReader = cmd.ExecuteReader()
                While reader.Read()
                    ' Each row becomes two sub-items: the date with a 24-hour clock and seconds,
                    ' then the logged figure as text, in the column order added above.
                    LstLog.Items.Add(New ListViewItem(New String() {CDate(reader(0)).ToString("yyyy-MM-dd HH:mm:ss"), CStr(reader(1))}))
                End While
            End Using
        End Using
    End Sub

End Class
