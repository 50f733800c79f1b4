''' <summary>
''' Provides a toolbar with a single image-only Exec button, whose click calls Controller.Exec with
''' an empty string and True. SetController must run before the first click, because the handler
''' uses m_Controller without a check.
''' </summary>
Public Class tsExec
    Inherits ToolStrip

#Region "Private data"
    Private m_Controller As Controller

    ' ToolStripButton visibili sulla ToolBar
    Private btnExec As New ToolStripButton
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        ' The strip is neither anchored nor docked, so the control that holds it decides where it
        ' sits.
        Me.Anchor = AnchorStyles.None
        Me.Dock = DockStyle.None

        Me.InitializeComponent()

        Me.AddButtons()

    End Sub
#End Region

#Region "Set component"
    Public Sub SetController(ByRef controller As Controller)
        m_Controller = controller
    End Sub

    Public Sub AddButtons()
        ' btnExec
        With btnExec
            .Name = "btnExec"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.Exec
            .Text = ""
            .ToolTipText = "Exec"
        End With
        AddHandler btnExec.Click, AddressOf btnExec_Click

        Me.Items.Add(btnExec)
    End Sub
#End Region

#Region "ToolBar Button Callbacks"
    Private Sub btnExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Controller.Exec(String.Empty, True)
    End Sub
#End Region

End Class
