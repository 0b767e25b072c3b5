' Stand-in for System.Management (WMI), which Mono does not implement. It answers the one query
' the data classes make, "SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = true",
' from the machine's network interfaces that are up and are not loopback.

Public Class ManagementObject
    Implements IDisposable

    Private ReadOnly propiedades As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(ByVal valores As Dictionary(Of String, Object))
        For Each par In valores
            propiedades(par.Key) = par.Value
        Next
    End Sub

    Default Public ReadOnly Property Item(ByVal nombre As String) As Object
        Get
            Return GetPropertyValue(nombre)
        End Get
    End Property

    Public Function GetPropertyValue(ByVal nombre As String) As Object
        If Not propiedades.ContainsKey(nombre) Then
            Throw New ArgumentException("Not found: " & nombre)
        End If
        Return propiedades(nombre)
    End Function

    ' Nothing native is held here; Dispose is there for the callers' Using blocks.
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class

Public Class ManagementClass
End Class

Public Class ManagementObjectCollection
    Implements IEnumerable(Of ManagementObject), IDisposable

    Private ReadOnly objetos As List(Of ManagementObject)

    Friend Sub New(ByVal lista As List(Of ManagementObject))
        objetos = lista
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return objetos.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of ManagementObject) Implements IEnumerable(Of ManagementObject).GetEnumerator
        Return objetos.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return objetos.GetEnumerator()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class

Public Class ManagementObjectSearcher
    Implements IDisposable

    Private ReadOnly consulta As String

    Public Sub New(ByVal queryString As String)
        consulta = queryString
    End Sub

    Public Function [Get]() As ManagementObjectCollection
        Dim texto As String = consulta.ToUpperInvariant()
        If Not texto.Contains("FROM WIN32_NETWORKADAPTERCONFIGURATION") Then
            Throw New NotSupportedException(consulta)
        End If
        Dim soloConIp As Boolean = texto.Replace(" ", "").Contains("IPENABLED=TRUE")
        Dim lista As New List(Of ManagementObject)
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus <> OperationalStatus.Up OrElse nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then
                Continue For
            End If
            Dim conIp As Boolean = nic.GetIPProperties().UnicastAddresses.Count > 0
            If soloConIp AndAlso Not conIp Then
                Continue For
            End If
            Dim bytes As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
            Dim mac As Object = Nothing
            If bytes.Length > 0 Then
                mac = String.Join(":", Array.ConvertAll(bytes, Function(b) b.ToString("X2")))
            End If
            lista.Add(New ManagementObject(New Dictionary(Of String, Object) From {
                {"MacAddress", mac}, {"IPEnabled", conIp}, {"Description", nic.Description}}))
        Next
        Return New ManagementObjectCollection(lista)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
