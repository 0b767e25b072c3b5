' Manages the supplier form's panels, its supplier report, the zone combo box and the read-only
' contacts grid. Whenever any panel's visibility changes, the matching navigation button is
' redrawn in bold or regular type. The report is fed from a dataset built on a schema file found
' from the application path. Contacts and zones are reloaded into the shared tables dtContacto and
' dtZona, so both tables must already exist before cargadetalle or CargarZona runs, since each
' reads Rows.Count first.
Option Explicit On 
Imports Funcion
Imports BD
Imports SentProiveedor
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridTextBoxColumn
Partial Public Class Proveedor
    Inherits System.Windows.Forms.Form
    Dim sentProveedor As New SentProiveedor.Proveedor
    Private dtZona As DataTable
    ''' <summary>
    ''' Set by a right-click on the report button: 1 when the user types "2", otherwise 0.
    ''' </summary>
    Private tipo As Integer
    Private dtContacto As DataTable

    Friend WithEvents cmdVistaPrevia As System.Windows.Forms.Button
    Friend WithEvents cmdIdentificacion As System.Windows.Forms.Button
    Friend WithEvents cmdUbicacion As System.Windows.Forms.Button
    Friend WithEvents cmdObservacion As System.Windows.Forms.Button
    Friend WithEvents cmdVentas As System.Windows.Forms.Button

    ''' <summary>
    ''' One handler serves all five panels and re-checks every panel on each change, so the button
    ''' of whichever panel is visible ends up bold and all the others regular. Each run creates a
    ''' new Font for all five buttons.
    ''' </summary>
    Private Sub Panel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.VisibleChanged, Panel2.VisibleChanged, Panel0.VisibleChanged, Panel1.VisibleChanged, Panel4.VisibleChanged

        If Panel0.Visible Then
            cmdVistaPrevia.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdVistaPrevia.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

        If Panel1.Visible Then
            cmdIdentificacion.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdIdentificacion.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

        If Panel2.Visible Then
            cmdUbicacion.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdUbicacion.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

        If Panel3.Visible Then
            cmdVentas.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdVentas.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

        If Panel4.Visible Then
            cmdObservacion.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        Else
            cmdObservacion.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

    End Sub

    Private Sub infProveedor()
        Dim AppPath As String
        Dim fSistema As New Funcion.Sistema
        Dim sentInformes As New SentInformes.Informes
        Dim frm As New VerInformes
        Dim esquema As System.Data.DataSet
        Dim informe As Reportes.infProveedor
        AppPath = fSistema.AppPath(False)
        Dim dato As String
        Try
            ' Drops a trailing "bin" folder. For example "C:\App\bin" has length 10 and ends in
            ' "bin", so Substring(0, 6) gives "C:\App", removing the backslash as well. The Try
            ' has no Catch, so if the path has fewer than three characters the Substring exception
            ' still propagates.
            dato = AppPath.Substring(AppPath.Length - 3, 3)
            If dato = "bin" Then
                AppPath = AppPath.Substring(0, AppPath.Length - 4)
            End If
        Finally
        End Try


        AppPath = AppPath & "\Dsinforme.xsd"

        frm = New VerInformes
        informe = New Reportes.infProveedor
        frm.MyCrystalReportViewer1.DisplayGroupTree = frm.MyCrystalReportViewer1.DisplayGroupTree

        ' The dataset is built from the schema path plus the current company and branch codes and
        ' descriptions, then bound to the report.
        esquema = sentInformes.InfProveedor(AppPath, EmpCodigo, EmpDescripcion, SucCodigo, SucDescripcion, "")
        informe.SetDataSource(esquema)
        frm.MyCrystalReportViewer1.ReportSource = informe
        frm.WindowState = FormWindowState.Maximized
        ' ShowDialog blocks until the viewer window is closed, and only then is the form disposed.
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdReporte.MouseDown
        Dim dato As String
        ' Only the right button prompts. Any answer other than "2", including a cancelled or empty
        ' input, selects order 0.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            dato = InputBox("Ingrese el orden del reporte" + vbCrLf + "1 Orden Alfabético" + vbCrLf + "2 Orden Numerico")
            If dato = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub
    Private Sub CargarZona()
        ' dtZona must already be non-null here. The cleared table is then replaced by a new one
        ' from sentProveedor.Zona.
        If dtZona.Rows.Count > 0 Then
            dtZona.Rows.Clear()
        End If
        dtZona = sentProveedor.Zona(EmpCodigo)
        FlatComboBox1.DataSource = dtZona
        FlatComboBox1.ValueMember = "CODIGO"
        FlatComboBox1.DisplayMember = "DESCRIPCION"
    End Sub
    Private Sub cargadetalle()
        Dim ds As New System.Data.DataSet

        If dtContacto.Rows.Count > 0 Then
            dtContacto.Rows.Clear()
        End If
        ' Contacts are loaded only when Validar_Tabla reports more than zero contacts for the
        ' supplier in TextBox1.Tag and the current company. The grid style is applied in both
        ' branches.
        If sentFuncion.Validar_Tabla("CODNOMBRECONTACTO", "NOMBRECONTACTO", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo) > 0 Then
            dtContacto = sentProveedor.CargoContacto(TextBox1.Tag, EmpCodigo)
            dgcontacto.DataSource = dtContacto
            Call MakeTableStyle()
        Else
            Call MakeTableStyle()
        End If

    End Sub
    Private Sub MakeTableContacto()
        ' Gives dtContacto an empty table with Int64 CODIGO, NOMBRE and CARGO columns, so
        ' cargadetalle can safely read and clear its rows.
        dtContacto = New DataTable("dtContacto")
        dtContacto.Clear()

        Dim cod As New DataColumn("CODIGO", GetType(System.Int64))
        dtContacto.Columns.Add(cod)

        Dim nomb As New DataColumn("NOMBRE", GetType(System.String))
        dtContacto.Columns.Add(nomb)

        Dim cargo As New DataColumn("CARGO", GetType(System.String))
        dtContacto.Columns.Add(cargo)
    End Sub
    Private Sub MakeTableStyle()
        Dim myTableStyle As New System.Windows.Forms.DataGridTableStyle
        ' The style takes effect only when the grid's bound table is named "CONTACTO".
        myTableStyle.MappingName = "CONTACTO"

        myTableStyle.HeaderBackColor = Color.DarkSeaGreen
        myTableStyle.HeaderForeColor = Color.White

        Dim csCODIGO As New System.Windows.Forms.DataGridTextBoxColumn
        '----------------------------------------------------
        csCODIGO.MappingName = "Codigo"
        csCODIGO.HeaderText = "CODIGO"
        csCODIGO.Width = 80

        Dim csNOMBRE As New System.Windows.Forms.DataGridTextBoxColumn
        '----------------------------------------------------
        csNOMBRE.MappingName = "Nombre"
        csNOMBRE.HeaderText = "NOMBRE"
        csNOMBRE.Width = 350

        Dim csCARGO As New System.Windows.Forms.DataGridTextBoxColumn
        '----------------------------------------------------
        csCARGO.MappingName = "Cargo"
        csCARGO.HeaderText = "CARGO"
        ' The three columns total 80 + 350 + 239 = 669 pixels.
        csCARGO.Width = 239

        '----------------------------------------------------
        myTableStyle.GridColumnStyles.Add(csCODIGO)
        myTableStyle.GridColumnStyles.Add(csNOMBRE)
        myTableStyle.GridColumnStyles.Add(csCARGO)
        ' Clearing first prevents a second style with the same MappingName, which the collection
        ' would reject with an exception on repeated loads.
        dgcontacto.TableStyles.Clear()
        dgcontacto.TableStyles.Add(myTableStyle)
        dgcontacto.ReadOnly = True
    End Sub

End Class
