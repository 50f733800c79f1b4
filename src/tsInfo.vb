''' <summary>
''' Provides a toolbar with two toggle buttons, GetDist and Analyze, which switch the Scene set by
''' SetScene into a distance status or an analysis status and back again. A click flips Checked by
''' hand, and the CheckedChanged handlers do the actual work. As a result the two buttons exclude
''' each other: checking one unchecks the other, whose handler then resets its own status. Both
''' buttons are public, and setting their Checked from outside runs the same handlers.
''' </summary>
Public Class tsInfo
    Inherits ToolStrip

#Region "Private data"
    Private m_scene As Scene

    ' ToolStripButton visibili sulla ToolBar
    Public btnGetDist As New ToolStripButton
    Public btnAnalyze As New ToolStripButton
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()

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
        ' BtnGetDist
        With btnGetDist
            .Name = "btnGetDist"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.GetDist
            .Checked = False
            .Text = ""
            .ToolTipText = "GetDist"
        End With

        ' BtnAnalyze
        With btnAnalyze
            .Name = "btnAnalyze"
            .AutoToolTip = True
            .DisplayStyle = ToolStripItemDisplayStyle.Image
            .Image = My.Resources.Resources.Analyze
            .Checked = False
            .Text = ""
            .ToolTipText = "Analyze"
        End With

        AddHandler btnGetDist.Click, AddressOf btnGetDist_Click
        AddHandler btnGetDist.CheckedChanged, AddressOf btnGetDist_CheckedChanged
        AddHandler btnAnalyze.Click, AddressOf btnAnalyze_Click
        AddHandler btnAnalyze.CheckedChanged, AddressOf btnAnalyze_CheckedChanged

        Me.Items.Add(btnGetDist)
        Me.Items.Add(btnAnalyze)

    End Sub
#End Region

#Region "ToolBar Button Callbacks"
    ''' <summary>
    ''' Toggling here raises CheckedChanged, and that handler is where the scene status actually
    ''' changes.
    ''' </summary>
    Private Sub btnGetDist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If btnGetDist.Checked Then
            btnGetDist.Checked = False
        Else
            btnGetDist.Checked = True
        End If
    End Sub

    Private Sub btnGetDist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If btnGetDist.Checked Then
            ' Unchecking Analyze first runs btnAnalyze_CheckedChanged, which calls
            ' ResetStatusAnalyze, before SetStatusGetDistance runs below.
            btnAnalyze.Checked = False
            m_scene.SetStatusGetDistance()
        Else
            ' Remembers the current context, switches to the scene's context only if the two
            ' differ, resets there, and then restores the remembered context. For example, current
            ' context 2 and scene context 5 give: set 5, reset, set 2.
            Dim nCtx As Integer = OblanorGetCurrentContext()
            If nCtx <> m_scene.GetCtx Then
                OblanorSetCurrentContext(m_scene.GetCtx())
            End If
            m_scene.ResetStatusGetDistance()
            If nCtx <> m_scene.GetCtx Then
                OblanorSetCurrentContext(nCtx)
            End If
        End If
    End Sub

    Private Sub btnAnalyze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If btnAnalyze.Checked Then
            btnAnalyze.Checked = False
        Else
            btnAnalyze.Checked = True
        End If
    End Sub

    Private Sub btnAnalyze_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If btnAnalyze.Checked Then
            btnGetDist.Checked = False
            m_scene.SetStatusAnalyze()
        Else
            ' Unlike the distance reset, this reset runs in whatever context is current.
            m_scene.ResetStatusAnalyze()
        End If
    End Sub
#End Region

End Class
