''' <summary>
''' Taller > Madre: the plain form whose resources hold the title-bar images (heading, minimise,
''' maximise, close, name plate and icon) that BuscarCuenta.Skin reads by name.
''' </summary>
Public Class Madre

End Class
