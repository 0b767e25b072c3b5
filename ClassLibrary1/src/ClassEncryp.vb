''' <summary>
''' The program only creates one of these (Principal.encryp) and calls nothing on it.
''' </summary>
Public Class ClassEncryp
End Class
