Namespace Global.Taller
    ''' <summary>
    ''' The data set of the placas report: the Auto_servicio rows that Form5 reads.
    ''' </summary>
    Public Class DsPlacas
        Inherits System.Data.DataSet
    End Class
End Namespace
