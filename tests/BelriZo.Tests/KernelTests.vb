Imports System.IO

' The tests share the one native kernel, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test checks that a kernel geometry call returns True and leaves the expected coordinates.
''' </summary>
Public Class KernelGeometryTests

    ''' <summary>
    ''' The xUnit precision argument rounds both values to 9 decimal places, which absorbs the
    ''' floating error that sine and cosine leave in rotations.
    ''' </summary>
    Private Shared Sub AssertPoint(x As Double, y As Double, z As Double, ptP As Point3d)
        Assert.Equal(x, ptP.x, 9)
        Assert.Equal(y, ptP.y, 9)
        Assert.Equal(z, ptP.z, 9)
    End Sub

    <Fact>
    Public Sub VectorAndPointRotate()
        Dim vtV As New Vector3d(1, 0, 0)
        ' The angle is in degrees: turning (1,0,0) by 90 about Z gives (0,1,0).
        Assert.True(vtV.Rotate(Vector3d.Z_AX(), 90))
        AssertPoint(0, 1, 0, New Point3d(vtV.x, vtV.y, vtV.z))
        Dim ptP As New Point3d(2, 0, 0)
        ' The point turns about the centre (1,0,0): its offset (1,0,0) becomes (0,1,0), and adding
        ' the centre back gives (1,1,0).
        Assert.True(ptP.Rotate(New Point3d(1, 0, 0), Vector3d.Z_AX(), 90))
        AssertPoint(1, 1, 0, ptP)
    End Sub

    <Fact>
    Public Sub FrameFromThreePointsConvertsBothWays()
        Dim frRef As New Frame3d
        ' The first point is the origin and the second fixes X = (0,1,0); the third, (0,1,0), lies
        ' on the -X side of the global frame, so Y comes out as (-1,0,0) and Z = X × Y = (0,0,1).
        Assert.True(frRef.Setup(New Point3d(1, 1, 0), New Point3d(1, 2, 0), New Point3d(0, 1, 0)))
        AssertPoint(-1, 0, 0, New Point3d(frRef.VersY().x, frRef.VersY().y, frRef.VersY().z))
        Dim ptP As New Point3d(1, 3, 0)
        ' (1,3,0) minus the origin is (0,2,0); its dot with X is 2 and with Y is 0, giving local
        ' (2,0,0).
        Assert.True(ptP.ToLoc(frRef))
        AssertPoint(2, 0, 0, ptP)
        Assert.True(ptP.ToGlob(frRef))
        AssertPoint(1, 3, 0, ptP)
        ' three points on a line give no frame
        Assert.False(frRef.Setup(New Point3d(0, 0, 0), New Point3d(1, 0, 0), New Point3d(2, 0, 0)))
    End Sub

    <Fact>
    Public Sub ExplicitAxesMustBeARightHandedFrame()
        Dim ptO As New Point3d(0, 0, 0)
        ' These axes are orthogonal and right-handed but not of unit length, and the frame is
        ' still valid.
        Assert.True(New Frame3d(ptO, New Vector3d(2, 0, 0), New Vector3d(0, 3, 0), New Vector3d(0, 0, 1)).IsValid())
        Assert.False(New Frame3d(ptO, Vector3d.X_AX(), Vector3d.Y_AX(), -Vector3d.Z_AX()).IsValid())
        Assert.False(New Frame3d(ptO, Vector3d.NULL(), Vector3d.Y_AX(), Vector3d.Z_AX()).IsValid())
    End Sub

End Class

Public Class KernelTableTests

    ''' <summary>
    ''' Every table test starts here, so objects left in the shared kernel by an earlier test are
    ''' dropped. The layer group sits inside the part group, and the result is whether that pair
    ''' became current.
    ''' </summary>
    Private Shared Function NewPartLayer(ByRef nPartId As Integer, ByRef nLayerId As Integer) As Boolean
        OblanorNewFile()
        nPartId = OblanorCreateGroup(GDB_ID.ROOT)
        nLayerId = OblanorCreateGroup(nPartId)
        Return OblanorSetCurrPartLayer(nPartId, nLayerId)
    End Function

    <Fact>
    Public Sub PartLayerAndLineAreWalkedSelectedAndErased()
        Dim nPartId, nLayerId As Integer
        Assert.True(NewPartLayer(nPartId, nLayerId))
        ' CURRLAYER resolves to the layer made current by NewPartLayer.
        Dim nLine As Integer = OblanorCreateLine(GDB_ID.CURRLAYER, New Point3d(0, 0, 0), New Point3d(10, 0, 0))
        Assert.Equal(nPartId, OblanorGetFirstPart())
        Assert.Equal(nLayerId, OblanorGetFirstLayer(nPartId))
        Assert.Equal(nLine, OblanorGetFirstInGroup(nLayerId))
        Assert.Equal(GDB_TY.CRV_LINE, OblanorGetType(nLine))
        Assert.True(OblanorSelectObj(nLine))
        Assert.Equal(nLine, OblanorGetFirstSelectedObj())
        ' Erasing also removes the line from the selection and leaves the layer empty.
        Assert.True(OblanorErase(nLine))
        Assert.False(OblanorExistsObj(nLine))
        Assert.Equal(0, OblanorGetSelectedObjCount())
        Assert.Equal(GDB_ID_NULL, OblanorGetFirstInGroup(nLayerId))
    End Sub

    <Fact>
    Public Sub SaveThenOpenKeepsTheObjects()
        Dim nPartId, nLayerId As Integer
        Assert.True(NewPartLayer(nPartId, nLayerId))
        Dim nLine As Integer = OblanorCreateLine(nLayerId, New Point3d(1, 2, 3), New Point3d(4, 5, 6))
        OblanorSetName(nLine, "edge")
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "belrizo-kernel-test.nge")
        Assert.True(OblanorSaveFile(sFile, NGE.TEXT))
        ' The new file has no parts, so anything found after the open must have come from the
        ' saved file.
        Assert.True(OblanorNewFile())
        Assert.Equal(GDB_ID_NULL, OblanorGetFirstPart())
        Assert.True(OblanorOpenFile(sFile))
        Dim sName As String = ""
        ' The line keeps the same id after the save and open.
        Assert.True(OblanorGetName(nLine, sName))
        Assert.Equal("edge", sName)
        Dim ptEnd As Point3d
        Assert.True(OblanorEndPoint(nLine, GDB_ID.ROOT, ptEnd))
        Assert.Equal(6.0, ptEnd.z, 9)
        Dim sCurr As String = ""
        OblanorGetCurrFilePath(sCurr)
        Assert.Equal(sFile, sCurr)
        ' Opening a missing file returns False.
        Assert.False(OblanorOpenFile(Path.Combine(Path.GetTempPath(), "belrizo-no-such-file.nge")))
    End Sub

