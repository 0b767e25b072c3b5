' Stands in for the report engine's viewer control (CrystalDecisions.Windows.Forms). Setting
' ReportSource to a report document shows the report's data: one read-only grid per table, on its
' own tab. The other properties are the ones the designers set; they are kept and change nothing.
Namespace Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private _reportSource As Object
        Private ReadOnly _pestanas As New TabControl

        Public Sub New()
            _pestanas.Dock = DockStyle.Fill
            Controls.Add(_pestanas)
        End Sub

        Public Property ActiveViewIndex() As Integer
        Public Property DisplayGroupTree() As Boolean = True
        Public Property DisplayToolbar() As Boolean = True
        Public Property SelectionFormula() As String = ""
        Public Property ViewTimeSelectionFormula() As String = ""

        Public Property ReportSource() As Object
            Get
                Return _reportSource
            End Get
            Set(ByVal value As Object)
                _reportSource = value
                _pestanas.TabPages.Clear()
                If TypeOf value Is CrystalReports.Engine.ReportDocument Then
                    For Each tabla As DataTable In CType(value, CrystalReports.Engine.ReportDocument).Tablas()
                        Dim grilla As New DataGridView
                        grilla.Dock = DockStyle.Fill
                        grilla.ReadOnly = True
                        grilla.AllowUserToAddRows = False
                        grilla.AllowUserToDeleteRows = False
                        grilla.DataSource = tabla
                        Dim pagina As New TabPage(tabla.TableName)
                        pagina.Controls.Add(grilla)
                        _pestanas.TabPages.Add(pagina)
                    Next
                End If
            End Set
        End Property
    End Class

End Namespace
