''' <summary>
''' Ayuda > Acerca de...: the program's name and version, as the assembly gives them.
''' </summary>
Public Class AcercaDe

    Private Sub AcercaDe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim nombre As String = ensamblado.GetName().Name
        Dim atributos() As Object = ensamblado.GetCustomAttributes(GetType(System.Reflection.AssemblyProductAttribute), False)
        If atributos.Length > 0 Then
            nombre = CType(atributos(0), System.Reflection.AssemblyProductAttribute).Product
        End If
        Me.Text = "Acerca de " & nombre
        Label1.Text = nombre
        Label2.Text = "Versión " & ensamblado.GetName().Version.ToString()
        Label3.Text = EmpDescripcion
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Me.Close()
    End Sub

End Class
