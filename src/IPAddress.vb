Imports System.Environment
Imports System.Threading

Public Class IPAddress
    Inherits System.Windows.Forms.UserControl

#Region " Public interface "
    Public Event IPChanged()
    Public Event InvalidIP(ByVal Address As String)
    Public Event HostFound(ByVal strHost As String)
    Public Event IPEntered()

    'Read-only UNC-name of host (for UNC style hostname resolution)
    Public ReadOnly Property UNC() As String
        Get
            ' Waits for the lookup in the background, so this returns the name of the address shown.
            If bHasChanged Then UpdateToolTip()
            If Not GetHostThread Is Nothing Then GetHostThread.Join()
            Return sHost
        End Get
    End Property

    'Combined TCP/IP address (122.134.165.58)
    Public Property IPAddress() As String
        Get
            sIP = Quad1.Text & "."
            sIP &= Quad2.Text & "."
            sIP &= Quad3.Text & "."
            sIP &= Quad4.Text
            Return sIP
        End Get
        Set(ByVal Value As String)
            ' An invalid Value raises InvalidIP and throws from here.
            Dim sQuad(3) As String

            If IsIPAddress(Value, sQuad) Then
                'If this an ip address, display it
                sIP = Value
                Quad1.Text = sQuad(0)
                Quad2.Text = sQuad(1)
                Quad3.Text = sQuad(2)
                Quad4.Text = sQuad(3)

                ' A host lookup starts only for an address other than the last committed one; the
                ' same address reuses buHost with no lookup.
                If Value <> buIP Then
                    UpdateToolTip()
                    buIP = sIP
                Else
                    sHost = buHost
                    SetToolTips()
                End If
            End If
        End Set
    End Property

    'Background color of the TextBoxes
    Public Property TextBackColor() As System.Drawing.Color
        Get
            Return Quad1.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Try
                Quad1.BackColor = Value
                Quad2.BackColor = Value
                Quad3.BackColor = Value
                Quad4.BackColor = Value
            Catch
            End Try
        End Set
    End Property

    'Foreground color of the TextBoxes
    Public Property TextColor() As System.Drawing.Color
        Get
            Return Quad1.ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Try
                Quad1.ForeColor = Value
                Quad2.ForeColor = Value
                Quad3.ForeColor = Value
                Quad4.ForeColor = Value
            Catch
            End Try
        End Set
    End Property

    'Validate that a string value is an IPAddress
    Public Function IsIPAddress(ByVal IP As String) As Boolean
        Dim sQuad(3) As String

        Return IsIPAddress(IP, sQuad, False)
    End Function

    'Resets the ip address to nothing
    Public Sub Reset()
        ' buIP is left alone, so Escape after a Reset brings back the last committed address.
        sIP = "0.0.0.0"
        Quad1.Text = "0"
        Quad2.Text = "0"
        Quad3.Text = "0"
        Quad4.Text = "0"
    End Sub

    Public Overrides Sub Refresh()
        UpdateToolTip()
    End Sub

    'Gets the IP address from a hostname
    Public Sub IPbyHost(ByVal Hostname As String)
        Dim ipFind As New IPFromHost

        IPAddress = ipFind.GetIP(Hostname)
    End Sub

#End Region

