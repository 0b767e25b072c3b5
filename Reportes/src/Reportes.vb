' The program's reports, one class per report that the screens create. Each is a report document
' of the report engine with no layout of its own: the screens hand it its data with SetDataSource
' and show it in VerInformes or print it.

Public Class impOrdenTrabajo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class impOrdenTrabajoManoObra
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class impOrdenTrabajoSolucion
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class impresionordentaller
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infControlCargaAjustes
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infControlCargaDevolucionMateriales
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infControlCargaInventario
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infControlCargaPedidoMateriales
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infFichaArticulo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class inflistadovehiculos
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class inflistaordenvehiculo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infListaPrecios
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infmecanico
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infMoneda
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infMonedaCotizacion
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infordentrabajoporfecha
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infplanillarevisiones
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infProveedor
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infresumenordentrabajoporfecha1
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infresumenporordentrabajovehiculo
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infStockValorizado
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infTipoComprobante
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infTipoServicio
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class
