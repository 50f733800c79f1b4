''' <summary>
''' A strip of three image buttons for zoom all, zoom in and zoom out, each forwarding its click to
''' the matching method of a Scene. The constructor builds and wires the buttons. SetScene must
''' supply the scene before any click, because each handler calls through m_scene.
''' </summary>
Public Class tsZoom

    Private m_scene As Scene

    Private btnZoomAll As New ToolStripButton
    Private btnZoomIn As New ToolStripButton
    Private btnZoomOut As New ToolStripButton

    Public Sub New()
        MyBase.New()

        ' Neither docked nor anchored, so the strip keeps its own size instead of stretching with
        ' its parent.
        Me.Anchor = AnchorStyles.None
        Me.Dock = DockStyle.None
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Items.Add appends, so these buttons follow any items the designer creates.
        AddButtons()
    End Sub

    Public Sub SetScene(ByRef scene As Scene)
        m_scene = scene
    End Sub

    Public Sub AddButtons()

        ' Each button is image-only with empty Text, so its tooltip is its only label.
        With Me.btnZoomAll
            .Name = "btnZoomAll"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.ZoomAll
            .Text = ""
            .ToolTipText = "ZoomAll"
        End With

        With Me.btnZoomIn
            .Name = "btnZoomIn"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.ZoomIn
            .Text = ""
            .ToolTipText = "ZoomIn"
        End With

        With Me.btnZoomOut
            .Name = "btnZoomOut"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.ZoomOut
            .Text = ""
            .ToolTipText = "ZoomOut"
        End With

        AddHandler Me.btnZoomAll.Click, AddressOf btnZoomAll_Click
        AddHandler Me.btnZoomIn.Click, AddressOf btnZoomIn_Click
        AddHandler Me.btnZoomOut.Click, AddressOf btnZoomOut_Click

        ' The order of adding sets the display order: zoom all, then in, then out.
        Me.Items.Add(btnZoomAll)
        Me.Items.Add(btnZoomIn)
        Me.Items.Add(btnZoomOut)

    End Sub

    Private Sub btnZoomAll_Click(sender As Object, e As EventArgs)
        Call m_scene.ZoomAll()
    End Sub

    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs)
        Call m_scene.ZoomIn()
    End Sub

    Private Sub btnZoomOut_Click(sender As Object, e As EventArgs)
        Call m_scene.ZoomOut()
    End Sub
End Class
