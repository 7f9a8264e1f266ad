Public Class ResolveURL

    Public Event Resolved(ByVal IP As String)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnResolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResolve.Click
        Resolve()
    End Sub

    Private Sub Resolve()
        Dim ipFind As New IPFromHost
        Dim sIP As String

        ' Handlers run before the form closes; the event fires for any text that resolves, and a
        ' name that does not resolve leaves the dialog open.
        Try
            sIP = ipFind.GetIP(txtURL.Text)
        Catch
            Exit Sub
        End Try
        RaiseEvent Resolved(sIP)
        Me.Close()
    End Sub

    Private Sub txtURL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtURL.KeyPress
        ' Enter acts like the Resolve button.
        If e.KeyChar = Chr(Keys.Enter) Then
            Resolve()
        End If
    End Sub
End Class
