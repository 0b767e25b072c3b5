''' <summary>
''' What a search dialog hands back: BuscarCodigo the code of the chosen row (CodBuscar),
''' BuscarCuentas the code and number of the chosen account (Nothing when no row is chosen).
''' </summary>
Public Class parametros
    Public CodBuscar As Long
    Public CodBuscarCuenta As String
    Public NumBuscarCuenta As String
End Class
