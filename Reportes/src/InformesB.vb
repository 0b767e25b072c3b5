' The movement and load-control reports: blank report documents that show the data the screens
' hand them with SetDataSource.

Public Class infMovimientoPedidoMateriales
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infMovimientoDevolucionMateriales
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infMovimientoAjuste
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infMovimientoInventario
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infMovimientoTransferencia
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infMovimientoCompras
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infControlCargaTransferencias
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infControlCargaCompras
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class
