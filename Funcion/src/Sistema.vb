''' <summary>
''' Facts about the running program.
''' </summary>
Public Class Sistema

    ''' <summary>
    ''' The folder of the running program, with a closing "\" when conBarra is True (callers that
    ''' pass False add "\FILE" themselves).
    ''' </summary>
    Public Function AppPath(ByVal conBarra As Boolean) As String
        Dim carpeta As String = Application.StartupPath.TrimEnd("\"c, "/"c)
        If conBarra Then Return carpeta & "\"
        Return carpeta
    End Function

End Class
