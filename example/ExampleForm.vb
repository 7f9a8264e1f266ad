'A form that hosts one IPAddress control, with a TextBox next in tab order for Enter to move to
Public Class ExampleForm
    Inherits Form

    Friend ipAddressBox As New Global.IPAddress.IPAddress
    Friend txtNext As New TextBox

    'Places the control and the box after it
    Public Sub New()
        MyBase.New()

        Me.Text = "IPAddress example"
        ipAddressBox.Location = New System.Drawing.Point(8, 8)
        ipAddressBox.TabIndex = 0
        txtNext.Location = New System.Drawing.Point(8, 40)
        txtNext.TabIndex = 1
        Me.Controls.AddRange(New Control() {ipAddressBox, txtNext})
    End Sub

    'Starts the example
    <STAThread()> Public Shared Sub Main()
        Application.Run(New ExampleForm)
    End Sub
End Class
