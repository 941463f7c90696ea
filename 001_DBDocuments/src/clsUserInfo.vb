''' <summary>
''' The user's display choices.
''' </summary>
Public Class clsUserInfo

    Public Shared FontString As String = SystemFonts.DefaultFont.FontFamily.Name & ", 9"

End Class
