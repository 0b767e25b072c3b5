''' <summary>
''' Opens and closes the connections of the data classes. The connection string is the value of
''' the "Conexion" entry under configuration/Usuario in ElriVo.xml, beside the running program.
''' </summary>
Public Class ABD

    Public Sub Abrir(ByRef cnn As SqlConnection)
        If cnn.State = ConnectionState.Open Then
            Exit Sub
        End If
        cnn.ConnectionString = CadenaConexion()
        cnn.Open()
    End Sub

    ''' <summary>
    ''' A new connection, already open.
    ''' </summary>
    Public Function Abrir() As SqlConnection
        Dim cnn As New SqlConnection
        Abrir(cnn)
        Return cnn
    End Function

    Public Sub Cerrar(ByRef cnn As SqlConnection)
        If cnn.State <> ConnectionState.Closed Then
            cnn.Close()
        End If
    End Sub

    Private Shared Function CadenaConexion() As String
        Dim carpeta As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(IO.Path.Combine(carpeta, "ElriVo.xml"))
        For Each nodo As XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" AndAlso nodo.Attributes.GetNamedItem("key").Value = "Conexion" Then
                Return nodo.Attributes.GetNamedItem("value").Value
            End If
        Next
        Throw New InvalidOperationException("ElriVo.xml no tiene la entrada Conexion")
    End Function

End Class
