' Holds the application's global session state and drives startup. Main first checks that the
' executable's last-write time matches the update date stored in the database, then shows the
' login dialog. It then reads the machine IP from an XML file beside the executable and loads the
' company's configuration row into the public string fields. Finally it opens the MDI window if
' login set Entrar. AsignarEventos and ActualizaFormulario later apply the TAMANO and CONCOLOR
' values to form controls, and Mensaje routes notices through the MDI window's popup. The loaders
' share the module-level reader dr, so each one closes it before the next runs.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Xml

Module Principal

    Public UsuCodigo As Long
    Public UsuDescripcion As String
    Public UsuNivel As Integer
    Public UsuPassword As String

    ''' <summary>
    ''' VerificaVersion forces EmpCodigo to 1 before login; after that it keys
    ''' CargarConfiguraciones, CargarParametrosContables, VerificarModulos and the report object.
    ''' </summary>
    Public EmpCodigo As Long
    Public EmpDescripcion As String

    Public SucCodigo As Long
    Public SucDescripcion As String

    Public nomImpresora As String

    ''' <summary>
    ''' Set only by Configuraciones from the IpMaquina key of the Usuario section; stays Nothing if
    ''' that key is absent.
    ''' </summary>
    Public IpMaquina As String

    'Variables globales para buscar en la base de datos
    Public CodigoBus As String
    Public NumCodigoBus As String
    Public DescripcionBus As String
    Public NombretablaBus As String

    'Variable que indica si el usuario puede ingresar al sistema
    Public Entrar As Long = 0
    Public CodBuscar As Long
    Public CodBuscarCuenta As Long
    Public NumBuscarCuenta As Long

    'Variables globales
    Public DesModulo As String
    ''' <summary>
    ''' Stored as the string "12" through implicit conversion; VerificarModulos passes it to
    ''' Validar_Tabla as the NUMSISTEMAS value to look up.
    ''' </summary>
    Public NumSistemas As String = 12 'Total de sistemas asignados
    Public ModuloCodigo As String

    'Variable se utiliza para saber en que sistema se encuentra
    Public sistema As String


    ''' <summary>
    ''' VerificaVersion uses this first instance; Main replaces it with a new one once login
    ''' succeeds.
    ''' </summary>
    Public funcion As Funcion.Funcion = New Funcion.Funcion
    Public informe As SentInformes.Informes
    Dim Acceso As Acceso
    ''' <summary>
    ''' Assigned only in Main after a successful login, so ActualizaFormulario, and Mensaje without
    ''' a popup argument, need it to be set first.
    ''' </summary>
    Public MDI As MDIServicios
    Public Ver As VerInformes
    Public reporte As Object

    Public CodSistema As Long


    Public CUEDIFCAMPAGO As String
    Public NUMCUEDIFCAMPAGO As String
    Public DESCUEDIFCAMPAGO As String
    Public CUEDIFCAMCOBRO As String
    Public NUMCUEDIFCAMCOBRO As String
    Public DESCUEDIFCAMCOBRO As String


    ''' <summary>
    ''' Every configuration value below is kept as a string exactly as read from the configuration
    ''' row; callers convert as needed.
    ''' </summary>
    Public CANDECIMALESIMPORTE As String

    Public CANDECIMALESCANTIDAD As String

    Public MONEDA1 As String
    Public MONEDA2 As String

    Public PRODUCTO1 As String
    Public PRODUCTO2 As String
    Public PRODUCTO3 As String
    Public PRODUCTO4 As String
    Public PRODUCTO5 As String

    Public CALCIVA As String
    Public CALCDESC As String
    Public PORCENDESC As String
    Public COSTOPP As String
    Public COSTOUC As String

    'Color de Letras
    Public CONCOLOR1 As String
    Public CONCOLOR2 As String
    Public CONCOLOR3 As String
    Public CONCOLOR4 As String
    Public CONCOLOR5 As String
    Public CONCOLOR6 As String
    Public CONCOLOR7 As String
    Public CONCOLOR8 As String
    Public CONCOLOR9 As String
    Public CONCOLOR10 As String
    'Tamano de Letras
    Public TAMANO1 As String
    Public TAMANO2 As String
    Public TAMANO3 As String
    Public TAMANO4 As String
    Public TAMANO5 As String
    Public TAMANO6 As String

    'Formato de Fecha
    Public FORMATOFECHA As String
    'fecha de apertura de la gestion
    Public FECGRA As String


    'Configuraciones de los ASIENTOS
    Public CONCOMPRAS As String
    Public CONVENTAS As String
    Public CONCAJA As String
    Public CONCOBROS As String
    Public CONPAGOS As String
    Public CONBANCOS As String
    Public CONDEVO As String
    Public CONTRANSFER As String
    Public CONAJUSTE As String
    Public CONTARJE As String
    Public CONNDEBITO As String
    Public CONNCREDITO As String
    Public CONRETENPRO As String
    Public CONRETENCLI As String


    'Configuracion de Cuentas basicas
    Public CUENTAMERCADERIA As String
    Public CUENTACOSTO As String
    Public CUENTAVENTA As String
    Public CUENTAPROVEEDOR As String
    Public CUENTACLIENTE As String

    Public AUDITAR As Byte

    '****************************************************
    'VERIFICAR SI EL SISTEMA ESTA EN LA ULTIMA VERSION
    '****************************************************

    'Aqui se define un nombre privado para la clase
    Dim encryp As New ClassLibrary1.ClassEncryp
    'Nombre de la clave secreta
    Const sSecretKey As String = "Password"
    ''' <summary>
    ''' Main continues past the version check only when VerificaVersion leaves this True.
    ''' </summary>
    Public Verifica As Boolean = False

    Public StringCadena As String = ",.-; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@0123456789*" & Chr(8) & vbCr & " "                   'string para descartar palabras

    Public funcion1 As Funcion.Funcion = New Funcion.Funcion

    Dim sentconfiguracion As New SentConfiguracion.Configuracion

    Public Cadenas As Funcion.Cadenas


    ''' <summary>
    ''' Shared by every loader in the module; each assigns a fresh reader and closes it in its
    ''' Finally block.
    ''' </summary>
    Dim dr As SqlDataReader
    Dim SentParametros As New SentParametros.ConParametros

    ''' <summary>
    ''' Set once when the module is first touched; the Date is converted to text using the current
    ''' culture's format.
    ''' </summary>
    Public fechaLogin As String = Date.Now

    ''' <summary>
    ''' Order matters: version check, modal login, XML settings, then database configuration for
    ''' EmpCodigo, and the MDI window only if login succeeded.
    ''' </summary>
    Public Sub Main()
        VerificaVersion()

        'Si su version no es la actual salir del sistema pues
        'no podra ser ejecutado mientras no actualice el sistema
        If Verifica = False Then
            Exit Sub
        End If

        ' The modal login dialog is expected to set Entrar; it is disposed as soon as it closes.
        Acceso = New Acceso
        Acceso.ShowDialog()
        Acceso.Dispose()

        'Cargar configuracion
        Configuraciones()

        CargarConfiguraciones()

        ' End terminates the process at once when login did not grant entry.
        If Entrar = 0 Then
            End
        Else
            funcion = New Funcion.Funcion
            informe = New SentInformes.Informes
            MDI = New MDIServicios
            ' The report object receives the company before the main window opens.
            informe.empCodigo = EmpCodigo
            informe.empDescripcion = EmpDescripcion
            ' ShowDialog blocks until the main window closes; Main then returns and the
            ' application ends.
            MDI.ShowDialog()
            MDI.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Reads every row the query returns, so with several rows the last one wins. Any exception is
    ''' swallowed, so the fields assigned before the failure keep their new values and the rest keep
    ''' their old ones.
    ''' </summary>
    Sub CargarConfiguraciones()
        Try
            dr = sentconfiguracion.BuscarConfiguracion(EmpCodigo)
            Try
                While dr.Read
                    ' A DBNull column cannot convert to String and throws; the inner Catch
                    ' swallows it, skipping all later assignments for that row.
                    MONEDA1 = dr.Item("MONEDA1")
                    MONEDA2 = dr.Item("MONEDA2")
                    CANDECIMALESIMPORTE = dr.Item("CANDECIMALESIMPORTE")
                    CANDECIMALESCANTIDAD = dr.Item("CANDECIMALESCANTIDAD")
                    FORMATOFECHA = dr.Item("FORMATOFECHA")
                    PRODUCTO1 = dr.Item("PRODUCTO1")
                    PRODUCTO2 = dr.Item("PRODUCTO2")
                    PRODUCTO3 = dr.Item("PRODUCTO3")
                    PRODUCTO4 = dr.Item("PRODUCTO4")
                    PRODUCTO5 = dr.Item("PRODUCTO5")
                    CALCIVA = dr.Item("CALCIVA")
                    CALCDESC = dr.Item("CALCDESC")
                    COSTOPP = dr.Item("COSTOPP")
                    CONCOLOR1 = dr.Item("COLOR1")
                    CONCOLOR2 = dr.Item("COLOR2")
                    CONCOLOR3 = dr.Item("COLOR3")
                    CONCOLOR4 = dr.Item("COLOR4")
                    CONCOLOR5 = dr.Item("COLOR5")
                    CONCOLOR6 = dr.Item("COLOR6")
                    CONCOLOR7 = dr.Item("COLOR7")
                    CONCOLOR8 = dr.Item("COLOR8")
                    CONCOLOR9 = dr.Item("COLOR9")
                    CONCOLOR10 = dr.Item("COLOR10")
                    TAMANO1 = dr.Item("TAMANO1")
                    TAMANO2 = dr.Item("TAMANO2")
                    TAMANO3 = dr.Item("TAMANO3")
                    TAMANO4 = dr.Item("TAMANO4")
                    TAMANO5 = dr.Item("TAMANO5")
                    TAMANO6 = dr.Item("TAMANO6")

                    'configuraciones de asientos
                    CONCOMPRAS = dr.Item("CONCOMPRAS")
                    CONVENTAS = dr.Item("CONVENTAS")
                    CONCAJA = dr.Item("CONCAJA")
                    CONCOBROS = dr.Item("CONCOBROS")
                    CONPAGOS = dr.Item("CONPAGOS")
                    CONBANCOS = dr.Item("CONBANCOS")
                    CONDEVO = dr.Item("CONDEVO")
                    CONTRANSFER = dr.Item("CONTRANSFER")
                    CONAJUSTE = dr.Item("CONAJUSTE")

                    CONTARJE = dr.Item("CONTARJE")
                    CONNDEBITO = dr.Item("CONNDEBITO")
                    CONNCREDITO = dr.Item("CONNCREDITO")
                    CONRETENPRO = dr.Item("CONRETENPRO")
                    CONRETENCLI = dr.Item("CONRETENCLI")

                    'Cargando las cuentas base
                    CUEDIFCAMPAGO = dr.Item("CUEDIFCAMPAGO")
                    CUEDIFCAMCOBRO = dr.Item("CUEDIFCAMCOBRO")
                    ' Column names differ from the field names here: NUMDIFCAMPAGO feeds
                    ' NUMCUEDIFCAMPAGO, DESDIFCAMPAGO feeds DESCUEDIFCAMPAGO, and likewise for
                    ' COBRO.
                    NUMCUEDIFCAMPAGO = dr.Item("NUMDIFCAMPAGO")
                    NUMCUEDIFCAMCOBRO = dr.Item("NUMDIFCAMCOBRO")
                    DESCUEDIFCAMPAGO = dr.Item("DESDIFCAMPAGO")
                    DESCUEDIFCAMCOBRO = dr.Item("DESDIFCAMCOBRO")
                End While
            Catch ex As Exception
            Finally
                ' The reader is closed even after a swallowed error, so dr can be reused by the
                ' next loader.
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, not deeper descendants, matching by exact type
    ''' name, so subclasses with other names are left alone. Sizes come from TAMANO1-4 via CDbl plus
    ''' 0.25; for example, "8" becomes 8.25 points. A non-numeric size throws, uncaught, out of this
    ''' method.
    ''' </summary>
    Public Sub AsignarEventos(ByVal elControl As Control)
        Dim CtrFrm As Control 'Variable para tomar cada control del formulario
        Dim Funcion As New Funcion.Funcion

        Dim TamanoLetra1 As Single
        Dim TamanoLetra2 As Single
        Dim TamanoLetra3 As Single
        Dim TamanoLetra4 As Single

        'Convertir el tamaño de letras a tipo single
        TamanoLetra1 = CDbl(Principal.TAMANO1) + 0.25
        TamanoLetra2 = CDbl(Principal.TAMANO2) + 0.25
        TamanoLetra3 = CDbl(Principal.TAMANO3) + 0.25
        TamanoLetra4 = CDbl(Principal.TAMANO4) + 0.25

        'Recorrido de los controles para cambiar tamaño y ancho 
        'de letras

        For Each CtrFrm In elControl.Controls


            ' Input controls (text, date, amount, combo) take size and colour group 1; colour
            ' components come from Funcion.ColorRed/Green/Blue of the CONCOLOR string.
            If CtrFrm.GetType().Name = "TextBox" Or CtrFrm.GetType().Name = "Fecha" Or CtrFrm.GetType().Name = "TxtConta" Or CtrFrm.GetType().Name = "TxtMoneda" Or CtrFrm.GetType().Name = "ComboBox" Or CtrFrm.GetType().Name = "FlatComboBox" Then
                CtrFrm.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, 0)
                CtrFrm.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR1), Funcion.ColorGreen(CONCOLOR1), Funcion.ColorBlue(CONCOLOR1))
            End If

            ' Labels, containers, radio buttons and grids take group 2.
            If CtrFrm.GetType().Name = "Label" Or CtrFrm.GetType().Name = "GroupBox" Or CtrFrm.GetType().Name = "RadioButton" Or CtrFrm.GetType().Name = "Panel" Or CtrFrm.GetType().Name = "DataGrid" Then
                CtrFrm.Font = New Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, 0)
                CtrFrm.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR2), Funcion.ColorGreen(CONCOLOR2), Funcion.ColorBlue(CONCOLOR2))
            End If

            ' Check boxes take group 4.
            If CtrFrm.GetType().Name = "CheckBox" Or CtrFrm.GetType().Name = "FlatCheckBox" Then
                CtrFrm.Font = New Font("Microsoft Sans Serif", TamanoLetra4, FontStyle.Regular, GraphicsUnit.Point, 0)
                CtrFrm.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR4), Funcion.ColorGreen(CONCOLOR4), Funcion.ColorBlue(CONCOLOR4))
            End If

            ' Buttons take group 3.
            If CtrFrm.GetType().Name = "Button" Then
                CtrFrm.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, 0)
                CtrFrm.ForeColor = Color.FromArgb(Funcion.ColorRed(CONCOLOR3), Funcion.ColorGreen(CONCOLOR3), Funcion.ColorBlue(CONCOLOR3))
            End If

            ' A Fecha control also received the group 1 font above. Its separator is the third
            ' character of FORMATOFECHA, so "dd/MM/yyyy" gives "/". A format shorter than three
            ' characters makes Substring throw.
            If CtrFrm.GetType().Name = "Fecha" Then
                CType(CtrFrm, Fecha.Fecha).Separador = FORMATOFECHA.Substring(2, 1)
                CtrFrm.Refresh()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Covers two levels per MDI child: the form's own children, then the children of each of
    ''' those, so controls inside a GroupBox or Panel are styled but anything nested deeper is not.
    ''' </summary>
    Public Sub ActualizaFormulario()
        'actualiza el formulario
        Dim i, k As Integer
        For i = 0 To MDI.MdiChildren.Length - 1
            AsignarEventos(CType(MDI.MdiChildren(i), Control))
            For k = 0 To CType(MDI.MdiChildren(i), Control).Controls.Count - 1
                AsignarEventos(CType(MDI.MdiChildren(i), Control).Controls(k))
            Next
        Next
    End Sub

    ''' <summary>
    ''' A message of "0" means nothing to show. Otherwise the given popup, or MDI.WinPopup1 when
    ''' none is passed, gets a fixed title, the text, auto show and hide, and the WinPopupGosth
    ''' effect at speed 25.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String, Optional ByRef win As WinPopup.WinPopup = Nothing)


        If mensaje_desplegar = "0" Then
            Exit Sub
        Else

            If win Is Nothing Then

                MDI.WinPopup1.WinPopupTitulo = "ElriVo"
                MDI.WinPopup1.WinPopupMensaje = mensaje_desplegar
                MDI.WinPopup1.WinPopupAutoHide = True
                MDI.WinPopup1.WinPopupGosthSpeed = 25
                MDI.WinPopup1.WinPopupAutoShow = True
                MDI.WinPopup1.WinPopupGosth = True

            Else

                win.WinPopupTitulo = "ElriVo"
                win.WinPopupMensaje = mensaje_desplegar
                win.WinPopupAutoHide = True
                win.WinPopupGosthSpeed = 25
                win.WinPopupAutoShow = True
                win.WinPopupGosth = True

            End If


        End If

    End Sub

    ''' <summary>
    ''' Tries a known color name first. Otherwise it parses the text as hexadecimal ARGB: "FF0000FF"
    ''' parses to -16776961, which is opaque blue, while six digits such as "FF0000" leave alpha at
    ''' 0. If parsing fails, the unknown named color from FromName is returned.
    ''' </summary>
    Public Function ColorDesdeNombre(ByVal nombre As String) As Color
        Dim Resultado As Color = Color.FromName(nombre)
        Dim Argb As Integer
        If Not Resultado.IsKnownColor AndAlso Integer.TryParse(nombre, Globalization.NumberStyles.HexNumber, Nothing, Argb) Then
            Resultado = Color.FromArgb(Argb)
        End If
        Return Resultado
    End Function

    ''' <summary>
    ''' Reads the XML file in the executable's folder. A missing file, a missing configuration or
    ''' Usuario element, or an add node without key or value throws out of this method, and Main
    ''' does not catch it.
    ''' </summary>
    Public Sub Configuraciones()
        'PASO 1: Obtiene a donde apunta la carpeta
        Dim laruta As String
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        laruta = ensamblado.Location
        'Obtiene a donde apunta el directorio
        Dim archivo As IO.FileInfo
        'Paso 3: Obtiene el archivo que trata de apuntar
        archivo = New IO.FileInfo(System.IO.Path.GetDirectoryName(laruta) & "\ElriVo.XML")
        Dim xmlDoc As New XmlDocument
        'Paso 4: Carga la llave
        xmlDoc.Load(archivo.FullName)
        Dim xmlNods As XmlNode
        'Paso 5: Obtiene la llave que se encuentra en la Base
        For Each xmlNods In xmlDoc.Item("configuration").Item("Usuario")
            'Todos los atributos se llaman add y deben de tener un key y un value
            If xmlNods.Name = "add" Then
                ' Only the IpMaquina key is used; other add entries in the section are skipped.
                If xmlNods.Attributes.GetNamedItem("key").Value = "IpMaquina" Then
                    IpMaquina = xmlNods.Attributes.GetNamedItem("value").Value
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Registers each module listed as an add node under Modulos for the current company and user.
    ''' The first failed insert shows an error and stops, leaving earlier inserts in place; the
    ''' success message appears only when every insert succeeds. The file path differs from
    ''' Configuraciones only in letter case, which Windows paths ignore.
    ''' </summary>
    Public Sub VerificarModulos()
        Dim laruta As String
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        laruta = ensamblado.Location
        Dim sentusu As New sentUsuarios.sentUsuarios

        'Obtiene a donde apunta el directorio
        Dim archivo As IO.FileInfo
        archivo = New IO.FileInfo(System.IO.Path.GetDirectoryName(laruta) & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(archivo.FullName)
        Dim xmlNods As XmlNode
        'Empezando a recorrer cada uno de los nodos de la estructura
        For Each xmlNods In xmlDoc.Item("configuration").Item("Modulos")
            'Todos los atributos se llaman add y deben de tener un key y un value
            If xmlNods.Name = "add" Then
                Dim modulo As String = xmlNods.Attributes.GetNamedItem("key").Value.ToString
                ' The arguments are the same for every node, so each insert uses the same system
                ' code.
                Dim numsistema As Long = funcion.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "NUMSISTEMAS", NumSistemas, EmpCodigo)

                If sentusu.InsertarModulos(EmpCodigo, UsuCodigo, numsistema, modulo) = False Then
                    Mensaje("Ha ocurrido un error en el proceso")
                    Exit Sub
                End If
            End If
        Next

        'El proceso termino correctamente
        Mensaje("Módulos verificados correctamente")

    End Sub

    ''' <summary>
    ''' Maps accounting parameter columns to the base accounts: CUENTACOMPRA to merchandise,
    ''' TEMPORAL1 to cost, TEMPORAL2 to supplier, TEMPORAL3 to customer and TEMPORAL4 to sales.
    ''' Errors are swallowed as in CargarConfiguraciones.
    ''' </summary>
    Sub CargarParametrosContables()
        Try
            dr = SentParametros.BuscarParametro(EmpCodigo)
            Try
                While dr.Read
                    'cargando las cuentas base de los parametros contables
                    CUENTAMERCADERIA = dr.Item("CUENTACOMPRA")
                    CUENTACOSTO = dr.Item("CUENTATEMPORAL1")
                    CUENTAVENTA = dr.Item("CUENTATEMPORAL4")
                    CUENTAPROVEEDOR = dr.Item("CUENTATEMPORAL2")
                    CUENTACLIENTE = dr.Item("CUENTATEMPORAL3")

                End While
            Catch ex As Exception
            Finally
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the code of the system described as TALLER for company 1 and reads its
    ''' FECHAACTUALIZACION. It compares that date as text with the executable's last-write time
    ''' converted to a string in the current culture, so both format and value must match exactly.
    ''' </summary>
    Public Sub VerificaVersion()
        Dim FechaActualizacion As String
        Try

            EmpCodigo = 1
            Verifica = False

            CodSistema = funcion.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "DESSISTEMAS", "TALLER", EmpCodigo)
            dr = funcion.FechaSistema(CodSistema, EmpCodigo)
            Try

                While dr.Read

                    ' With several rows the last date wins; with none, FechaActualizacion stays
                    ' Nothing, which VB compares as an empty string, so it reports a mismatch.
                    FechaActualizacion = dr.Item("FECHAACTUALIZACION")

                End While

            Catch ex As Exception

                ' An error while reading the date, such as a DBNull value, shows this notice but
                ' sets Verifica True, so startup continues without the comparison.
                MsgBox("FALTA FECHA DE ACTUALIZACION DE SISTEMA")
                Verifica = True
                Exit Sub

            End Try

            Dim UltimaModificacion As String

            Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()

            Dim laruta As String = ensamblado.Location
            Dim unarchivo As New FileInfo(laruta)
            UltimaModificacion = File.GetLastWriteTime(laruta)
            Dim elarchivo As String = unarchivo.ToString

            ' A plain string comparison, so an identical moment written in a different date format
            ' still counts as a mismatch.
            If FechaActualizacion <> UltimaModificacion Then

                ' Style 16 adds the critical icon; an OK-only box returns 1 (OK), so Verifica
                ' stays False in this branch and Main exits.
                If MsgBox("DISCULPE... DEBE ACTUALIZAR EL SISTEMA, EXISTE UNA ULTIMA VERSION DISPONIBLE DISTINTA A LA QUE ESTA EJECUTANDO... GRACIAS...", MsgBoxStyle.OKOnly + 16, "ADVERTENCIA") = 1 Then
                Else
                    Verifica = False
                End If
            Else
                Verifica = True
            End If
        Catch SQLex As SqlException
            ' A SqlException is shown in full and leaves Verifica False, so Main exits.
            MsgBox(SQLex.ToString)
        Finally
        End Try
    End Sub

End Module
