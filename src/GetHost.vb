Imports System.Net
Imports System.ComponentModel
Public Class GetHost
    Inherits System.ComponentModel.Component

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Chains to the parameterless constructor so InitializeComponent runs before this
        ' component registers itself with the container.
        MyClass.New()

        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    Public Function Name(ByVal sIP As String) As String
        Dim sHostName As String
        Dim sLocal As String
        Dim sLoop As String

        Try
            sHostName = Dns.GetHostByAddress(sIP).HostName
        Catch
            sHostName = "Unreachable"
        End Try

        ' Only this check ignores case; the later matches against sLocal and sLoop are exact
        ' string comparisons.
        If LCase(sHostName) <> "localhost" Then
            Try
                sLocal = Dns.GetHostByAddress("0.0.0.0").HostName

                If sHostName = sLocal Then
                    sHostName = "Localhost"
                End If
            Catch
                sHostName = "Network Not Detected"
            End Try

            Try
                sLoop = Dns.GetHostByAddress("127.0.0.1").HostName

                If sHostName = sLoop Then
                    sHostName = "Loopback"
                End If
            Catch
                sHostName = "Network Not Detected"
            End Try
        Else
            sHostName = "Loopback"
        End If

        Return sHostName
    End Function

#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

End Class
