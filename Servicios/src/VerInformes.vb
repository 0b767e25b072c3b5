''' <summary>
''' The report window: the forms hand a report to MyCrystalReportViewer1 and show it.
''' </summary>
Public Class VerInformes

End Class
