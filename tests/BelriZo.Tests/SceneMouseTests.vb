Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The Scene's mouse jobs, with the Scene joined to the Controller as the example joins them and
''' clicks handed to the Scene as its window hands them. The scene's client area is 440 by 440
''' pixels; zoom all on the empty project shows the default 100 mm box with a tenth of margin, so a
''' pixel is 0.25 mm and the centre pixel (220, 220) is the origin, in the top view.
''' </summary>
Public Class SceneMouseTests
    Inherits SceneControllerTestBase

    ''' <summary> Hands the Scene a left button event, as its window does. </summary>
    Private Sub Mouse(sHandler As String, nX As Integer, nY As Integer)
        GetType(Control).GetMethod(sHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_Scene, {New MouseEventArgs(MouseButtons.Left, 1, nX, nY, 0)})
    End Sub

    Private Sub Click(nX As Integer, nY As Integer)
        Mouse("OnMouseDown", nX, nY)
        Mouse("OnMouseUp", nX, nY)
    End Sub

    Public Sub New()
        m_Scene.Size = New Size(442, 442)
        AddHandler m_Scene.OnMouseSelectedObj, Sub(s, nId, bLast) m_Controller.MouseSelectedObj(nId, bLast)
        AddHandler m_Scene.OnMouseSelectedPoint, Sub(s, ptP, nSep, nId) m_Controller.MouseSelectedPoint(ptP, nSep, nId, True)
        AddHandler m_Scene.OnMousePointFromSelection, Sub(s, nId, ptP, nAux) m_Controller.SetPointFromSelection(nId, ptP, nAux)
        m_Scene.TopView()
        m_Scene.ZoomAll()
    End Sub

    Private Function ClickedLine(nX As Integer, nY As Integer) As String
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.LINE2P))
        Click(220, 220)
        Click(nX, nY)
        Return EndPoints(OblanorGetLastInGroup(OblanorGetCurrLayer()))
    End Function

    <Fact>
    Public Sub ClickDuringLine2PGivesTheGridPointUnderIt()
        Assert.Equal("0.000,0.000,0.000;10.000,5.000,0.000", ClickedLine(259, 200))
    End Sub

    <Fact>
    Public Sub ZoomInChangesThePointAPixelGives()
        Dim ts As New tsZoom
        ts.SetScene(m_Scene)
        ts.Items("btnZoomIn").PerformClick()
        Assert.Equal("0.000,0.000,0.000;8.000,4.000,0.000", ClickedLine(259, 200))
    End Sub

    <Fact>
    Public Sub ClickOnALineSelectsIt()
        Dim nLine As Integer = Line2P("0,0,0", "10,0,0")
        Click(240, 230)
        Assert.False(OblanorIsSelectedObj(nLine))
        Click(240, 221)
        Assert.True(OblanorIsSelectedObj(nLine))
    End Sub

    <Fact>
    Public Sub WindowDragSelectsWhatLiesInsideItAndNothingOutside()
        Dim nInside As Integer = Line2P("0,0,0", "10,0,0")
        Dim nOutside As Integer = Line2P("0,20,0", "10,20,0")
        ' the scene menu's window selection, clicked as the menu reports a click
        Dim mnu As ContextMenuStrip = m_Scene.ContextMenuStrip
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mnu, {New ToolStripItemClickedEventArgs(mnu.Items("cmdWinSelect"))})
        Mouse("OnMouseDown", 200, 240)
        Mouse("OnMouseUp", 280, 200)
        Assert.True(OblanorIsSelectedObj(nInside))
        Assert.False(OblanorIsSelectedObj(nOutside))
    End Sub

End Class
