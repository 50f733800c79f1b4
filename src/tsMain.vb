' Provides the project toolbar: five image-only buttons, New, Open, Save, Import and Export, each
' of which forwards its click to one method of the Controller set by SetController. No state is
' kept between clicks, and every decision about the project is left to the Controller.
' SetController must run before the first click, because the handlers use m_Controller without a
' check.
Imports System.Windows.Forms

Public Class tsMain
    Inherits ToolStrip

#Region "Private data"
    ''' <summary>
    ''' This is set only through SetController, and none of the handlers work while it is Nothing.
    ''' </summary>
    Private m_Controller As Controller

    ' ToolStripButton visibili sulla ToolBar
    Private btnNew As New ToolStripButton
    Private btnOpen As New ToolStripButton
    Private btnSave As New ToolStripButton
    Private btnImport As New ToolStripButton
    Private btnExport As New ToolStripButton
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

        ' The strip is neither anchored nor docked, so the container holding it decides its
        ' placement.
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
        ' btnNew
        With btnNew
            .Name = "btnNew"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            ' The resource is named _New because New is a reserved word in Visual Basic.
            .Image = My.Resources.Resources._New
            .Text = ""
            .ToolTipText = "New"
        End With

        ' btnOpen
        With btnOpen
            .Name = "btnOpen"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.Open
            .Text = ""
            .ToolTipText = "Open"
        End With

        ' btnSave
        With btnSave
            .Name = "btnSave"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.Save
            .Text = ""
            .ToolTipText = "Save"
        End With

        ' btnImport
        With btnImport
            .Name = "btnImport"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.Import
            .Text = ""
            .ToolTipText = "Import"
        End With

        ' btnExport
        With btnExport
            .Name = "btnExport"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.Export
            .Text = ""
            .ToolTipText = "Export"
        End With

        ' AddHandler is needed because the buttons are plain fields and are not declared
        ' WithEvents.
        AddHandler btnNew.Click, AddressOf btnNew_Click
        AddHandler btnOpen.Click, AddressOf btnOpen_Click
        AddHandler btnSave.Click, AddressOf btnSave_Click
        AddHandler btnImport.Click, AddressOf btnImport_Click
        AddHandler btnExport.Click, AddressOf btnExport_Click

        ' The order of these Add calls sets the order in which the buttons appear on the strip.
        Me.Items.Add(btnNew)
        Me.Items.Add(btnOpen)
        Me.Items.Add(btnSave)
        Me.Items.Add(btnImport)
        Me.Items.Add(btnExport)
    End Sub
#End Region

#Region "ToolBar Button Callbacks"
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Passes False, whereas Open, Import and Export pass an empty string and True.
        m_Controller.NewProject(False)
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Controller.OpenProject(String.Empty, True)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Save is the only button that passes a value from NGE, namely CMPTEXT.
        m_Controller.SaveProject(NGE.CMPTEXT)
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Controller.ImportProject(String.Empty, True)
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_Controller.ExportProject(String.Empty, True)
    End Sub
#End Region

End Class
