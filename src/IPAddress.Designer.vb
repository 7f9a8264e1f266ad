<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPAddress
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Quad1 = New System.Windows.Forms.TextBox()
        mnuIP = New System.Windows.Forms.ContextMenu()
        mnuCut = New System.Windows.Forms.MenuItem()
        MenuItem2 = New System.Windows.Forms.MenuItem()
        mnuCopy = New System.Windows.Forms.MenuItem()
        mnuPaste = New System.Windows.Forms.MenuItem()
        MenuItem3 = New System.Windows.Forms.MenuItem()
        mnuResolve = New System.Windows.Forms.MenuItem()
        Quad2 = New System.Windows.Forms.TextBox()
        Quad3 = New System.Windows.Forms.TextBox()
        Quad4 = New System.Windows.Forms.TextBox()
        Label1 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        IPToolTip = New System.Windows.Forms.ToolTip(components)
        mnuCopyHost = New System.Windows.Forms.MenuItem()
        MenuItem4 = New System.Windows.Forms.MenuItem()
        SuspendLayout()
        '
        'Quad1
        '
        Quad1.ContextMenu = mnuIP
        Quad1.MaxLength = 3
        Quad1.Name = "Quad1"
        Quad1.Size = New System.Drawing.Size(24, 20)
        Quad1.TabIndex = 4
        Quad1.Text = "127"
        Quad1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mnuIP
        '
        mnuIP.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {mnuCut, MenuItem2, mnuCopyHost, MenuItem4, mnuCopy, mnuPaste, MenuItem3, mnuResolve})
        '
        'mnuCut
        '
        mnuCut.Index = 0
        mnuCut.Text = "Cut Address"
        '
        'MenuItem2
        '
        MenuItem2.Index = 1
        MenuItem2.Text = "-"
        '
        'mnuCopy
        '
        mnuCopy.Index = 4
        mnuCopy.Text = "Copy Address"
        '
        'mnuPaste
        '
        mnuPaste.Index = 5
        mnuPaste.Text = "Paste Address"
        '
        'MenuItem3
        '
        MenuItem3.Index = 6
        MenuItem3.Text = "-"
        '
        'mnuResolve
        '
        mnuResolve.Index = 7
        mnuResolve.Text = "Resolve From URL"
        '
        'Quad2
        '
        Quad2.ContextMenu = mnuIP
        Quad2.Location = New System.Drawing.Point(32, 0)
        Quad2.MaxLength = 3
        Quad2.Name = "Quad2"
        Quad2.Size = New System.Drawing.Size(24, 20)
        Quad2.TabIndex = 5
        Quad2.Text = "0"
        Quad2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Quad3
        '
        Quad3.ContextMenu = mnuIP
        Quad3.Location = New System.Drawing.Point(64, 0)
        Quad3.MaxLength = 3
        Quad3.Name = "Quad3"
        Quad3.Size = New System.Drawing.Size(24, 20)
        Quad3.TabIndex = 6
        Quad3.Text = "0"
        Quad3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Quad4
        '
        Quad4.ContextMenu = mnuIP
        Quad4.Location = New System.Drawing.Point(96, 0)
        Quad4.MaxLength = 3
        Quad4.Name = "Quad4"
        Quad4.Size = New System.Drawing.Size(24, 20)
        Quad4.TabIndex = 7
        Quad4.Text = "1"
        Quad4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.Location = New System.Drawing.Point(24, 8)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(8, 13)
        Label1.TabIndex = 1
        Label1.Text = "."
        '
        'Label2
        '
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.Location = New System.Drawing.Point(56, 8)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(8, 13)
        Label2.TabIndex = 2
        Label2.Text = "."
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.Location = New System.Drawing.Point(88, 8)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(8, 13)
        Label3.TabIndex = 3
        Label3.Text = "."
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.Location = New System.Drawing.Point(164, 70)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(8, 13)
        Label4.TabIndex = 7
        Label4.Text = "."
        '
        'mnuCopyHost
        '
        mnuCopyHost.Index = 2
        mnuCopyHost.Text = "Copy Host"
        '
        'MenuItem4
        '
        MenuItem4.Index = 3
        MenuItem4.Text = "-"
        '
        'IPAddress
        '
        Me.ContextMenu = mnuIP
        Controls.AddRange(New System.Windows.Forms.Control() {Label4, Label3, Label2, Label1, Quad4, Quad3, Quad2, Quad1})
        Name = "IPAddress"
        Size = New System.Drawing.Size(121, 1)
        ResumeLayout(False)

    End Sub
    Friend WithEvents mnuResolve As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIP As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents IPToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuCopyHost As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Quad4 As System.Windows.Forms.TextBox
    Friend WithEvents Quad3 As System.Windows.Forms.TextBox
    Friend WithEvents Quad2 As System.Windows.Forms.TextBox
    Friend WithEvents Quad1 As System.Windows.Forms.TextBox

End Class
