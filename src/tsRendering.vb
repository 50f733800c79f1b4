''' <summary>
''' Provides a toolbar of three image-only buttons that switch the Scene given to SetScene between
''' wireframe, hidden-line and shaded display. Each Click handler checks its own button, unchecks
''' the other two and then calls the matching Scene method, so at most one button shows as checked,
''' like radio buttons. No button is checked until the first click. The buttons are public so other
''' code can set their Checked state, but doing so changes only their look, because no
''' CheckedChanged handler calls the Scene.
''' </summary>
Public Class tsRendering
    Inherits ToolStrip

#Region "Private data"
    Private m_scene As Scene

    ' ToolStripButton visibili sulla ToolBar
    Public btnWireframe As New ToolStripButton
    Public btnHiddenLine As New ToolStripButton
    Public btnShading As New ToolStripButton
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        ' The strip is left free of anchoring and docking, so the container decides where it sits.
        Me.Anchor = AnchorStyles.None
        Me.Dock = DockStyle.None

        Me.InitializeComponent()

        Me.AddButtons()

    End Sub
#End Region

#Region "Set component"
    Public Sub SetScene(ByRef scene As Scene)
        m_scene = scene
    End Sub

    Public Sub AddButtons()
        ' btnWireframe
        With btnWireframe
            .Name = "btnWireframe"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.RenderingWF
            .Text = ""
            .ToolTipText = "Wireframe"
        End With

        ' btnHiddenLine
        With btnHiddenLine
            .Name = "btnHiddenLine"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.RenderingHL
            .Text = ""
            .ToolTipText = "HiddenLine"
        End With

        ' btnShading
        With btnShading
            .Name = "btnShading"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.RenderingSH
            .Text = ""
            .ToolTipText = "Shading"
        End With

        AddHandler btnWireframe.Click, AddressOf btnWireframe_Click
        AddHandler btnHiddenLine.Click, AddressOf btnHiddenLine_Click
        AddHandler btnShading.Click, AddressOf btnShading_Click

        Me.Items.Add(btnWireframe)
        Me.Items.Add(btnHiddenLine)
        Me.Items.Add(btnShading)
    End Sub
#End Region

#Region "ToolBar Button Callbacks"
    Private Sub btnWireframe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The checked states are set before the Scene call, so the strip already shows the new
        ' mode while the Scene switches.
        btnWireframe.Checked = True
        btnHiddenLine.Checked = False
        btnShading.Checked = False
        m_scene.WireFrame()
    End Sub

    Private Sub btnHiddenLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnWireframe.Checked = False
        btnHiddenLine.Checked = True
        btnShading.Checked = False
        m_scene.HiddenLine()
    End Sub

    Private Sub btnShading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnWireframe.Checked = False
        btnHiddenLine.Checked = False
        btnShading.Checked = True
        m_scene.Shading()
    End Sub
#End Region

End Class
