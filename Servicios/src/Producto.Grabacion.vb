' Holds the save, cancel, delete, navigation, search and binding-reset actions of the product
' form. Every action works on one shared `DataTable`, `dtCodigo`, through the form's
' `BindingContext`. `cmdGrabar.Text` is the mode flag: "&Grabar" means a new record and "&Grabar
' Mod." means an edit. `Grabar` and `Cancelar` both reset that flag and end by re-enabling the
' buttons and setting `CargarDatos`. Navigation always calls `VerificarDatos`, then moves the
' position, then calls `AsignarDataBinds`, in that order.
Imports System.Data.SqlClient

Partial Public Class Producto
    Inherits System.Windows.Forms.Form


#Region " Código generado por el Diseñador de Windows Forms "
    ''' <summary>
    ''' Data-access object used for all writes. Its `Insertar`, `Modificar` and `Eliminar` each
    ''' return a `Boolean` that decides whether the form shows success or stops.
    ''' </summary>
    Private sentProducto As New SentProducto.Producto
    ''' <summary>
    ''' Set to True after every successful save, a cancel, a delete and a search that returned a
    ''' key.
    ''' </summary>
    Private CargarDatos As Boolean
    ''' <summary>
    ''' Table behind the form's `BindingContext`. Its rows carry a `codProducto` column, which is
    ''' used to find the current record after a save or a search.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Image path passed to `Insertar` and `Modificar`. After an edit is saved, `PictureBox1` is
    ''' reloaded from this path.
    ''' </summary>
    Private direccionImagen As String
    ''' <summary>
    ''' Path of a file that `Cancelar` and `LimpiarDatabinds` delete, ignoring any error.
    ''' </summary>
    Private direccionTemporal As String

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Panel0 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
#End Region


    ''' <summary>
    ''' Checks the required fields in a fixed order and stops at the first empty one. It shows the
    ''' page holding that field and focuses it. Only when all fields pass does it insert or modify,
    ''' based on the button caption. For example, if a code and a description are filled but
    ''' `TextBox19` is empty, only the supplier message appears and nothing is saved.
    ''' </summary>
    Private Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
        ElseIf TextBox19.Text.Trim = "" Then
            Mensaje("Ingrese un Proveedor")
            TextBox19.Focus()
        ElseIf TextBox4.Text.Trim = "" Then
            ' `TextBox4` to `TextBox10` live on `Panel1`, so that panel alone is made visible
            ' before focusing. The later date, discount and currency checks show `Panel2` instead.
            Mensaje("Ingrese " & PRODUCTO1)
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox4.Focus()
        ElseIf TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese " & PRODUCTO2)
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox5.Focus()
        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese " & PRODUCTO3)
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox6.Focus()
        ElseIf TextBox8.Text.Trim = "" Then
            Mensaje("Ingrese una Unidad de Medida")
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox8.Focus()
        ElseIf TextBox9.Text.Trim = "" Then
            Mensaje("Ingrese un Estado del Producto")
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox9.Focus()
        ElseIf TextBox10.Text.Trim = "" Then
            Mensaje("Ingrese un IVA")
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox10.Focus()
        ElseIf Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha de Ingreso")
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            Fecha1.Focus()
        ElseIf TextBox17.Text.Trim = "" Then
            Mensaje("Ingrese un Descuento")
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox17.Focus()
        ElseIf TextBox12.Text.Trim = "" Then
            Mensaje("Ingrese una Moneda")
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox12.Focus()
        Else

            ' Currency boxes left blank get `TextoSQL(0)` before their `TxtMonedaBase` values are
            ' read as arguments below.
            If TxtMoneda1.Text = "" Then TxtMoneda1.TextoSQL(0)
            If TxtMoneda2.Text = "" Then TxtMoneda2.TextoSQL(0)
            If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(0)
            If TxtMoneda4.Text = "" Then TxtMoneda4.TextoSQL(0)
            If TxtMoneda5.Text = "" Then TxtMoneda5.TextoSQL(0)
            If TxtMoneda6.Text = "" Then TxtMoneda6.TextoSQL(0)
            Try
                ' `Image.FromFile` keeps its source file locked until the image is disposed.
                ' Disposing here releases that lock before saving. The empty `Catch` absorbs the
                ' exception raised when no image is loaded.
                PictureBox1.Image.Dispose()
                PictureBox1.Image = Nothing
            Catch ex As Exception

            End Try
            ' The caption is the only thing that separates insert from modify. A new record passes
            ' `TextBox1.Text` as its code. Most ids come from control `Tag` values through `Val`,
            ' so a `Tag` of "15" becomes 15.
            If cmdGrabar.Text = "&Grabar" Then
                If sentProducto.Insertar(TextBox1.Text, _
                                       TextBox3.Text, _
                                       Val(TextBox19.Tag), _
                                       Val(TextBox4.Tag), _
                                       Val(TextBox5.Tag), _
                                       Val(TextBox6.Tag), _
                                       TextBox25.Text, _
                                       EmpCodigo, _
                                       TextBox7.Text, _
                                       EmpCodigo, _
                                       Val(TextBox10.Tag), _
                                       Val(TextBox8.Tag), _
                                       Val(TextBox9.Tag), _
                                       Val(TextBox12.Tag), _
                                       Val(TextBox17.Tag), _
                                       TxtConta1.Tag, _
                                       TxtConta2.Tag, _
                                       TxtConta3.Tag, _
                                       TextBox2.Text, _
                                       Fecha1.FechaCadena, _
                                       Val(CheckBox1.Checked), _
                                       TxtMoneda4.TxtMonedaBase, _
                                       TxtMoneda5.TxtMonedaBase, _
                                       TxtMoneda3.TxtMonedaBase, _
                                       TxtMoneda1.TxtMonedaBase, _
                                       TxtMoneda2.TxtMonedaBase, _
                                       0, _
                                       TextBox4.Text, _
                                       TextBox5.Text, _
                                       TextBox6.Text, _
                                       UsuCodigo, _
                                       EmpCodigo, _
                                       TxtConta4.Tag, _
                                       Val(CheckBox3.Checked), _
                                       direccionImagen) Then

                    Mensaje("Registro guardado correctamente")
                Else
                    Mensaje("El registro no se ha guardado")
                    ' On failure the method returns before the buttons are re-enabled or
                    ' `CargarDatos` is set, so the form stays in its editing state and the user
                    ' can correct it and retry.
                    Return
                End If
            Else
                ' Edits identify the row by `Val(TextBox1.Tag)` and send `TextBox1.Text` as a
                ' later argument. The constant 0 also sits in a different slot than in `Insertar`.
                ' Arguments are positional, so each list must follow its own method's parameter
                ' order.
                If sentProducto.Modificar(Val(TextBox1.Tag), _
                                       TextBox3.Text, _
                                       Val(TextBox19.Tag), _
                                       Val(TextBox4.Tag), _
                                       Val(TextBox5.Tag), _
                                       Val(TextBox6.Tag), _
                                       TextBox25.Text, _
                                       EmpCodigo, _
                                       TextBox7.Text, _
                                       EmpCodigo, _
                                       Val(TextBox10.Tag), _
                                       Val(TextBox8.Tag), _
                                       Val(TextBox9.Tag), _
                                       Val(TextBox12.Tag), _
                                       Val(TextBox17.Tag), _
                                       TxtConta1.Tag, _
                                       TxtConta2.Tag, _
                                       TxtConta3.Tag, _
                                       TextBox2.Text, _
                                       Fecha1.FechaCadena, _
                                       Val(CheckBox1.Checked), _
                                       TxtMoneda4.TxtMonedaBase, _
                                       TxtMoneda5.TxtMonedaBase, _
                                       TxtMoneda3.TxtMonedaBase, _
                                       TxtMoneda1.TxtMonedaBase, _
                                       TxtMoneda2.TxtMonedaBase, _
                                       TextBox1.Text, _
                                       TextBox4.Text, _
                                       TextBox5.Text, _
                                       TextBox6.Text, _
                                       0, _
                                       UsuCodigo, _
                                       EmpCodigo, _
                                       TxtConta4.Tag, _
                                       Val(CheckBox3.Checked), _
                                       direccionImagen) Then
                    Mensaje("Registro Modificado")
                Else
                    Mensaje("Registro No se Modifico")
                    Return
                End If
            End If
            ' Shared tail after a successful insert or edit. It mirrors `Cancelar`: the code
            ' becomes editable, the buttons return, focus goes to `cmdNuevo` and `CargarDatos` is
            ' set.
            TextBox1.ReadOnly = False
            HabilitarBotones()
            cmdNuevo.Focus()
            CargarDatos = True
            ' After an edit, the caption goes back to insert mode and `Panel6` is shown. The
            ' picture is reloaded from `direccionImagen` because it was disposed before saving.
            If cmdGrabar.Text = "&Grabar Mod." Then
                cmdGrabar.Text = "&Grabar"
                Panel6.Visible = True
                If direccionImagen <> "" Then
                    PictureBox1.Image = Image.FromFile(direccionImagen)
                Else
                    PictureBox1.Image = Nothing
                End If

            Else
                ' After an insert, the form is cleared and the data is checked again. The position
                ' moves to the last row before rebinding.
                Limpiar()
                VerificarDatos()
                Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                AsignarDataBinds()
            End If
            Dim i As Long
            ' Walks rows with a 1-based counter and compares row `i - 1`. On a match, `Exit For`
            ' leaves `i - 1` as that row's index. For example, a match in row 0 gives position 0.
            ' With no match, the loop ends with `i` equal to `Count + 1`, so the position
            ' requested is `Count`.
            For i = 1 To dtCodigo.Rows.Count
                If dtCodigo.Rows(i - 1)("codProducto") = Campo_clave_tablas Then
                    Exit For
                End If
            Next
            Me.BindingContext(dtCodigo).Position = i - 1
        End If

    End Sub

    ''' <summary>
    ''' Drops the pending insert or edit without calling the data service. An edit is undone by
    ''' rebinding the current row. A new record is undone by clearing the form and checking the data
    ''' again.
    ''' </summary>
    Private Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBinds()
        Else
            Limpiar()
            VerificarDatos()
        End If
        Try
            ' The `Try` absorbs any exception from `File.Delete`, so cancelling never fails over
            ' the temporary file.
            System.IO.File.Delete(direccionTemporal)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record whose id is in `TextBox1.Tag` after a Yes/No confirmation. Besides the
    ''' id, it passes the description, code and related texts, plus the user and company codes.
    ''' Focus returns to `cmdNuevo` in every case.
    ''' </summary>
    Private Sub Eliminar()
        ' `Nothing` compared with a `Double` is 0. So a `Tag` with no numeric value skips the
        ' confirmation, and nothing is deleted.
        If Val(TextBox1.Tag) = Nothing Then

        Else

            Select Case MsgBox("¿Está seguro de eliminar este registro?", vbYesNo + vbQuestion, "Productos")
                Case MsgBoxResult.Yes
                    If sentProducto.Eliminar(Val(TextBox1.Tag), _
                                        TextBox2.Text, _
                                        TextBox1.Text, _
                                        TextBox3.Text, _
                                        TextBox4.Text, _
                                       TextBox5.Text, _
                                        TextBox6.Text, _
                                        UsuCodigo, _
                                       EmpCodigo) Then
                        ' After a successful delete, the form is cleared and the data checked
                        ' again. The `MsgBox` confirmation only has a Yes branch, so No does
                        ' nothing.
                        Limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        Mensaje("Registro Eliminado")
                    Else
                        Mensaje("Registro no fue Eliminado")
                    End If

            End Select
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Moves to the first row. `VerificarDatos` runs before the position changes and
    ''' `AsignarDataBinds` after it, the same order all four navigation methods use.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Private Sub Anterior()
        VerificarDatos()
        ' Moves one row back from the current `BindingContext` position. No bounds check is made
        ' here.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        ' Moves one row forward from the current `BindingContext` position. No bounds check is
        ' made here.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        ' The last row's index is `Count - 1`, so with 10 rows the position becomes 9.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared search over products joined to their family, limited to family 1. It lists
    ''' description, code, barcode, original code and the entry date formatted with SQL Server style
    ''' 103. The filter text ends at "P.CODEMPRESA=" and supplies no value for it. The chosen key
    ''' comes back in `Campo_clave_tablas`.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("PRODUCTOS P INNER JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA", _
                     "P.DESPRODUCTO", _
                     "P.CODPRODUCTO", _
                     "P.CODIGOBARRA", _
                     "Buscar Repuestos", _
                     "F.CODFAMILIA = 1 AND P.CODEMPRESA=", _
                     "", _
                     "", _
                     "P.CODIGOORIGINAL", _
                     "Código Original", _
                     "CONVERT(VARCHAR, P.FECHAINGRESO, 103)", _
                     "Ingreso", _
                     "", _
                     "", _
                     "", _
                     "", _
                     "")
        ' A key of 0 loads nothing. Otherwise the key is stored in `TextBox1.Tag` so that
        ' `Eliminar` and `Modificar` use it, and the record is bound by that id.
        If CDbl(Campo_clave_tablas) <> 0 Then
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Campo_clave_tablas))
            CargarDatos = True
        End If
        Dim i As Long
        ' Same row search as in `Grabar`. It keeps the `BindingContext` position in step with the
        ' record just bound by key. It runs even when the key is 0.
        For i = 1 To dtCodigo.Rows.Count
            If dtCodigo.Rows(i - 1)("codProducto") = Campo_clave_tablas Then
                Exit For
            End If
        Next
        Me.BindingContext(dtCodigo).Position = i - 1
    End Sub
    ''' <summary>
    ''' Removes the bindings from the form and from each bound control, including labels, check
    ''' boxes, the date, the currency and accounting boxes, and the picture. Adding a second
    ''' `Binding` for the same property of a control raises an `ArgumentException`, so clearing them
    ''' first lets them be added again. `Fecha1` is redrawn right after its bindings are removed.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox19.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtConta1.DataBindings.Clear()
        TxtConta2.DataBindings.Clear()
        TxtConta3.DataBindings.Clear()
        TxtConta4.DataBindings.Clear()
        Label8.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label14.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label24.DataBindings.Clear()
        Label25.DataBindings.Clear()
        Label34.DataBindings.Clear()
        Label40.DataBindings.Clear()
        Label42.DataBindings.Clear()
        Label74.DataBindings.Clear()
        Label75.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label36.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        CheckBox3.DataBindings.Clear()
        PictureBox1.DataBindings.Clear()
        Try
            ' The temporary file is deleted here as in `Cancelar`, with any exception ignored.
            System.IO.File.Delete(direccionTemporal)
        Catch ex As Exception

        Finally

        End Try

    End Sub

End Class
