' Resolves a host name through DNS and returns its first address as text.
Imports Microsoft.VisualBasic
Imports System.Net

Public Class IPFromHost
    Public Function GetIP(ByVal sHost As String) As String
        ' Dns.Resolve raises a SocketException when the host cannot be resolved.
        Dim ipList() As System.Net.IPAddress = System.Net.Dns.Resolve(sHost).AddressList
        Return ipList(ipList.GetLowerBound(0)).ToString()
    End Function
End Class
