Namespace mac

    ''' <summary>
    ''' The hardware address of this machine's network adapter, which ties a licence to the machine.
    ''' </summary>
    Public Class AdapterInfo

        ''' <summary>
        ''' The first adapter other than the loopback that has an address gives it, as hex digits.
        ''' tag is not read. Without such an adapter this throws, so no empty address is matched.
        ''' </summary>
        Public Shared Function GetMac(ByVal tag As String) As String
            Dim address As String
            For Each adapter As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                If adapter.NetworkInterfaceType <> System.Net.NetworkInformation.NetworkInterfaceType.Loopback Then
                    address = adapter.GetPhysicalAddress().ToString()
                    If address <> "" Then
                        Return address
                    End If
                End If
            Next
            Throw New InvalidOperationException("ネットワークアダプタが見つかりません。")
        End Function

    End Class

End Namespace
