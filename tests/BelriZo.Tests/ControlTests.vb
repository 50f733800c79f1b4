Imports System.Windows.Forms

''' <summary>
''' The controls joined as the example host joins them: a Scene initialised on the kernel, and the
''' toolbars and the look-from box handed that Scene.
''' </summary>
Public Class ControlTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for every test, so each test gets its own Scene, initialised in
    ''' the constructor and torn down in Dispose.
    ''' </summary>
    Private ReadOnly m_Scene As New Scene

    Public Sub New()
        Assert.True(m_Scene.Init())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Scene.Terminate()
        m_Scene.Dispose()
    End Sub

    <Fact>
    Public Sub SceneInitOpensItsOwnContext()
        Assert.NotEqual(0, m_Scene.GetCtx())
        ' The context Init opens must also be the current one, because the tests below read the
        ' show mode and the view through global kernel calls that take no context.
        Assert.Equal(m_Scene.GetCtx(), OblanorGetCurrentContext())
    End Sub

    <Fact>
    Public Sub RenderingShadingSetsTheShowMode()
        Dim ts As New tsRendering
        ts.SetScene(m_Scene)
        ts.btnShading.PerformClick()
        Assert.Equal(CInt(SM.SHADING), OblanorGetShowMode())
        Assert.True(ts.btnShading.Checked)
        ' Wireframe unchecks Shading, so the two buttons act as one exclusive choice.
        ts.btnWireframe.PerformClick()
        Assert.Equal(CInt(SM.WIREFRAME), OblanorGetShowMode())
        Assert.False(ts.btnShading.Checked)
    End Sub

    <Fact>
    Public Sub LookFromButtonsSetTheView()
        Dim nDir As Integer
        Dim ts As New tsLookFrom
        ts.SetScene(m_Scene)
        ' Toolbar buttons are looked up by item name, and OblanorGetView returns the view through
        ' the ByRef nDir.
        ts.Items("btnTop").PerformClick()
        Assert.True(OblanorGetView(nDir))
        Assert.Equal(CInt(VT.TOP), nDir)
        Dim gb As New gbLookFrom
        gb.SetScene(m_Scene)
        ' Controls.Find with True also searches nested controls, and the first match is used.
        CType(gb.Controls.Find("btnFront", True)(0), Button).PerformClick()
        Assert.True(OblanorGetView(nDir))
        Assert.Equal(CInt(VT.FRONT), nDir)
    End Sub

    <Fact>
    Public Sub GetDistAndAnalyzeExcludeEachOther()
        Dim ts As New tsInfo
        ts.SetScene(m_Scene)
        Dim nClosedGetDist As Integer = 0
        AddHandler m_Scene.OnCloseGetDist, Sub(s) nClosedGetDist += 1
        ts.btnGetDist.PerformClick()
        Assert.True(ts.btnGetDist.Checked)
        ' Turning Analyze on while GetDist is on switches GetDist off and raises OnCloseGetDist
        ' exactly once, which the handler counts.
        ts.btnAnalyze.PerformClick()
        Assert.True(ts.btnAnalyze.Checked)
        Assert.False(ts.btnGetDist.Checked)
        Assert.Equal(1, nClosedGetDist)
        ' A second click toggles Analyze off.
        ts.btnAnalyze.PerformClick()
        Assert.False(ts.btnAnalyze.Checked)
    End Sub

End Class
