''' <summary>
''' The program declares a variable of this type (Principal.Cadenas) and calls nothing on it.
''' </summary>
Public Class Cadenas
End Class
