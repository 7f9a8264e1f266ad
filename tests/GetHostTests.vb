'GetHost, the reverse lookup behind the control's host name
Public Class GetHostTests

    'The reverse lookup gives the name, Loopback, or Unreachable for a malformed address
    <Fact>
    Public Sub GetHostNamesTheAddress()
        Dim ipHost As New Global.IPAddress.GetHost
        Assert.Equal("127.0.0.5", ipHost.Name("127.0.0.5"))
        Assert.Equal("Loopback", ipHost.Name("127.0.0.1"))
        Assert.Equal("Unreachable", ipHost.Name("300.0.0.1"))
    End Sub
End Class
