''' <summary>
''' User control offering six view buttons that reorient an attached Scene. The constructor adds a
''' TableLayoutPanel, runs the designer's InitializeComponent, and then calls AddButtons, which lays
''' the buttons out in a three-column by two-row grid and wires each Click to a handler. SetScene
''' supplies the scene those handlers call, and it must come before the first click.
''' </summary>
Public Class gbLookFrom

    ''' <summary>
    ''' Stays Nothing until SetScene is called, so a click before then throws
    ''' NullReferenceException.
    ''' </summary>
    Dim m_scene As Scene

    Private tlpPanel As New TableLayoutPanel
    Private btnTop As New Button
    Private btnIso As New Button
    Private btnFront As New Button
    Private btnBack As New Button
    Private btnLeft As New Button
    Private btnRight As New Button

    Public Sub New()

        Me.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Dock = System.Windows.Forms.DockStyle.None

        Me.Controls.Add(tlpPanel)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent

        AddButtons()

    End Sub

    Public Sub SetScene(ByRef scene As Scene)
        m_scene = scene
    End Sub

    Public Sub AddButtons()

        With tlpPanel
            .ColumnCount = 3
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.0F))
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.0F))
            .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.0F))
            .Dock = DockStyle.Fill

            .RowCount = 2
            .RowStyles.Add(New RowStyle(SizeType.Percent, 50.0F))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 50.0F))

            ' Controls.Add takes the column before the row, so each column stacks a pair: Top over
            ' Iso, Front over Back, and Left over Right.
            .Controls.Add(btnTop, 0, 0)
            .Controls.Add(btnIso, 0, 1)
            .Controls.Add(btnFront, 1, 0)
            .Controls.Add(btnBack, 1, 1)
            .Controls.Add(btnLeft, 2, 0)
            .Controls.Add(btnRight, 2, 1)
        End With

        With Me.btnTop
            .Dock = DockStyle.Fill
            .Name = "btnTop"
            .Text = "Top"
        End With

        With Me.btnIso
            .Dock = DockStyle.Fill
            .Name = "btnIso"
            .Text = "Iso"
        End With

        With Me.btnFront
            .Dock = DockStyle.Fill
            .Name = "btnFront"
            .Text = "Front"
        End With

        With Me.btnBack
            .Dock = DockStyle.Fill
            .Name = "btnBack"
            .Text = "Back"
        End With

        With Me.btnLeft
            .Dock = DockStyle.Fill
            .Name = "btnLeft"
            .Text = "Left"
        End With

        With Me.btnRight
            .Dock = DockStyle.Fill
            .Name = "btnRight"
            .Text = "Right"
        End With

        AddHandler Me.btnTop.Click, AddressOf btnTop_Click
        AddHandler Me.btnIso.Click, AddressOf btnIso_Click
        AddHandler Me.btnFront.Click, AddressOf btnFront_Click
        AddHandler Me.btnBack.Click, AddressOf btnBack_Click
        AddHandler Me.btnLeft.Click, AddressOf btnLeft_Click
        AddHandler Me.btnRight.Click, AddressOf btnRight_Click

    End Sub

    Private Sub btnTop_Click(sender As Object, e As EventArgs)
        m_scene.TopView()
    End Sub

    Private Sub btnIso_Click(sender As Object, e As EventArgs)
        ' The Iso button uses the south-west isometric view.
        m_scene.IsoViewSW()
    End Sub

    Private Sub btnFront_Click(sender As Object, e As EventArgs)
        m_scene.FrontView()
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs)
        m_scene.BackView()
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs)
        m_scene.LeftView()
    End Sub

    Private Sub btnRight_Click(sender As Object, e As EventArgs)
        m_scene.RightView()
    End Sub


End Class
