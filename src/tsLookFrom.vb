''' <summary>
''' Provides a toolbar of six image-only buttons that turn the view of the Scene given to SetScene
''' toward a fixed direction: top, iso, front, back, left or right. Each button's Click calls one
''' Scene method directly. The buttons have no checked state, and nothing is kept between clicks.
''' SetScene must run before any click, because every handler dereferences m_scene.
''' </summary>
Public Class tsLookFrom
    Inherits ToolStrip

#Region "Private data"
    Private m_scene As Scene

    ' ToolStripButton visibili sulla ToolBar
    Private btnTop As New ToolStripButton
    Private btnIso As New ToolStripButton
    Private btnFront As New ToolStripButton
    Private btnBack As New ToolStripButton
    Private btnLeft As New ToolStripButton
    Private btnRight As New ToolStripButton
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        ' The strip is neither anchored nor docked, so the container holding it decides its
        ' placement.
        Me.Anchor = AnchorStyles.None
        Me.Dock = DockStyle.None

        Me.InitializeComponent()

        ' The buttons are created together with the fields, so AddButtons only configures them,
        ' wires their handlers and adds them to Items.
        Me.AddButtons()

    End Sub
#End Region

#Region "Set component"
    ''' <summary>
    ''' ByRef only lets the method reassign the caller's variable; the field just keeps a reference
    ''' to the same Scene.
    ''' </summary>
    Public Sub SetScene(ByRef scene As Scene)
        m_scene = scene
    End Sub

    Public Sub AddButtons()
        ' btnTop
        With btnTop
            .Name = "btnTop"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.LookFromTOP
            .Text = ""
            .ToolTipText = "Top"
        End With

        ' btnIso
        With btnIso
            .Name = "btnIso"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.LookFromISO
            .Text = ""
            .ToolTipText = "Iso"
        End With

        ' btnFront
        With btnFront
            .Name = "btnFront"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.LookFromFRONT
            .Text = ""
            .ToolTipText = "Front"
        End With

        ' btnBack
        With btnBack
            .Name = "btnBack"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.LookFromBACK
            .Text = ""
            .ToolTipText = "Back"
        End With

        ' btnLeft
        With btnLeft
            .Name = "btnLeft"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.LookFromLEFT
            .Text = ""
            .ToolTipText = "Left"
        End With

        ' btnRight
        With btnRight
            .Name = "btnRight"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.LookFromRIGHT
            .Text = ""
            .ToolTipText = "Right"
        End With

        ' AddHandler is used instead of Handles because the buttons are plain fields and are not
        ' declared WithEvents.
        AddHandler btnTop.Click, AddressOf btnTop_Click
        AddHandler btnIso.Click, AddressOf btnIso_Click
        AddHandler btnFront.Click, AddressOf btnFront_Click
        AddHandler btnBack.Click, AddressOf btnBack_Click
        AddHandler btnLeft.Click, AddressOf btnLeft_Click
        AddHandler btnRight.Click, AddressOf btnRight_Click

        ' The order of these Add calls sets the order in which the buttons appear on the strip.
        Me.Items.Add(btnTop)
        Me.Items.Add(btnIso)
        Me.Items.Add(btnFront)
        Me.Items.Add(btnBack)
        Me.Items.Add(btnLeft)
        Me.Items.Add(btnRight)

    End Sub
#End Region

#Region "ToolBar Button Callbacks"
    Private Sub btnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_scene.TopView()
    End Sub

    Private Sub btnIso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Iso button maps to IsoViewSW specifically.
        m_scene.IsoViewSW()
    End Sub

    Private Sub btnFront_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_scene.FrontView()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_scene.BackView()
    End Sub

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_scene.LeftView()
    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_scene.RightView()
    End Sub
#End Region

End Class
