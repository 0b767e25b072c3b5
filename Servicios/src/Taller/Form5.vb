Imports Servicios
Imports System.Data.Odbc
Imports CrystalDecisions.CrystalReports.Engine
Namespace Global.Taller
Public Class Form5

    Private Sub Form5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub Form5_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Detach the report from the viewer before closing and disposing it, so the viewer never
        ' holds a disposed document.
        Dim rpt As ReportDocument = TryCast(CrystalReportViewer2.ReportSource, ReportDocument)
        CrystalReportViewer2.ReportSource = Nothing
        If rpt IsNot Nothing Then
            rpt.Close()
            rpt.Dispose()
        End If
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts as Nothing; VB string comparison treats Nothing as equal to Space(0), so the
        ' first clause added gets no leading " and ".
        Dim filtro As String = Nothing
        Call AbreConexion(True)

        ' Loads every row of Auto_servicio; narrowing happens later through the report's selection
        ' formula, not in SQL.
        Dim da_autotaller As OdbcDataAdapter = New OdbcDataAdapter("Select * from Auto_servicio", cApp.cnnBdD)
        Dim MyDataSet As DataSet = New DataSet()
        da_autotaller.Fill(MyDataSet, "Auto_servicio")

        Dim ipt As ImprimePlacas = New ImprimePlacas()

        ipt.SetDataSource(MyDataSet.Tables("Auto_servicio"))

        If Form3.TextBox1.Text <> Space(0) Then
            ' Single quotes are doubled so the text stays inside the formula literal, e.g. L'Auto
            ' becomes 'L''Auto'.
            filtro = "{table.Clave}='" & Replace(Form3.TextBox1.Text, "'", "''") & "'"
        End If

        If Form3.TextBox3.Text <> Space(0) Then
            If filtro <> Space(0) Then
                filtro += " and " 'concatenar con un espacio
            End If
            ' Crystal's "in" matches when the typed text occurs inside the field; with Clave A1
            ' and marca Ford the formula reads {table.Clave}='A1' and 'Ford' in {table.Marcas}.
            filtro += "'" & Replace(Form3.TextBox3.Text, "'", "''") & "' in  {table.Marcas} "
        End If

        If Form3.TextBox4.Text <> Space(0) Then
            If filtro <> Space(0) Then
                filtro += " and " 'concatenar con un espacio
            End If
            filtro += "'" & Replace(Form3.TextBox4.Text, "'", "''") & "' in  {table.subMarca} "
        End If

        If Form3.TextBox5.Text <> Space(0) Then
            If filtro <> Space(0) Then
                filtro += " and " 'concatenar con un espacio
            End If
            filtro += "'" & Replace(Form3.TextBox5.Text, "'", "''") & "' in  {table.Modelo} "
        End If

        If Form3.TextBox6.Text <> Space(0) Then
            If filtro <> Space(0) Then
                filtro += " and " 'concatenar con un espacio
            End If
            filtro += "'" & Replace(Form3.TextBox6.Text, "'", "''") & "' in  {table.Neconomico} "
        End If


        CrystalReportViewer2.ReportSource = ipt
        ' When every search field is empty, filtro stays Nothing and the viewer shows all rows.
        CrystalReportViewer2.SelectionFormula = filtro

    End Sub

End Class
End Namespace
