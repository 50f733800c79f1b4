Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' A real Scene over the kernel's stand-in, joined to a Controller that has a new project with a
''' part and a layer; lines are drawn as the example draws them, with typed points.
''' </summary>
Public MustInherit Class SceneControllerTestBase
    Implements IDisposable

    ''' <summary>
    ''' Each derived test gets its own Scene and Controller, and the Controller draws into the Scene
    ''' it is given in the constructor.
    ''' </summary>
    Protected ReadOnly m_Scene As New Scene
    Protected ReadOnly m_Controller As New Controller

    ''' <summary>
    ''' The Scene is initialised before the Controller receives it, and NewProject(True) must
    ''' succeed so that each test starts with the part and layer the helpers draw into.
    ''' </summary>
    Protected Sub New()
        Assert.True(m_Scene.Init())
        m_Controller.SetScene(m_Scene)
        ' The modified flag is cleared before NewProject(True), and
        ' CurveToArcKeepsTheLineIdAndNewProjectLives repeats the same pair.
        OblanorResetModified()
        Assert.True(m_Controller.NewProject(True))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Scene.Terminate()
        m_Scene.Dispose()
    End Sub

    ''' <summary>
    ''' Runs LINE2P and types the two points as "x,y,z" text, one Done per step; the new line is
    ''' taken to be the last object in the current layer.
    ''' </summary>
    Protected Function Line2P(sStart As String, sEnd As String) As Integer
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.LINE2P))
        m_Controller.Done(sStart)
        m_Controller.Done(sEnd)
        Return OblanorGetLastInGroup(OblanorGetCurrLayer())
    End Function

    ''' <summary>
    ''' Reads both ends against GDB_ID.ROOT and joins them with ";", so a line from 1,2,0 to 11,2,0
    ''' gives "1.000,2.000,0.000;11.000,2.000,0.000".
    ''' </summary>
    Protected Shared Function EndPoints(nId As Integer) As String
        Dim ptS, ptE As Point3d
        Assert.True(OblanorStartPoint(nId, GDB_ID.ROOT, ptS))
        Assert.True(OblanorEndPoint(nId, GDB_ID.ROOT, ptE))
        Return ptS.ToString() & ";" & ptE.ToString()
    End Function

End Class

