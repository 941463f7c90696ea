''' <summary>
''' Texts and fonts of the forms: a caption is looked up in the language file beside the program
''' (lines "Form.Key=Text"), and falls back to the form's own text.
''' </summary>
Public Class clsMarkup

    Private Shared texts As Dictionary(Of String, String)

    Public Shared Function LangText(ByVal formName As String, ByVal key As String, ByVal defaultText As String) As String
        If texts Is Nothing Then
            texts = New Dictionary(Of String, String)
            Dim file As String = modGlobal.ApplicationDir & "Language.txt"
            If IO.File.Exists(file) Then
                For Each line As String In IO.File.ReadAllLines(file)
                    Dim pos As Integer = line.IndexOf("="c)
                    If pos > 0 Then texts(line.Substring(0, pos).Trim()) = line.Substring(pos + 1)
                Next
            End If
        End If
        Dim text As String = Nothing
        If texts.TryGetValue(formName & "." & key, text) Then Return text
        Return defaultText
    End Function

    ''' <summary>
    ''' Reads "Name, Size" into a font; a missing or bad size takes defaultSize.
    ''' </summary>
    Public Shared Function StringToFont(ByVal fontString As String, ByVal defaultSize As Single) As Font
        Dim parts As String() = fontString.Split(","c)
        Dim size As Single = defaultSize
        If parts.Length > 1 AndAlso Not Single.TryParse(parts(1).Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, size) Then size = defaultSize
        Return New Font(parts(0).Trim(), size)
    End Function

End Class