#Region " Private workings "
    Private WithEvents URLResolution As ResolveURL
    Private Delegate Sub dSetToolTips()

    Dim sIP As String = "127.0.0.1"
    Dim buIP As String = "127.0.0.1"
    Dim sHost As String = ""
    Dim buHost As String = ""
    Dim bHasChanged As Boolean = False
    Dim GetHostThread As Thread

    'The event handlers here are for resize
    Private Sub IPAddress_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The size is held at 121 by 21, matching the four 24-pixel boxes spaced 32 apart.
        Me.Size = New System.Drawing.Size(121, 21)
    End Sub

    'Called when a key has been pressed in any of the IP address
    'textboxes
    Private Sub Quad1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Quad1.KeyPress
        ValidateKeys(Quad2, e)
    End Sub
    Private Sub Quad2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Quad2.KeyPress
        ValidateKeys(Quad3, e)
    End Sub
    Private Sub Quad3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Quad3.KeyPress
        ValidateKeys(Quad4, e)
    End Sub
    Private Sub Quad4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Quad4.KeyPress
        ' The key is validated first, so that an edit it starts cannot clear the host found by the
        ' lookup that Enter starts below.
        ValidateKeys(e)

        If e.KeyChar = "." Then
            RaiseEvent IPEntered()
        End If

        ' Only Enter commits buIP and leaves the control.
        If e.KeyChar = Chr(Keys.Enter) Then
            buIP = Me.IPAddress
            RaiseEvent IPEntered()
            UpdateToolTip()
            GoToNextControl()
        End If
    End Sub

    'Called when the text for any quad of the IP address has changed
    Private Sub Quad1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad1.TextChanged
        QuadTextChanged(Quad1, Quad2)
    End Sub
    Private Sub Quad2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad2.TextChanged
        QuadTextChanged(Quad2, Quad3)
    End Sub
    Private Sub Quad3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad3.TextChanged
        QuadTextChanged(Quad3, Quad4)
    End Sub
    Private Sub Quad4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad4.TextChanged
        QuadTextChanged(Quad4)
    End Sub

    'Enter handlers for the IP address boxes (selects entire text)
    Private Sub Quad1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad1.Enter
        Quad1.SelectAll()
    End Sub
    Private Sub Quad2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad2.Enter
        Quad2.SelectAll()
    End Sub
    Private Sub Quad3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad3.Enter
        Quad3.SelectAll()
    End Sub
    Private Sub Quad4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Quad4.Enter
        Quad4.SelectAll()
    End Sub

    'Menu handling
    Private Sub mnuResolve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResolve.Click
        URLResolution = New ResolveURL
        URLResolution.ShowDialog()
    End Sub
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Clipboard.SetDataObject(Me.IPAddress)
    End Sub
    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Dim d As IDataObject = Clipboard.GetDataObject
        ' Text that is not an address raises InvalidIP and leaves the address as it was.
        Try
            If d.GetDataPresent(DataFormats.Text) Then Me.IPAddress = d.GetData(DataFormats.Text).ToString
        Catch
        End Try
    End Sub
    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        mnuCopy_Click(sender, e)
        Me.Reset()
    End Sub
    Private Sub mnuCopyHost_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyHost.Click
        Try
            Clipboard.SetDataObject(sHost)
        Catch
        End Try
    End Sub

    'Called when the result of a resolve is returned
    Private Sub URLResolution_Resolved(ByVal IP As String) Handles URLResolution.Resolved
        ' A result that is not an IPv4 address raises InvalidIP and leaves the address as it was.
        Try
            Me.IPAddress = IP
            GoToNextControl()
        Catch
        End Try
    End Sub
    'Is given string an IP address
    'Returns true if string is ip
    Private Function IsIPAddress(ByVal IP As String, ByRef sQuad() As String, Optional ByVal AllowError As Boolean = True) As Boolean
        Dim i As Integer
        Dim arr(3) As String
        Dim iUBound As Integer = 0
        Dim bIsIP As Boolean = True
        Dim Err As Exception

        Try
            'First check nonsensical values
            arr(0) = ""
            ' Splits on dots into at most four parts; a fifth part overruns arr, lands in the
            ' Catch and counts as not an address.
            For i = 1 To IP.Length
                If Mid(IP, i, 1) = "." Then
                    iUBound += 1
                    arr(iUBound) = ""
                Else
                    arr(iUBound) &= Mid(IP, i, 1)
                End If
            Next i

            For i = 0 To 3
                ' Each part must read back unchanged through Val, so "010", " 1" and an empty or
                ' missing part all fail; for example "010" gives 10, and "10" differs from "010".
                If arr(i) <> Val(arr(i)).ToString Then bIsIP = False
                If Val(arr(i)) < 0 Or Val(arr(i)) > 255 Then
                    bIsIP = False
                Else
                    ' sQuad is filled only for parts in range, so callers read it only when the
                    ' result is True.
                    sQuad(i) = arr(i)
                End If
            Next i
        Catch
            bIsIP = False
        End Try

        ' With AllowError, which is the default, a bad address raises InvalidIP and then throws.
        ' The public overload passes False so that it only returns the result.
        If AllowError And Not bIsIP Then
            RaiseEvent InvalidIP(IP)
            Err = New Exception
            Err.Source = "IP Address"
            Throw Err
        End If

        Return bIsIP
    End Function
    'Handle textbox text change
    Private Sub QuadTextChanged(ByRef CurrentQuad As TextBox)
        ' Values over 255 clamp to 255. MaxLength is 3, so a third digit completes the box. An
        ' empty box becomes a selected "0", which the next digit replaces.
        If Val(CurrentQuad.Text) > 255 Then CurrentQuad.Text = "255"

        ' Three digits in the last box commit the address and start a host lookup.
        If CurrentQuad.Text.Length = 3 Then
            buIP = Me.IPAddress
            RaiseEvent IPEntered()
            UpdateToolTip()
        ElseIf CurrentQuad.Text.Length = 0 Then
            CurrentQuad.Text = "0"
            CurrentQuad.SelectAll()
        End If
    End Sub
    Private Sub QuadTextChanged(ByRef CurrentQuad As TextBox, ByRef NextQuad As TextBox)
        If Val(CurrentQuad.Text) > 255 Then CurrentQuad.Text = "255"

        If CurrentQuad.Text.Length = 3 Then
            NextQuad.Focus()
        ElseIf CurrentQuad.Text.Length = 0 Then
            CurrentQuad.Text = "0"
            CurrentQuad.SelectAll()
        End If
    End Sub
    'Validate a key
    Private Sub ValidateKeys(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Only digits and backspace reach the box. Escape restores buIP, the last committed
        ' address.
        If e.KeyChar < "0" Or e.KeyChar > "9" Then
            If Not e.KeyChar = Chr(Keys.Back) Then
                e.Handled = True
                If e.KeyChar = Chr(Keys.Escape) Then
                    Me.IPAddress = buIP
                    Quad1.Focus()
                    Quad1.SelectAll()
                End If

                'Raise that the ip address has changed
                If Not bHasChanged Then IPHasChanged()
            End If
        Else
            'Raise that the ip address has changed
            If Not bHasChanged Then IPHasChanged()
        End If
    End Sub
    Private Sub ValidateKeys(ByRef NextQuad As TextBox, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' "." and Enter move to the next box and never reach the text.
        If e.KeyChar = "." Or e.KeyChar = Chr(Keys.Enter) Then
            NextQuad.Focus()
            NextQuad.SelectAll()
            e.Handled = True
        Else
            ValidateKeys(e)
        End If
    End Sub
    Private Sub IPHasChanged()
        ' This runs once per edit: it clears the host tooltip until the next lookup resets
        ' bHasChanged.
        bHasChanged = True
        sHost = ""
        SetToolTips()
        RaiseEvent IPChanged()
    End Sub

    Private Sub UpdateToolTip()
        ' Each call clears the host name and starts a new thread for the lookup of the address the
        ' boxes show now. Only the newest lookup keeps its result.
        SyncLock Me
            sHost = ""
            GetHostThread = New Thread(AddressOf GetHost)
            GetHostThread.Start(Me.IPAddress)
        End SyncLock
        SetToolTips()
    End Sub

    Private Sub GetHost(ByVal sLookupIP As String)
        Dim ipHost As New GetHost
        Dim sFound As String = ipHost.Name(sLookupIP)

        SyncLock Me
            If Thread.CurrentThread Is GetHostThread Then
                sHost = sFound
                ' Keeping buHost lets the setter reuse this name when the same address is set again.
                buHost = sHost

                bHasChanged = False
                ' GetHost runs on its own thread, so the tooltip update is passed to the UI thread once
                ' the control has a window handle; OnHandleCreated shows a name found before that.
                If IsHandleCreated Then Me.BeginInvoke(New dSetToolTips(AddressOf SetToolTips))
            End If
        End SyncLock
    End Sub

    'Shows a host name that was found before the window handle existed
    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        MyBase.OnHandleCreated(e)
        If sHost <> "" Then SetToolTips()
    End Sub

    'Called as the window handle goes, so that a lookup still running passes no result to it
    Protected Overrides Sub OnHandleDestroyed(ByVal e As System.EventArgs)
        SyncLock Me
            GetHostThread = Nothing
        End SyncLock
        MyBase.OnHandleDestroyed(e)
    End Sub

    Private Sub SetToolTips()
        IPToolTip.SetToolTip(Quad1, sHost)
        IPToolTip.SetToolTip(Quad2, sHost)
        IPToolTip.SetToolTip(Quad3, sHost)
        IPToolTip.SetToolTip(Quad4, sHost)
        IPToolTip.SetToolTip(Me, sHost)
        IPToolTip.SetToolTip(Label1, sHost)
        IPToolTip.SetToolTip(Label2, sHost)
        IPToolTip.SetToolTip(Label3, sHost)
        RaiseEvent HostFound(sHost)
    End Sub

    Private Sub GoToNextControl()
        Dim c As Control


        ' Only the parent form's top-level controls are searched. With no TabIndex one higher,
        ' focus goes to the form's first control.
        For Each c In Me.ParentForm.Controls
            If c.TabIndex = Me.TabIndex + 1 Then
                c.Focus()
                Exit Sub
            End If
        Next c
        Me.ParentForm.Controls.Item(0).Focus()
    End Sub
#End Region

End Class
