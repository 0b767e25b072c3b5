Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Math
Imports System.String

Partial Public Class OrdenTrabajoManoObra
    Inherits System.Windows.Forms.Form

End Class
