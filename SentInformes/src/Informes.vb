''' <summary>
''' The data of the program's reports, one method per report. Principal sets the company before
''' the main window opens.
''' </summary>
Public Class Informes

    Public empCodigo As Long
    Public empDescripcion As String

    Dim ser As New BD.ABD

End Class
