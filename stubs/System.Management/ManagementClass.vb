' Stand-in for WMI (System.Management), a Windows service that Mono lacks. It serves only
' Win32_NetworkAdapterConfiguration, read from this machine's own network adapters.
Imports System.Net.NetworkInformation

Namespace System.Management
    Public Class ManagementClass
        Private ReadOnly path As String

        Public Sub New(ByVal path As String)
            Me.path = path
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            If path <> "Win32_NetworkAdapterConfiguration" Then
                Throw New NotSupportedException("This stand-in serves only Win32_NetworkAdapterConfiguration.")
            End If
            Dim instances As New ManagementObjectCollection()
            For Each adapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                Dim mo As New ManagementObject()
                mo.Properties("IPEnabled") = adapter.NetworkInterfaceType <> NetworkInterfaceType.Loopback AndAlso
                    adapter.GetIPProperties().UnicastAddresses.Count > 0
                ' WMI gives the MAC as six upper-case hex pairs joined by colons, or Nothing when there is none.
                Dim bytes As Byte() = adapter.GetPhysicalAddress().GetAddressBytes()
                If bytes.Length > 0 Then
                    mo.Properties("MacAddress") = BitConverter.ToString(bytes).Replace("-", ":")
                End If
                instances.Add(mo)
            Next
            Return instances
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Friend ReadOnly Properties As New Dictionary(Of String, Object)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim value As Object = Nothing
                Properties.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property
    End Class
End Namespace
