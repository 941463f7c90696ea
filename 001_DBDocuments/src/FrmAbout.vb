' Sets up and runs the About dialog. On load it localizes the caption and description and applies
' the user's font. It disables maximize and minimize, and appends the product, company and version
' from the application's assembly information to the labels. It then fills the data text box. The
' link handlers open a contact target or the ReadMe page through the shell, and clicking the form
' closes it.
Imports LogicNP.CryptoLicensing

Public Class FrmAbout

    Private MyContact As String

    Private Sub FrmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The designer's current text is passed along with the form name and key.
        Me.Text = clsMarkup.LangText(Me.Name, "Caption", Me.Text)

        Me.Font = clsMarkup.StringToFont(clsUserInfo.FontString, 8)
        Me.MaximizeBox = False
        Me.MinimizeBox = False

        Me.LblDesc.Text = clsMarkup.LangText(Me.Name, "LblDesc", Me.LblDesc.Text)

        Me.LblProduct.Text = Me.LblProduct.Text & ": " & Application.ProductName

        Me.LblCopyright.Text = "Copyright: " & Application.CompanyName & " "

        Me.LblCompany.Text = Me.LblCompany.Text & ": " & Application.CompanyName

        Me.LblVersion.Text = Me.LblVersion.Text & ": " & Application.ProductVersion


        Me.GetLicenseInfo()

    End Sub


    Private Sub GetLicenseInfo()

        Try
            Me.TxtData.Text = "" & Microsoft.VisualBasic.ControlChars.CrLf

        Catch ex As Exception
        End Try

    End Sub

    Private Sub LinkLicense_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Try
            If MyContact <> String.Empty Then

                Me.Cursor = Cursors.WaitCursor

                ' Process.Start hands the string to the shell, so it may name a URL, a file or a
                ' program.
                System.Diagnostics.Process.Start(MyContact)

                Me.Cursor = Cursors.Default

            End If
        Catch ex As Exception

            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message & vbCrLf & vbCrLf & ex.StackTrace, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The cursor is reset here too because the reset after Process.Start is skipped when
            ' that call throws.
            Me.Cursor = Cursors.Default

        End Try

    End Sub


    Private Sub LinkReadme_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Try
            Me.Cursor = Cursors.WaitCursor
            ' ApplicationDir is joined directly to the file name, so it must already end with a
            ' path separator.
            Dim helpFile As String = modGlobal.ApplicationDir & "ReadMe.htm"
            System.Diagnostics.Process.Start(helpFile)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message & vbCrLf & vbCrLf & ex.StackTrace, "Exception", MessageBoxButtons.OK, MessageBoxIcon.[Error])
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    Private Sub FrmAbout_Click(sender As Object, e As EventArgs) Handles Me.Click
        Me.Close()
    End Sub


End Class
