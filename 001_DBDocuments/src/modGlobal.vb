Module modGlobal

    ''' <summary>
    ''' The program's folder, ending with a separator so file names can be appended.
    ''' </summary>
    Public ReadOnly Property ApplicationDir() As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        End Get
    End Property

End Module
