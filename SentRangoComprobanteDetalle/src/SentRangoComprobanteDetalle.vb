''' <summary>
''' The numbering detail of a workstation (table DETPC: per branch, document type and IP, the
''' last number used, the range's end and the printer). Ajustes, Inventario and Transferencias
''' keep one; they read the detail through Funcion (ULTIMO, RANGO2 and IMPRESORA of DETPC for
''' Principal.IpMaquina), and the data classes of each document raise ULTIMO in their own insert.
''' The ranges themselves are kept by SentRangoComprobante.
''' </summary>
Public Class SentRangoComprobanteDetalle

End Class
