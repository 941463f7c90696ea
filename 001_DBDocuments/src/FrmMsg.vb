Imports System.Resources
Imports System.Runtime.InteropServices


Public Partial Class FrmMsg
    ''' <summary>
    ''' Win32 AnimateWindow: hWnd is the window handle, dwTime the duration in milliseconds,
    ''' dwFlags a combination of the AW_ flags below.
    ''' </summary>
    <DllImport("user32")> _
    Private Shared Function AnimateWindow(ByVal hWnd As IntPtr, ByVal dwTime As Integer, ByVal dwFlags As Integer) As Boolean
    End Function
    
    ''' <summary>
    ''' Bit flags for dwFlags; combine them with Or.
    ''' </summary>
    Private Const AW_HOR_POSITIVE As Integer = &H1
    Private Const AW_HOR_NEGATIVE As Integer = &H2
    Private Const AW_VER_POSITIVE As Integer = &H4
    Private Const AW_VER_NEGATIVE As Integer = &H8
    Private Const AW_CENTER As Integer = &H10
    Private Const AW_HIDE As Integer = &H10000
    Private Const AW_ACTIVE As Integer = &H20000
    Private Const AW_SLIDE As Integer = &H40000
    Private Const AW_BLEND As Integer = &H80000

    Public Sub New(ByVal message As String)
        
        InitializeComponent()
        ' Reading Me.Handle creates the window handle if it does not exist yet. 1000 ms gives a
        ' one-second blend.
        AnimateWindow(Me.Handle, 1000, AW_BLEND)
        
        Me.TxtWord.Text = message
        Me.timer1.Start()
    End Sub

   
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub    
   
    Private Sub chkMatchCase_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        

    End Sub
    
    ''' <summary>
    ''' Shows the counts of the counted text (ModDBDoc.str) under the message.
    ''' </summary>
    Private Sub FrmCount_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim text As String = If(str, "")
        Me.label1.Text = "字符: " & getCharsNoSpace(text.Length) & "   含空格: " & getCharsWithSpace(text) & "   行数: " & getlines(text.Length)
    End Sub
    ''' <summary>
    ''' Characters other than white space among the first value characters of str.
    ''' </summary>
    Private Function getCharsNoSpace(ByVal value As Integer) As Long
        Dim count As Long = 0
        For i As Integer = 0 To value - 1
            If Not Char.IsWhiteSpace(str(i)) Then count += 1
        Next
        Return count
    End Function
    Private Function getCharsWithSpace(ByVal value As String) As Long
        Return value.Replace(vbCr, "").Replace(vbLf, "").Length
    End Function
    ''' <summary>
    ''' Lines among the first value characters of str.
    ''' </summary>
    Private Function getlines(ByVal value As Integer) As Integer
        If value = 0 Then Return 0
        Return str.Substring(0, value).Split(ChrW(10)).Length
    End Function
    Private Sub Txt_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        
    End Sub
    Private Sub FrmMsg_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Me.timer1.Stop()
        AnimateWindow(Me.Handle, 500, AW_BLEND Or AW_HIDE)
    End Sub
    
    Private Sub timer1_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    
End Class
