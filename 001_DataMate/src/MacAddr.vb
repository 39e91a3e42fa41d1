' Collects, as strings, the hardware addresses of the machine's Ethernet, token-ring and Wi-Fi
' adapters. It skips other adapter types and any adapter whose address text is empty.
Imports System.Net.NetworkInformation

Friend Module MacAddr
   Friend Function GetMacs() As String()
      Dim mac As String = Nothing

      Dim computerProperties As IPGlobalProperties = IPGlobalProperties.GetIPGlobalProperties()
      Dim nics As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()

      Dim nCount As Integer = nics.Length

      Dim macs As New List(Of String)()

      For Each adapter As NetworkInterface In nics
         Dim properties As IPInterfaceProperties = adapter.GetIPProperties()

         Select Case adapter.NetworkInterfaceType
            ' Loopback, tunnel and other interface types match no Case, so they add nothing to the
            ' list.
            Case NetworkInterfaceType.Ethernet, NetworkInterfaceType.Ethernet3Megabit, NetworkInterfaceType.FastEthernetFx, NetworkInterfaceType.FastEthernetT, NetworkInterfaceType.GigabitEthernet, NetworkInterfaceType.TokenRing, NetworkInterfaceType.Wireless80211
               ' PhysicalAddress.ToString gives the bytes as uppercase hex digits with no
               ' separators, for example 001122AABBCC.
               mac = adapter.GetPhysicalAddress().ToString()

               If Not String.IsNullOrEmpty(mac) Then
                  macs.Add(mac)
               End If
         End Select
      Next

      ' The order follows GetAllNetworkInterfaces, and the array is empty when no adapter
      ' qualifies.
      Return macs.ToArray()
   End Function
End Module
