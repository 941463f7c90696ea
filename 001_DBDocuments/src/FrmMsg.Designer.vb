<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMsg
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TxtWord = New DevExpress.XtraEditors.TextEdit()
        Me.label1 = New Label()
        Me.timer1 = New Timer(Me.components)
        Me.SuspendLayout()
        '
        'TxtWord
        '
        Me.TxtWord.Location = New System.Drawing.Point(12, 12)
        Me.TxtWord.Name = "TxtWord"
        Me.TxtWord.ReadOnly = True
        Me.TxtWord.Size = New System.Drawing.Size(296, 22)
        Me.TxtWord.TabIndex = 0
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(12, 44)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(296, 40)
        Me.label1.TabIndex = 1
        '
        'timer1
        '
        Me.timer1.Interval = 3000
        AddHandler Me.timer1.Tick, AddressOf Me.timer1_Tick
        '
        'FrmMsg
        '
        Me.ClientSize = New System.Drawing.Size(320, 92)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.TxtWord)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FrmMsg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        AddHandler Me.Load, AddressOf Me.FrmCount_Load
        AddHandler Me.FormClosing, AddressOf Me.FrmMsg_FormClosing
        Me.ResumeLayout(False)

    End Sub

    Private TxtWord As DevExpress.XtraEditors.TextEdit
    Private timer1 As Timer
    Private label1 As Label
End Class