''' <summary>
''' The Controller driven as the example drives it: commands through ExecuteCommand, typed input
''' through Done.
''' </summary>
Public Class ControllerTests
    Inherits SceneControllerTestBase

    <Fact>
    Public Sub NewPartAndNewLayerBecomeCurrent()
        Dim nPart As Integer = OblanorGetCurrPart()
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.NEWLAYER))
        Assert.Equal(nPart, OblanorGetCurrPart())
        ' There are two layers: the one NewProject made and the new one, both in the unchanged
        ' current part.
        Assert.Equal(2, CountLayers(nPart))
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.NEWPART))
        Assert.NotEqual(nPart, OblanorGetCurrPart())
        ' The new part becomes current, and its first layer becomes the current layer.
        Assert.Equal(OblanorGetFirstLayer(OblanorGetCurrPart()), OblanorGetCurrLayer())
    End Sub

    ''' <summary>
    ''' Walks the layer chain from the first layer until GDB_ID_NULL, so a part with no layers gives
    ''' 0.
    ''' </summary>
    Private Shared Function CountLayers(nPart As Integer) As Integer
        Dim n As Integer = 0
        Dim nLay As Integer = OblanorGetFirstLayer(nPart)
        While nLay <> GDB_ID_NULL
            n += 1
            nLay = OblanorGetNextLayer(nLay)
        End While
        Return n
    End Function

    <Fact>
    Public Sub Line2PFromTypedPoints()
        Dim nLine As Integer = Line2P("1,2,0", "11,2,0")
        Assert.Equal(GDB_TY.CRV_LINE, OblanorGetType(nLine))
        Assert.Equal("1.000,2.000,0.000;11.000,2.000,0.000", EndPoints(nLine))
    End Sub

    <Fact>
    Public Sub TextThatDoesNotParseLeavesTheCommandAtItsStep()
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.LINE2P))
        m_Controller.Done("1,2,0")
        ' Text that is not a point is rejected without ending the command, so no object exists yet
        ' and the next valid point still completes the line from 1,2,0.
        m_Controller.Done("not a point")
        Assert.Equal(GDB_ID_NULL, OblanorGetFirstInGroup(OblanorGetCurrLayer()))
        m_Controller.Done("5,2,0")
        Assert.Equal("1.000,2.000,0.000;5.000,2.000,0.000", EndPoints(OblanorGetFirstInGroup(OblanorGetCurrLayer())))
    End Sub

    <Fact>
    Public Sub CircleFromCenterAndPoint()
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.CIRCLECP))
        m_Controller.Done("0,0,0")
        m_Controller.Done("5,0,0")
        Dim nCircle As Integer = OblanorGetLastInGroup(OblanorGetCurrLayer())
        Assert.Equal(GDB_TY.CRV_ARC, OblanorGetType(nCircle))
    End Sub

    <Fact>
    Public Sub MoveOfTheSelectedLine()
        Dim nLine As Integer = Line2P("0,0,0", "10,0,0")
        ' Selecting the line first gives MOVE its object; the two typed points are base and
        ' target, so the shift is 0,5,0 and 10,0,0 goes to 10,5,0.
        m_Controller.MouseSelectedObj(nLine, True)
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.MOVE))
        m_Controller.Done("0,0,0")
        m_Controller.Done("0,5,0")
        Assert.Equal("0.000,5.000,0.000;10.000,5.000,0.000", EndPoints(nLine))
    End Sub

    <Fact>
    Public Sub DeleteErasesTheSelection()
        Dim nLine1 As Integer = Line2P("0,0,0", "10,0,0")
        Dim nLine2 As Integer = Line2P("0,1,0", "10,1,0")
        m_Controller.MouseSelectedObj(nLine1, True)
        ' GDB_ID.SEL is set as the last integer so that DELETE acts on the selection: only nLine1
        ' goes, and nLine2 stays.
        m_Controller.SetLastInteger(GDB_ID.SEL)
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.DELETE))
        Assert.False(OblanorExistsObj(nLine1))
        Assert.True(OblanorExistsObj(nLine2))
    End Sub

    <Fact>
    Public Sub SavedProjectOpensWithItsObjects()
        Dim nLine As Integer = Line2P("1,1,1", "2,2,2")
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "belrizo-controller-test.nge")
        Assert.True(m_Controller.SetCurrFile(sFile))
        Assert.True(m_Controller.SaveProject())
        ' Saving clears the modified flag, and reopening later restores the line under its old id
        ' nLine.
        Assert.False(m_Controller.GetModified())
        Assert.True(m_Controller.NewProject())
        Assert.False(OblanorExistsObj(nLine))
        Assert.True(m_Controller.OpenProject(sFile, False))
        Assert.Equal("1.000,1.000,1.000;2.000,2.000,2.000", EndPoints(nLine))
        Assert.Equal(sFile, m_Controller.GetCurrFile())
    End Sub

    <Fact>
    Public Sub ExecRunsALuaScript()
        Dim sScript As String = Path.Combine(Path.GetTempPath(), "belrizo-test.lua")
        ' The script sets a Lua global that is read back as an integer: 6 * 7 gives 42.
        File.WriteAllText(sScript, "belrizo_answer = 6 * 7")
        Assert.True(m_Controller.Exec(sScript, False))
        Dim nVal As Integer
        Assert.True(OblanorLuaGetGlobIntVar("belrizo_answer", nVal))
        Assert.Equal(42, nVal)
    End Sub

    <Fact>
    Public Sub ImportOfAnUnknownTypeFails()
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "belrizo-test.xyz")
        ' ImportProject returns False for a file with the .xyz extension.
        File.WriteAllText(sFile, "?")
        Assert.False(m_Controller.ImportProject(sFile, False))
    End Sub

    <Fact>
    Public Sub Rotate3DTakesATypedReferencePoint()
        Dim nLine As Integer = Line2P("1,0,0", "2,0,0")
        m_Controller.MouseSelectedObj(nLine, True)
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.ROTATE3D))
        ' The first two points put the axis along z through the origin, followed by the reference
        ' point and the angle 90; a quarter turn about z takes 1,0,0 to 0,1,0 and 2,0,0 to 0,2,0.
        For Each sText As String In {"0,0,0", "0,0,1", "1,0,0", "90"}
            m_Controller.Done(sText)
        Next
        Assert.Equal("0.000,1.000,0.000;0.000,2.000,0.000", EndPoints(nLine))
    End Sub

    <Fact>
    Public Sub AngularDimensionSuggestsAPointBesideTheVertex()
        Dim sShown As String = ""
        ' SetInputBoxText carries the text the Controller proposes; for the vertex 5,5,0 it is
        ' 15,5,0, ten units along x.
        AddHandler m_Controller.SetInputBoxText, Sub(sText) sShown = sText
        Line2P("0,0,0", "1,0,0")
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.ANGULARDIMENSION))
        m_Controller.Done("5,5,0")
        Assert.Equal("15,5,0", sShown)
    End Sub

    <Fact>
    Public Sub CurveToArcKeepsTheLineIdAndNewProjectLives()
        Dim nLine As Integer = Line2P("0,0,0", "10,0,0")
        m_Controller.MouseSelectedObj(nLine, True)
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.CURVETOARC))
        m_Controller.Done("0,0,0")
        m_Controller.Done("5,3,0")
        ' The line keeps its id and its ends but becomes an arc; as in the constructor, the flag
        ' is then cleared before NewProject(True), and the new project no longer holds the object.
        Assert.Equal(GDB_TY.CRV_ARC, OblanorGetType(nLine))
        Assert.Equal("0.000,0.000,0.000;10.000,0.000,0.000", EndPoints(nLine))
        OblanorResetModified()
        Assert.True(m_Controller.NewProject(True))
        Assert.False(OblanorExistsObj(nLine))
    End Sub

    <Fact>
    Public Sub CurveBezierRunsFromTheTypedStartToTheTypedEnd()
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.CURVEBEZIER))
        ' The five inputs are, in order, the start point, 90, the end point, 90 and the pair
        ' 0.5,0.5; the Bezier runs from the typed start to the typed end.
        For Each sText As String In {"0,0,0", "90", "10,0,0", "90", "0.5,0.5"}
            m_Controller.Done(sText)
        Next
        Dim nCurve As Integer = OblanorGetLastInGroup(OblanorGetCurrLayer())
        Assert.Equal(GDB_TY.CRV_BEZ, OblanorGetType(nCurve))
        Assert.Equal("0.000,0.000,0.000;10.000,0.000,0.000", EndPoints(nCurve))
    End Sub

    <Fact>
    Public Sub ChangeColorColoursTheSelection()
        Dim nLine As Integer = Line2P("0,0,0", "10,0,0")
        m_Controller.MouseSelectedObj(nLine, True)
        Dim colLine As Color3d
        ' OblanorGetColor fails for the new line and succeeds once CHANGECOLOR has run.
        Assert.False(OblanorGetColor(nLine, colLine))
        ' the colour dialog is closed with OK as soon as it shows
        Dim tmrOk As New Timer With {.Interval = 50}
        ' A Forms timer ticks on the UI thread, and the modal dialog's message loop keeps it
        ' ticking while ExecuteCommand waits.
        AddHandler tmrOk.Tick, Sub() PressOk(tmrOk)
        tmrOk.Start()
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.CHANGECOLOR))
        Assert.True(OblanorGetColor(nLine, colLine))
    End Sub

    ''' <summary>
    ''' Searches every open form on each tick and stops the timer only when an OK button is found,
    ''' so earlier ticks just retry; stopping before the click means no later tick fires.
    ''' </summary>
    Private Shared Sub PressOk(tmrOk As Timer)
        For Each frm As Form In Application.OpenForms
            Dim btnOk As Button = FindOk(frm)
            If btnOk IsNot Nothing Then
                tmrOk.Stop()
                btnOk.PerformClick()
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Searches the control tree depth-first for a Button whose text is exactly "OK" and returns
    ''' Nothing if there is none.
    ''' </summary>
    Private Shared Function FindOk(ctl As Control) As Button
        For Each ctlChild As Control In ctl.Controls
            If TypeOf ctlChild Is Button AndAlso ctlChild.Text = "OK" Then Return CType(ctlChild, Button)
            Dim btnOk As Button = FindOk(ctlChild)
            If btnOk IsNot Nothing Then Return btnOk
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub RotateByTwoTypedPoints()
        Dim nLine As Integer = Line2P("10,0,0", "20,0,0")
        m_Controller.MouseSelectedObj(nLine, True)
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.ROTATE))
        ' The centre is 0,0,0, then the turn goes from 10,0,0 toward -10,0,0, which is a half
        ' turn, so the line from 10 to 20 on x ends up from -10 to -20.
        For Each sText As String In {"0,0,0", "10,0,0", "-10,0,0"}
            m_Controller.Done(sText)
        Next
        Assert.Equal("-10.000,0.000,0.000;-20.000,0.000,0.000", EndPoints(nLine))
    End Sub

    <Fact>
    Public Sub ContinueJoinsTheLinesInOneCompositeCurve()
        ' With continue set, the three points give two segments joined into one composite;
        ' ResetStatus ends the command, and the layer then holds only that composite from 0,0,0 to
        ' 10,5,0.
        m_Controller.SetContinue()
        Assert.True(m_Controller.ExecuteCommand(Controller.CMD.LINE2P))
        For Each sText As String In {"0,0,0", "10,0,0", "10,5,0"}
            m_Controller.Done(sText)
        Next
        m_Controller.ResetStatus()
        Dim nCompo As Integer = OblanorGetFirstInGroup(OblanorGetCurrLayer())
        Assert.Equal(GDB_TY.CRV_COMPO, OblanorGetType(nCompo))
        Assert.Equal(GDB_ID_NULL, OblanorGetNext(nCompo))
        Assert.Equal("0.000,0.000,0.000;10.000,5.000,0.000", EndPoints(nCompo))
    End Sub

End Class
