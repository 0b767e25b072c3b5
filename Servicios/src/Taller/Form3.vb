Namespace Global.Taller
    ''' <summary>
    ''' The search boxes whose text Form5 turns into the placas report's selection formula:
    ''' clave, marca, submarca, modelo and numero economico.
    ''' </summary>
    Public Class Form3

    End Class
End Namespace
