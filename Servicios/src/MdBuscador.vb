' Opens a modal search dialog over a named table and leaves the chosen row's code, number,
' description and four extra values in this module's public fields, which the caller reads after
' Buscar_Tabla returns. Each call resets those fields to "0", stores the table and column names in
' Principal, copies the filter, grouping and extra-column options onto a BuscadoresGrilla dialog,
' and then shows it.
Option Strict Off
Option Explicit On

Module MdBuscador

    '---codigo numerico del item
    Public Campo_clave_tablas As String
    '---Codigo numerico compuesto en consultas;
    Public Campo_numero_tablas As String
    '---descripcion del item
    Public Campo_descripcion_tablas As String
    '---codigos adicionales
    Public Campo1_clave As String
    Public Campo2_clave As String
    Public Campo3_clave As String
    Public Campo4_clave As String
    ''' <summary>
    ''' Buscar_Tabla never resets campoTop, so a value set for one search is still passed to every
    ''' later search until a caller changes it.
    ''' </summary>
    Public campoTop As String = ""

    '---Buscara las tablas de datos con las que trabajara el sistema
    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        Dim B As New Servicios.BuscadoresGrilla

        ' Resetting to "0" means a cancelled dialog leaves "0" in every result field rather than
        ' the previous search's values.
        Campo_clave_tablas = CStr(0)
        Campo_numero_tablas = CStr(0)
        Campo_descripcion_tablas = CStr(0)
        Campo1_clave = CStr(0)
        Campo2_clave = CStr(0)
        Campo3_clave = CStr(0)
        Campo4_clave = CStr(0)

        ' These names go into Principal's shared members rather than onto the dialog, and they
        ' stay set after this call returns.
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla

        B.Titulo_Buscador = Titulo_Buscador
        B.sentencia_where = sentencia_where
        B.group_by = group_by
        B.having = having
        B.opCampo1 = opCampo1
        B.opCampo2 = opCampo2
        B.opCampo3 = opCampo3
        B.opCampo4 = opCampo4

        B.opCampo1Text = opCampo1Text
        B.opCampo2Text = opCampo2Text
        B.opCampo3Text = opCampo3Text
        B.opCampo4Text = opCampo4Text
        B.PrimerasPalabras = PrimerasPalabras
        B.codigotop = MdBuscador.campoTop

        ' ShowDialog blocks until the dialog closes, and only an OK result copies the selection
        ' out.
        B.ShowDialog()

        If B.DialogResult = DialogResult.OK Then

            With B.ResultadoBusqueda
                Campo_clave_tablas = .CodigoBuscar
                Campo_numero_tablas = .NumeroBuscar
                Campo_descripcion_tablas = .DescripcionBuscar
                Campo1_clave = .Campo1
                Campo2_clave = .Campo2
                Campo3_clave = .Campo3
                Campo4_clave = .Campo4

            End With
        End If
        ' Dispose runs on both the OK and the non-OK path.
        B.Dispose()

    End Sub
End Module
