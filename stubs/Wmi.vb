' Stand-in for WMI, the Windows host's management service, which this machine does not have.
' Form1_Load asks GetObject("winmgmts:").ExecQuery for the network adapters that have a MAC address;
' this answers that query from the machine's own network interfaces. An unqualified GetObject call
' in the program finds this module, of the program's root namespace, before Microsoft.VisualBasic's.
Module WmiStandIn

    Public Function GetObject(ByVal PathName As String) As Object
        Return New WmiServices()
    End Function

End Module

Public Class WmiServices

    ''' <summary>
    ''' Answers "SELECT * FROM Win32_NetworkAdapter WHERE MACAddress IS NOT NULL": one row for each
    ''' network interface of this machine that has a physical address.
    ''' </summary>
    Public Function ExecQuery(ByVal strQuery As String) As List(Of Win32_NetworkAdapter)
        Dim rows As New List(Of Win32_NetworkAdapter)
        For Each nic In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim bytes = nic.GetPhysicalAddress().GetAddressBytes()
            If bytes.Length > 0 Then
                rows.Add(New Win32_NetworkAdapter With {.MACAddress = BitConverter.ToString(bytes).Replace("-", ":")})
            End If
        Next
        Return rows
    End Function

End Class

Public Class Win32_NetworkAdapter
    Public Property MACAddress As String
End Class
