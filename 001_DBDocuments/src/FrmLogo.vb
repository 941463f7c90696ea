''' <summary>
''' The splash shown while the main window loads.
''' </summary>
Public Class FrmLogo
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' A borderless, centred window kept out of the taskbar, whose only content is one label
    ''' filling it.
    ''' </summary>
    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(360, 140)
        Me.BackColor = Color.SteelBlue
        Dim label As New Label()
        label.Dock = DockStyle.Fill
        label.TextAlign = ContentAlignment.MiddleCenter
        label.ForeColor = Color.White
        ' Keeps the form's own font family and only enlarges it to 20 points bold.
        label.Font = New Font(Me.Font.FontFamily, 20, FontStyle.Bold)
        label.Text = Application.ProductName
        Me.Controls.Add(label)
    End Sub

End Class
