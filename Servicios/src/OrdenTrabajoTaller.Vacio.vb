Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Math
Partial Public Class OrdenTrabajoTaller
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
#End Region
End Class
