Imports System.Management

''' <summary>
''' The login that Main shows: the user, the password and the company. A user who gets in leaves
''' Entrar at 1 and the user's, company's and branch's codes and names in Principal; the login is
''' recorded in the audit.
''' </summary>
Public Class Acceso

    Dim ser As New BD.ABD

    Private Sub Acceso_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Entrar = 0
        Dim sqlc As New SqlConnection
        Dim dtEmpresa As New DataTable("EMPRESA")
        Try
            ser.Abrir(sqlc)
            Dim da As New SqlDataAdapter("SELECT CODEMPRESA, RTRIM(DESEMPRESA) AS DESEMPRESA FROM EMPRESA ORDER BY CODEMPRESA", sqlc)
            da.Fill(dtEmpresa)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        Finally
            ser.Cerrar(sqlc)
        End Try
        cboEmpresa.DisplayMember = "DESEMPRESA"
        cboEmpresa.ValueMember = "CODEMPRESA"
        cboEmpresa.DataSource = dtEmpresa
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If cboEmpresa.SelectedValue Is Nothing Then
            MsgBox("Seleccione la empresa", MsgBoxStyle.Information, "Acceso")
            Exit Sub
        End If
        If Ingresar(txtUsuario.Text, txtContraseña.Text, CLng(cboEmpresa.SelectedValue)) Then
            Me.Close()
        Else
            MsgBox("Usuario o contraseña incorrectos", MsgBoxStyle.Information, "Acceso")
            txtContraseña.Text = ""
            txtContraseña.Focus()
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Entrar = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the user and the password in the company. On success the session is set up in
    ''' Principal, the login is recorded and True is returned; otherwise nothing changes.
    ''' </summary>
    Public Function Ingresar(ByVal usuario As String, ByVal contraseña As String, ByVal codEmpresa As Long) As Boolean
        Dim lector As SqlDataReader = funcion.usuarioEncry(usuario, contraseña, codEmpresa)
        Dim codigo As Long = 0
        Try
            If lector.Read() AndAlso contraseña = lector("contraseña").ToString Then
                codigo = CLng(lector("codigo"))
            End If
        Finally
            lector.Close()
        End Try
        If codigo = 0 Then
            Return False
        End If

        UsuCodigo = codigo
        UsuDescripcion = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", CStr(codigo), codEmpresa)
        UsuNivel = Val(funcion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", CStr(codigo), codEmpresa))
        UsuPassword = contraseña
        EmpCodigo = codEmpresa
        EmpDescripcion = funcion.Descripcion_Tabla("DESEMPRESA", "EMPRESA", "CODEMPRESA", CStr(codEmpresa), codEmpresa)
        SucCodigo = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "CODEMPRESA", CStr(codEmpresa), codEmpresa)
        SucDescripcion = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(SucCodigo), codEmpresa)
        sistema = "TALLER"
        Entrar = 1

        Dim auditoria As New VelneLin.Auditoria
        Dim ip As String = Net.Dns.GetHostByName(Net.Dns.GetHostName()).AddressList(0).ToString
        auditoria.InsertarLogin(EmpCodigo, sistema, CStr(Date.Now), CStr(UsuCodigo), CStr(UsuNivel), ip, MacAddress())
        Return True
    End Function

    Private Shared Function MacAddress() As String
        Using searcher As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true")
            Using moc As ManagementObjectCollection = searcher.Get()
                For Each mo As ManagementObject In moc
                    If Not mo("MacAddress") Is Nothing Then
                        Return CStr(mo("MacAddress"))
                    End If
                Next
            End Using
        End Using
        Return ""
    End Function

End Class
