<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'The IPAddress control shown on a form, with a TextBox next in tab order, as a program hosts it
Public Class IPAddressTests
    Implements IDisposable

    Private frmHost As New Form
    Private WithEvents ipControl As New Global.IPAddress.IPAddress
    Private txtNext As New TextBox
    Private sLastHost As String
    Private bHostOffUIThread As Boolean
    Private sInvalid As String
    Private iChanged As Integer
    Private iEntered As Integer
    Private sResolved As String

    'Shows the form, so that the control has the window handle its host lookups need
    Public Sub New()
        ipControl.TabIndex = 0
        txtNext.TabIndex = 1
        txtNext.Location = New System.Drawing.Point(0, 40)
        frmHost.Controls.AddRange(New Control() {ipControl, txtNext})
        frmHost.Show()
        Application.DoEvents()
    End Sub

    'Closes the form
    Public Sub Dispose() Implements IDisposable.Dispose
        frmHost.Dispose()
    End Sub

    'Records the events of the control
    Private Sub ipControl_HostFound(ByVal strHost As String) Handles ipControl.HostFound
        sLastHost = strHost
        bHostOffUIThread = bHostOffUIThread Or ipControl.InvokeRequired
    End Sub
    Private Sub ipControl_InvalidIP(ByVal Address As String) Handles ipControl.InvalidIP
        sInvalid = Address
    End Sub
    Private Sub ipControl_IPChanged() Handles ipControl.IPChanged
        iChanged += 1
    End Sub
    Private Sub ipControl_IPEntered() Handles ipControl.IPEntered
        iEntered += 1
    End Sub

    'Pumps messages until bDone gives True, for at most ten seconds
    Private Function WaitFor(ByVal bDone As Func(Of Boolean)) As Boolean
        Dim dtEnd As Date = Now.AddSeconds(10)
        While Not bDone() And Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return bDone()
    End Function

    'Sends a character to a box as a WM_CHAR message, through the box's own handling
    Private Sub SendChar(ByVal box As Control, ByVal c As Char)
        Dim m As Message = Message.Create(box.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)
        box.WindowTarget.OnMessage(m)
        Application.DoEvents()
    End Sub

    'Types each character into the focused box
    Private Sub TypeKeys(ByVal sKeys As String)
        For Each c As Char In sKeys
            SendChar(ipControl.ActiveControl, c)
        Next
    End Sub

    'The text of one of the four boxes
    Private Function Quad(ByVal iQuad As Integer) As String
        Return ipControl.Controls("Quad" & iQuad).Text
    End Function

    'Clicks the context menu item with the given text
    Private Sub ClickMenu(ByVal sText As String)
        For Each mnuItem As MenuItem In ipControl.ContextMenu.MenuItems
            If mnuItem.Text = sText Then mnuItem.PerformClick()
        Next
    End Sub

    'Opens Resolve From URL and, once the dialog shows, types sURL into it and hands it to answer;
    'closes it if it stays open
    Private Sub ResolveFromURL(ByVal sURL As String, ByVal answer As Action(Of Global.IPAddress.ResolveURL))
        Dim tmrDialog As New Timer With {.Interval = 50}
        Dim bAnswered As Boolean = False
        AddHandler tmrDialog.Tick, Sub()
                                       For Each frm As Form In Application.OpenForms
                                           Dim frmResolve As Global.IPAddress.ResolveURL = TryCast(frm, Global.IPAddress.ResolveURL)
                                           If frmResolve IsNot Nothing AndAlso frmResolve.Visible Then
                                               If bAnswered Then
                                                   frmResolve.Close()
                                                   Exit For
                                               End If
                                               bAnswered = True
                                               AddHandler frmResolve.Resolved, Sub(ByVal IP As String) sResolved = IP
                                               frmResolve.Controls("txtURL").Text = sURL
                                               answer(frmResolve)
                                               Exit For
                                           End If
                                       Next
                                   End Sub
        tmrDialog.Start()
        ClickMenu("Resolve From URL")
        tmrDialog.Dispose()
    End Sub

    'Digits fill the boxes, Enter in the last one commits and moves on
    <Fact>
    Public Sub TypingFillsTheBoxesAndEnterCommits()
        ipControl.Controls("Quad1").Focus()
        TypeKeys("1x27")
        Assert.Equal(1, iChanged)
        Assert.Equal("", sLastHost)
        Assert.Equal("Quad2", ipControl.ActiveControl.Name)
        TypeKeys("300")
        Assert.Equal("255", Quad(2))
        Assert.Equal("Quad3", ipControl.ActiveControl.Name)
        TypeKeys("5" & Chr(Keys.Back))
        Assert.Equal("0", Quad(3))
        TypeKeys(".9")
        Assert.Equal("127.255.0.9", ipControl.IPAddress)
        Assert.Equal(0, iEntered)

        TypeKeys(Chr(Keys.Enter))
        Assert.True(iEntered > 0)
        Assert.True(txtNext.Focused)
        Assert.True(WaitFor(Function() sLastHost = "127.255.0.9"))
    End Sub

    'A third digit in the last box commits like Enter
    <Fact>
    Public Sub ThirdDigitInTheLastBoxCommits()
        ipControl.Controls("Quad4").Focus()
        TypeKeys("12")
        Assert.Equal(0, iEntered)
        TypeKeys("3")
        Assert.True(iEntered > 0)
        Assert.True(WaitFor(Function() sLastHost = "127.0.0.123"))
    End Sub

    'Escape brings back the address from before the edit, with its host name
    <Fact>
    Public Sub EscapeRestoresTheCommittedAddress()
        ipControl.IPAddress = "127.0.0.5"
        Assert.True(WaitFor(Function() sLastHost = "127.0.0.5"))
        ipControl.Controls("Quad1").Focus()
        TypeKeys("10.2")
        Assert.Equal("10.2.0.5", ipControl.IPAddress)
        TypeKeys(Chr(Keys.Escape))
        Assert.Equal("127.0.0.5", ipControl.IPAddress)
        Assert.Equal("127.0.0.5", sLastHost)
    End Sub

    'A valid address is shown and its host looked up on the UI thread, again on Refresh and for UNC
    'after an edit
    <Fact>
    Public Sub SettingTheAddressShowsItAndLooksUpItsHost()
        ipControl.IPAddress = "127.0.0.5"
        Assert.Equal("127", Quad(1))
        Assert.Equal("5", Quad(4))
        Assert.True(WaitFor(Function() sLastHost = "127.0.0.5"))
        Assert.False(bHostOffUIThread)
        Assert.Equal("127.0.0.5", ipControl.UNC)

        sLastHost = Nothing
        ipControl.Refresh()
        Assert.True(WaitFor(Function() sLastHost = "127.0.0.5"))
        ipControl.Controls("Quad4").Focus()
        TypeKeys("6")
        Assert.Equal("127.0.0.6", ipControl.UNC)
    End Sub

    'A host found before the form shows is passed on once it shows; closing the form while a lookup
    'runs is safe
    <Fact>
    Public Sub LookupsBeforeShowingAndWhileClosingAreSafe()
        Dim frmOther As New Form
        Dim ipOther As New Global.IPAddress.IPAddress
        Dim sOtherHost As String = Nothing
        AddHandler ipOther.HostFound, Sub(ByVal strHost As String) sOtherHost = strHost
        frmOther.Controls.Add(ipOther)
        ipOther.IPAddress = "127.0.0.8"
        Assert.Equal("127.0.0.8", ipOther.UNC)
        frmOther.Show()
        Assert.Equal("127.0.0.8", sOtherHost)

        'Holding the control's lock keeps the lookup from passing on its result until the form is closed
        SyncLock ipOther
            ipOther.IPAddress = "127.0.0.9"
            frmOther.Dispose()
        End SyncLock
        Assert.Equal("", ipOther.UNC)
    End Sub

    'An invalid address raises InvalidIP, throws and changes nothing
    <Fact>
    Public Sub SettingAnInvalidAddressRaisesInvalidIPAndThrows()
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() ipControl.IPAddress = "127.0.0.256")
        Assert.Equal("IP Address", ex.Source)
        Assert.Equal("127.0.0.256", sInvalid)
        Assert.Equal("127.0.0.1", ipControl.IPAddress)
    End Sub

    'IsIPAddress only answers, with no event
    <Fact>
    Public Sub IsIPAddressAcceptsOnlyFourPartsFrom0To255()
        For Each sIP As String In New String() {"0.0.0.0", "255.255.255.255", "10.1.20.199"}
            Assert.True(ipControl.IsIPAddress(sIP), sIP)
        Next
        For Each sIP As String In New String() {"256.0.0.0", "01.2.3.4", "1.2.3", "1.2.3.4.5", "1..3.4", "a.b.c.d", " 1.2.3.4", "-1.2.3.4", ""}
            Assert.False(ipControl.IsIPAddress(sIP), sIP)
        Next
        Assert.Null(sInvalid)
    End Sub

    'Reset clears the address
    <Fact>
    Public Sub ResetShowsZeros()
        ipControl.Reset()
        Assert.Equal("0.0.0.0", ipControl.IPAddress)
    End Sub

    'IPbyHost shows the address a host name resolves to
    <Fact>
    Public Sub IPbyHostShowsTheAddressOfTheHost()
        ipControl.Reset()
        ipControl.IPbyHost("localhost")
        Assert.Equal("127.0.0.1", ipControl.IPAddress)
    End Sub

    'The copy items of the context menu copy what the boxes show
    <Fact>
    Public Sub CopyCopyHostAndCutFillTheClipboard()
        Clipboard.Clear()
        ipControl.Refresh()
        Assert.True(WaitFor(Function() sLastHost = "Loopback"))
        ClickMenu("Copy Host")
        Assert.Equal("Loopback", Clipboard.GetText())

        ipControl.Controls("Quad4").Focus()
        TypeKeys("5")
        ClickMenu("Copy Address")
        Assert.Equal("127.0.0.5", Clipboard.GetText())
        TypeKeys(Chr(Keys.Back) & "7")
        ClickMenu("Cut Address")
        Assert.Equal("127.0.0.7", Clipboard.GetText())
        Assert.Equal("0.0.0.0", ipControl.IPAddress)
    End Sub

    'Paste Address takes only an address; other text raises InvalidIP
    <Fact>
    Public Sub PasteShowsAValidAddressAndRefusesOtherText()
        Clipboard.SetText("127.0.0.7")
        ClickMenu("Paste Address")
        Assert.Equal("127.0.0.7", ipControl.IPAddress)
        Assert.True(WaitFor(Function() sLastHost = "127.0.0.7"))

        Clipboard.SetText("not an address")
        ClickMenu("Paste Address")
        Assert.Equal("not an address", sInvalid)
        Assert.Equal("127.0.0.7", ipControl.IPAddress)
    End Sub

    'Resolve From URL shows the address of the host typed into the dialog; a name that does not
    'resolve changes nothing
    <Fact>
    Public Sub ResolveFromURLShowsTheResolvedAddress()
        ipControl.Reset()
        ResolveFromURL("a..b", Sub(ByVal frmResolve As Global.IPAddress.ResolveURL) DirectCast(frmResolve.Controls("btnResolve"), Button).PerformClick())
        Assert.Null(sResolved)
        Assert.Equal("0.0.0.0", ipControl.IPAddress)

        ResolveFromURL("localhost", Sub(ByVal frmResolve As Global.IPAddress.ResolveURL) DirectCast(frmResolve.Controls("btnResolve"), Button).PerformClick())
        Assert.Equal("127.0.0.1", sResolved)
        Assert.Equal("127.0.0.1", ipControl.IPAddress)
    End Sub

    'Enter resolves like the button; Cancel closes with no change
    <Fact>
    Public Sub ResolveURLTakesEnterAndCancelLeavesTheAddress()
        ipControl.Reset()
        ResolveFromURL("localhost", Sub(ByVal frmResolve As Global.IPAddress.ResolveURL) SendChar(frmResolve.Controls("txtURL"), Chr(Keys.Enter)))
        Assert.Equal("127.0.0.1", ipControl.IPAddress)

        ipControl.Reset()
        sResolved = Nothing
        ResolveFromURL("localhost", Sub(ByVal frmResolve As Global.IPAddress.ResolveURL) DirectCast(frmResolve.Controls("btnCancel"), Button).PerformClick())
        Assert.Null(sResolved)
        Assert.Equal("0.0.0.0", ipControl.IPAddress)
    End Sub

    'The colour properties reach all four boxes
    <Fact>
    Public Sub TextColoursColourAllFourBoxes()
        ipControl.TextBackColor = System.Drawing.Color.Yellow
        ipControl.TextColor = System.Drawing.Color.Red
        For iQuad As Integer = 1 To 4
            Assert.Equal(System.Drawing.Color.Yellow, ipControl.Controls("Quad" & iQuad).BackColor)
            Assert.Equal(System.Drawing.Color.Red, ipControl.Controls("Quad" & iQuad).ForeColor)
        Next
    End Sub
End Class
