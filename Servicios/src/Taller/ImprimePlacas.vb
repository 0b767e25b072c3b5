Namespace Global.Taller
    ''' <summary>
    ''' The placas report that Form5 shows: a blank placeholder over the report engine.
    ''' </summary>
    Public Class ImprimePlacas
        Inherits CrystalDecisions.CrystalReports.Engine.ReportDocument
    End Class
End Namespace
