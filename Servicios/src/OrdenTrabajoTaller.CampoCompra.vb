' Restricts and routes keyboard input on the purchase field (TextBox15) and a date field (Fecha3)
' of a work-order form. Enter moves focus along, from Fecha3 to TextBox15 and from TextBox15 to
' TextBox20. An asterisk in TextBox15 opens a lookup of up to 50 purchases joined to their receipt
' type and supplier. The chosen purchase key is kept in TextBox15.Tag and its number in
' TextBox15.Text.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms

Partial Public Class OrdenTrabajoTaller
    Inherits System.Windows.Forms.Form

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub

    Private Sub Label23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label23.Click

    End Sub


    Private Sub Label19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.Click

    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Label26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label26.Click

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub


    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim StringCadena As Object
        Dim KeyAscii As Short = Asc(e.KeyChar)


        ' Only backspace (8), Enter (13), space and asterisk pass; typing "5" gives InStr 0, so
        ' KeyAscii becomes 0 and the key is swallowed.
        StringCadena = Chr(8) & Chr(13) & " *"

        If InStr(CStr(StringCadena), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter keeps KeyAscii at 13, so it is not marked handled after moving focus.
            If KeyAscii = 13 Then
                TextBox20.Focus()
            End If
        End If

        ' The asterisk (42) passed the filter above, so it reaches this branch; campoTop is set
        ' before Buscar_Tabla and read back afterwards through Campo_clave_tablas and
        ' Campo_numero_tablas.
        If KeyAscii = 42 Then
            campoTop = " TOP 50 "
            Buscar_Tabla("TIPOCOMPROBANTE TC, COMPRAS C, PROVEEDOR P", "RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA)", "C.CODCOMPRA", "RTRIM(C.NUMCOMPRA)", "Buscar Compras", "TC.CODCOMPROBANTE = C.CODCOMPROBANTE AND C.CODPROVEEDOR = P.CODPROVEEDOR /*AND  C.ESTADO IS NULL*/ AND  C.CODEMPRESA = ", "", "", "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "Proveedor", "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", "Fecha", "RTRIM(ISNULL(C.NROORDEN,0))", "Orden Pago", "", "", "")
            ' A zero key leaves the field's previous Tag and Text unchanged.
            If Not Campo_clave_tablas = 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
            End If
            ' Zeroing keeps the asterisk itself out of the text box.
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Reset on every keypress, so the TOP 50 value lasts only for the lookup above.
        campoTop = ""
    End Sub
    Private Sub Fecha3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        ' Fecha3 accepts only characters found in Principal.StringCadena.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated

        ' An emptied box drops the key left by an earlier lookup.
        If TextBox15.Text = "" Then
            TextBox15.Tag = 0
        End If

    End Sub


End Class
