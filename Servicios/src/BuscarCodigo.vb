''' <summary>
''' The search window of the screens that set Principal's CodigoBus, NumCodigoBus, DescripcionBus
''' and NombretablaBus themselves (Cotizacion): the rows of that table for the company, searched
''' by description as in BuscadoresGrilla; OK hands the chosen row's code back in
''' ResultadoBusqueda.
''' </summary>
Public Class BuscarCodigo
    Inherits BuscadoresGrilla

    Public Shadows ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim param As New parametros
            param.CodBuscar = Val(MyBase.ResultadoBusqueda.CodigoBuscar)
            Return param
        End Get
    End Property

End Class
