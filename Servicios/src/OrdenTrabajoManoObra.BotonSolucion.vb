' Swaps the form from showing Label24 and TxtMoneda3 to showing Label25 and TxtMoneda4 when
' cmdSolucion is clicked, then redraws the grid through MostrarDatagrid with argument 1.
Imports Reportes.frmReportes
Imports TxtMoneda.clsMoneda
Imports System.Data.SqlClient
Imports BD.Datos
Imports Funcion.Funciones

Partial Public Class OrdenTrabajoManoObra
    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "



#End Region


#Region "Botones"


    Private Sub cmdSolucion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSolucion.Click
        ' Each label is hidden or shown together with the box next to it.
        Me.Label24.Visible = False
        Me.TxtMoneda3.Visible = False
        Me.Label25.Visible = True
        Me.TxtMoneda4.Visible = True

        MostrarDatagrid(1)
    End Sub

#End Region

End Class
