' The range reports of numbering, spare parts, stock and work orders: blank report documents
' that their screens fill with SetDataSource and show in VerInformes.

Public Class infRangoComprobante
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infRangoProducto
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infAntiguedadStock
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infReposicionStock
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infProductoPorSucursal
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infRangoSoluciones
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class

Public Class infRangoManoObra
    Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
End Class