End Class

Public Class KernelServiceTests

    <Fact>
    Public Sub LuaEvaluatesAndReportsErrors()
        Dim dVal As Double
        Assert.True(OblanorLuaEvalNumExpr("2*(3+4)", dVal))
        Assert.Equal(14.0, dVal)
        ' The unclosed expression fails, and the Lua error text is then available from the last
        ' error.
        Assert.False(OblanorLuaEvalNumExpr("2*(", dVal))
        Dim sErr As String = ""
        Assert.True(OblanorLuaGetLastError(sErr))
        Assert.NotEmpty(sErr)
    End Sub

    <Fact>
    Public Sub IniWriteThenRead()
        Dim sIni As String = Path.Combine(Path.GetTempPath(), "belrizo-test.ini")
        ' Deleting the file first keeps values from earlier runs out of the reads below.
        File.Delete(sIni)
        Assert.True(OblanorWriteStringUtf8toIni("Paths", "Last", "C:\dati\è.nge", sIni))
        ' Writing the same key a second time replaces its value.
        Assert.True(OblanorWriteStringUtf8toIni("Paths", "Last", "second", sIni))
        Dim sVal As String = ""
        Assert.True(OblanorGetStringUtf8FromIni("Paths", "Last", "none", sVal, sIni))
        Assert.Equal("second", sVal)
        ' A key that is absent still returns True and yields the default "none".
        Assert.True(OblanorGetStringUtf8FromIni("Paths", "Other", "none", sVal, sIni))
        Assert.Equal("none", sVal)
    End Sub

    <Fact>
    Public Sub MessagesComeFromTheLoadedFile()
        Dim sMsg As String = Path.Combine(Path.GetTempPath(), "belrizo-test.msg")
        ' The file has a "# test" line before the 1001 entry, and loading must still succeed.
        File.WriteAllText(sMsg, "# test" & vbLf & "1001=Selezione" & vbLf)
        Assert.True(OblanorLoadMessages(sMsg))
        Assert.Equal("Selezione", OblanorMsg(1001))
    End Sub

    <Fact>
    Public Sub LicenceKeyIsRefused()
        Assert.False(OblanorSetKey("ANY-KEY"))
    End Sub

End Class
