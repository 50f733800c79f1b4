Option Strict On
Option Explicit On
Option Infer Off

Partial Public Module OblanorInterface

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCircleCP(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtOn As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one. A native DLL loads only into
        ' a process of the same bitness, so the _32 or _64 entry point is chosen at run time.
        ' Every wrapper in this module repeats this test, and both branches must receive the same
        ' arguments in the same order.
        If IntPtr.Size = 4 Then
            ' Wrappers that take nRefType default it to GDB_RT.LOC and forward it unchanged as the
            ' last argument.
            Return OblanorCreateCircleCP_32(nParentId, PtCen, PtOn, nRefType)
        Else
            ' Any pointer size other than 4 lands here, so an 8-byte process calls into
            ' C_sDllEgn64. The 32-bit library is never touched on this path, because a library
            ' named in a DllImport is loaded only when one of its functions is first called.
            Return OblanorCreateCircleCP_64(nParentId, PtCen, PtOn, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCircleCPEx(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtOn As Point3d, ByVal nSepO As SEP, ByVal nIdO As Integer, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' IntPtr.Size cannot change while the process runs, so each call within one process always
        ' takes the same branch. The test costs nothing beyond reading the size.
        If IntPtr.Size = 4 Then
            ' nSepO and nIdO sit between PtOn and nRefType, both here and in the import. The
            ' engine matches arguments by position, so adding a parameter in one place only would
            ' shift every later value by one slot.
            Return OblanorCreateCircleCPEx_32(nParentId, PtCen, PtOn, nSepO, nIdO, nRefType)
        Else
            ' The 64-bit branch mirrors the 32-bit one argument for argument. If only one branch
            ' is edited, 32-bit and 64-bit hosts will silently behave differently for the same
            ' call.
            Return OblanorCreateCircleCPEx_64(nParentId, PtCen, PtOn, nSepO, nIdO, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCircle2P(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The 2P circle takes only two points, so it needs no separator or extra id, unlike the Ex
        ' form above.
        If IntPtr.Size = 4 Then
            ' PtStart and PtEnd are ByRef both here and in the import, which matches a native
            ' parameter that takes each point by address. Switching either to ByVal would push the
            ' whole structure onto the stack instead of a pointer, and every later argument would
            ' land in the wrong place.
            Return OblanorCreateCircle2P_32(nParentId, PtStart, PtEnd, nRefType)
        Else
            ' The engine's integer result goes straight back to the caller. Neither branch checks
            ' or translates it, so any failure code the engine uses reaches the caller unchanged.
            Return OblanorCreateCircle2P_64(nParentId, PtStart, PtEnd, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCircle3P(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtMid As Point3d, ByRef PtEnd As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Three ByRef points follow nParentId, and nRefType is again the last argument.
        If IntPtr.Size = 4 Then
            ' PtStart, PtMid and PtEnd are passed in that order. Swapping PtMid with either end
            ' changes which point the engine receives as the middle one, without any error at this
            ' level.
            Return OblanorCreateCircle3P_32(nParentId, PtStart, PtMid, PtEnd, nRefType)
        Else
            ' This is the same three-point order on the 64-bit side. The list must stay in step
            ' with the 32-bit call above it.
            Return OblanorCreateCircle3P_64(nParentId, PtStart, PtMid, PtEnd, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArc(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByVal dRad As Double, ByVal dAngIniDeg As Double, ByVal dAngCenDeg As Double, ByVal dDeltaN As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Here one ByRef point is followed by four plain doubles, not more points.
        If IntPtr.Size = 4 Then
            ' dRad, dAngIniDeg, dAngCenDeg and dDeltaN are forwarded unchanged, so no angle
            ' conversion or range check happens in this wrapper. A negative or zero value reaches
            ' the engine exactly as the caller gave it.
            Return OblanorCreateArc_32(nParentId, PtCen, dRad, dAngIniDeg, dAngCenDeg, dDeltaN, nRefType)
        Else
            ' The four doubles keep the same order as in the 32-bit call. Because they share one
            ' type, the compiler cannot catch two of them being swapped.
            Return OblanorCreateArc_64(nParentId, PtCen, dRad, dAngIniDeg, dAngCenDeg, dDeltaN, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArc3P(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtMid As Point3d, ByRef PtEnd As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' This has the same argument shape as OblanorCreateCircle3P. Only the entry point differs,
        ' so it is easy to call the wrong one by mistake when editing.
        If IntPtr.Size = 4 Then
            ' PtMid is the second point, between PtStart and PtEnd, just as in the three-point
            ' circle.
            Return OblanorCreateArc3P_32(nParentId, PtStart, PtMid, PtEnd, nRefType)
        Else
            ' The 64-bit call forwards the same three points and nRefType.
            Return OblanorCreateArc3P_64(nParentId, PtStart, PtMid, PtEnd, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArcC2P(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' PtCen comes first, ahead of PtStart and PtEnd, and all three are ByRef points.
        If IntPtr.Size = 4 Then
            ' The centre is passed as a separate point from the two ends, so three positions reach
            ' the engine. None of them is checked for consistency here.
            Return OblanorCreateArcC2P_32(nParentId, PtCen, PtStart, PtEnd, nRefType)
        Else
            ' The 64-bit branch must keep PtCen first as well. The native signature in both
            ' libraries expects it in that slot.
            Return OblanorCreateArcC2P_64(nParentId, PtCen, PtStart, PtEnd, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArcC2PEx(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtStart As Point3d, ByVal nSepS As SEP, ByVal nIdS As Integer, ByRef PtEnd As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' nSepS and nIdS sit between PtStart and PtEnd, not at the end as in
        ' OblanorCreateCircleCPEx. An argument list copied from that wrapper would put them in the
        ' wrong place.
        If IntPtr.Size = 4 Then
            ' Here the order is PtCen, PtStart, nSepS, nIdS, PtEnd, nRefType, which matches the
            ' import exactly.
            Return OblanorCreateArcC2PEx_32(nParentId, PtCen, PtStart, nSepS, nIdS, PtEnd, nRefType)
        Else
            ' The 64-bit side has the same interleaved order, with PtEnd after the separator and
            ' id pair.
            Return OblanorCreateArcC2PEx_64(nParentId, PtCen, PtStart, nSepS, nIdS, PtEnd, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArc2PR(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dRad As Double, ByVal bCCW As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' bCCW is the only Boolean among the arc-by-points creators.
        If IntPtr.Size = 4 Then
            ' Default P/Invoke marshalling sends bCCW as a 4-byte Win32 BOOL, where True becomes a
            ' nonzero value and False becomes 0. dRad goes just before it, unchecked.
            Return OblanorCreateArc2PR_32(nParentId, PtStart, PtEnd, dRad, bCCW, nRefType)
        Else
            ' The 64-bit call passes bCCW in the same slot, after dRad and before nRefType.
            Return OblanorCreateArc2PR_64(nParentId, PtStart, PtEnd, dRad, bCCW, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArc2PD(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dDirSDeg As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' A single double, dDirSDeg, gives the start direction here, whereas OblanorCreateArc2PV
        ' takes a Vector3d for the same role.
        If IntPtr.Size = 4 Then
            ' dDirSDeg is forwarded exactly as received, so the wrapper applies no degree
            ' normalisation.
            Return OblanorCreateArc2PD_32(nParentId, PtStart, PtEnd, dDirSDeg, nRefType)
        Else
            ' The 64-bit branch uses the same four-plus-one argument list.
            Return OblanorCreateArc2PD_64(nParentId, PtStart, PtEnd, dDirSDeg, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArc2PDEx(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nSepE As SEP, ByVal nIdE As Integer, ByVal dDirSDeg As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' This variant adds nSepE and nIdE right after PtEnd and before dDirSDeg.
        If IntPtr.Size = 4 Then
            ' The position of nSepE and nIdE differs from the ArcC2PEx wrapper, where the pair
            ' follows the start point. Each Ex wrapper must be checked against its own import.
            Return OblanorCreateArc2PDEx_32(nParentId, PtStart, PtEnd, nSepE, nIdE, dDirSDeg, nRefType)
        Else
            ' The 64-bit call keeps nSepE and nIdE ahead of dDirSDeg.
            Return OblanorCreateArc2PDEx_64(nParentId, PtStart, PtEnd, nSepE, nIdE, dDirSDeg, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateArc2PV(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByRef VtDirS As Vector3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' VtDirS is a ByRef Vector3d, unlike the double direction of the 2PD forms.
        If IntPtr.Size = 4 Then
            ' The vector is passed by reference next to the two ByRef points, so all three
            ' structures reach the engine by address.
            Return OblanorCreateArc2PV_32(nParentId, PtStart, PtEnd, VtDirS, nRefType)
        Else
            ' The 64-bit side uses the same argument order, with VtDirS after PtEnd.
            Return OblanorCreateArc2PV_64(nParentId, PtStart, PtEnd, VtDirS, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateBiArc(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dDirSDeg As Double, ByVal dDirEDeg As Double, ByVal dPar As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Here two end directions and dPar follow the two points.
        If IntPtr.Size = 4 Then
            ' dDirSDeg, dDirEDeg and dPar are three doubles in a row. Mixing up their order
            ' compiles without warning but changes the curve the engine builds.
            Return OblanorCreateBiArc_32(nParentId, PtStart, PtEnd, dDirSDeg, dDirEDeg, dPar, nRefType)
        Else
            ' The 64-bit branch must repeat the three doubles in identical order.
            Return OblanorCreateBiArc_64(nParentId, PtStart, PtEnd, dDirSDeg, dDirEDeg, dPar, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveFillet(ByVal nParentId As Integer, ByVal nCrv1 As Integer, ByRef PtNear1 As Point3d, ByVal nCrv2 As Integer, ByRef PtNear2 As Point3d, ByVal dRad As Double, ByVal bTrimExt As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Each curve id is paired with its own pick point: nCrv1 with PtNear1, then nCrv2 with
        ' PtNear2.
        If IntPtr.Size = 4 Then
            ' The order alternates id, point, id, point, followed by dRad and the Boolean
            ' bTrimExt. bTrimExt is marshalled as a 4-byte BOOL.
            Return OblanorCreateCurveFillet_32(nParentId, nCrv1, PtNear1, nCrv2, PtNear2, dRad, bTrimExt, nRefType)
        Else
            ' The 64-bit branch keeps the same alternation of ids and ByRef points.
            Return OblanorCreateCurveFillet_64(nParentId, nCrv1, PtNear1, nCrv2, PtNear2, dRad, bTrimExt, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveChamfer(ByVal nParentId As Integer, ByVal nCrv1 As Integer, ByRef PtNear1 As Point3d, ByVal nCrv2 As Integer, ByRef PtNear2 As Point3d, ByVal dDist As Double, ByVal bTrimExt As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The chamfer has the same shape as the fillet wrapper above, with dDist in the slot where
        ' the fillet has dRad.
        If IntPtr.Size = 4 Then
            ' Because fillet and chamfer share a signature apart from that double, the entry point
            ' name is the only thing that tells the engine which operation to run.
            Return OblanorCreateCurveChamfer_32(nParentId, nCrv1, PtNear1, nCrv2, PtNear2, dDist, bTrimExt, nRefType)
        Else
            ' The 64-bit call forwards dDist and bTrimExt in the same slots as the 32-bit one.
            Return OblanorCreateCurveChamfer_64(nParentId, nCrv1, PtNear1, nCrv2, PtNear2, dDist, bTrimExt, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveBezier(ByVal nParentId As Integer, ByVal ptCtrls() As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        Dim nNumCtrlPts As Integer = ptCtrls.Length
        ' ptCtrls must not be Nothing, because reading Length throws first. Fewer than two control
        ' points return -1 without reaching the native engine.
        If nNumCtrlPts < 2 Then Return -1
        ' Dim x(n) sets the upper bound, not the length, so 3 * count - 1 gives exactly three
        ' doubles per point. With 4 control points nNumVal is 11 and dData holds 12 values.
        Dim nNumVal As Integer = 3 * nNumCtrlPts - 1
        ' Every element starts at 0.0 and is then overwritten by the loop below, so no slot
        ' reaches the engine unset.
        Dim dData(nNumVal) As Double
        ' nInd is declared once outside the loop and reassigned on each pass.
        Dim nInd As Integer
        ' The loop visits each control point exactly once, from index 0 to nNumCtrlPts - 1.
        For i As Integer = 0 To nNumCtrlPts - 1
            ' The flat layout is x, y, z of point 0, then of point 1, and so on, so point 2 starts
            ' at index 6.
            nInd = i * 3
            ' Point i fills indices 3i to 3i + 2. With four points, the last one fills 9, 10 and
            ' 11, and 11 equals nNumVal, so the array is filled exactly to its end.
            dData(nInd) = ptCtrls(i).x
            ' The y value always goes one slot after x.
            dData(nInd + 1) = ptCtrls(i).y
            ' The z value closes each triple, so the next point begins at the following multiple
            ' of 3.
            dData(nInd + 2) = ptCtrls(i).z
        Next
        ' The packing happens before the bitness test, so both branches receive the same dData
        ' array.
        If IntPtr.Size = 4 Then
            ' The second argument is the control point count minus one (3 for a four-point curve),
            ' not the count itself; it travels together with the packed array.
            Return OblanorCreateCurveBezier_32(nParentId, nNumCtrlPts - 1, dData, nRefType)
        Else
            ' The 64-bit call also sends nNumCtrlPts - 1, not the point count, together with the
            ' same packed array.
            Return OblanorCreateCurveBezier_64(nParentId, nNumCtrlPts - 1, dData, nRefType)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveBezier(ByVal nParentId As Integer, ByVal ptIni As Point3d, ByVal ptFin As Point3d, ByVal dDirIni As Double, ByVal dDirFin As Double, ByVal dCoeffIni As Double, ByVal dCoeffFin As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' This overload builds a four-point Bézier from two end points, two end directions and two
        ' handle coefficients.
        Dim dD As Double = Point3d.Dist(ptIni, ptFin)
        ' The floor of 10 keeps the handles from collapsing when the end points coincide or are
        ' very close. For example, ends 4 apart with dCoeffIni 0.5 give a start handle of 5, not
        ' 2.
        dD = Math.Max(dD, 10)
        ' The start handle lies ahead of ptIni along dDirIni, at a distance of dD * dCoeffIni.
        Dim ptINICtr As Point3d = ptIni + Vector3d.FromPolar(dD * dCoeffIni, dDirIni)
        ' Subtracting places the end handle behind ptFin, so dDirFin is the direction of travel as
        ' the curve arrives. For example, with dD 20 and dCoeffFin 0.25 the handle sits 5 units
        ' back.
        Dim ptFINCtr As Point3d = ptFin - Vector3d.FromPolar(dD * dCoeffFin, dDirFin)
        ' PtCtrls(3) has upper bound 3, which gives the four slots filled on the next line.
        Dim PtCtrls(3) As Point3d
        ' The order is start, start handle, end handle, end. Swapping the two inner points would
        ' swap which handle shapes which end.
        PtCtrls(0) = ptIni : PtCtrls(1) = ptINICtr : PtCtrls(2) = ptFINCtr : PtCtrls(3) = ptFin
        ' This goes through the array overload, so it gets the same count check and the same
        ' 32/64-bit dispatch.
        Return OblanorCreateCurveBezier(nParentId, PtCtrls, nRefType)
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveCompo(ByVal nParentId As Integer, ByVal nCrvId() As Integer, ByVal bCrvErase As Boolean) As Integer
        ' Unlike the Bezier wrapper, an empty array is not rejected here. A count of 0 goes to the
        ' engine together with a zero-length array.
        If IntPtr.Size = 4 Then
            ' Count() is the LINQ extension on the array and equals its Length. A Nothing array
            ' raises ArgumentNullException before any native call. In this overload the count and
            ' the array always agree.
            Return OblanorCreateCurveCompo_32(nParentId, nCrvId.Count(), nCrvId, bCrvErase)
        Else
            ' The 64-bit branch computes Count() again, so both branches always send the current
            ' length of nCrvId.
            Return OblanorCreateCurveCompo_64(nParentId, nCrvId.Count(), nCrvId, bCrvErase)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveCompo(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByVal bCrvErase As Boolean) As Integer
        ' A single curve is wrapped in a one-element array so it takes the same path as the array
        ' overload. Composite curves take no nRefType, unlike most creators here.
        Return OblanorCreateCurveCompo(nParentId, {nCrvId}, bCrvErase)
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveCompoByChain(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' nNumCrv is forwarded exactly as given, separately from the array, so it must not exceed
        ' nCrvId.Length.
        If IntPtr.Size = 4 Then
            ' The engine receives the array and nNumCrv side by side. Nothing here compares them,
            ' so a count larger than the array would describe elements that do not exist.
            Return OblanorCreateCurveCompoByChain_32(nParentId, nNumCrv, nCrvId, PtNearStart, bCrvErase, nRefType)
        Else
            ' On the 64-bit side the count, the array, PtNearStart, bCrvErase and nRefType keep
            ' the same order.
            Return OblanorCreateCurveCompoByChain_64(nParentId, nNumCrv, nCrvId, PtNearStart, bCrvErase, nRefType)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveCompoByChain(ByVal nParentId As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Here the count is taken from the array itself, so the two can never disagree.
        Return OblanorCreateCurveCompoByChain(nParentId, nCrvId.Count, nCrvId, PtNearStart, bCrvErase, nRefType)
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveCompoByReorder(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The same count rule as the chain variant applies: nNumCrv must stay within
        ' nCrvId.Length.
        If IntPtr.Size = 4 Then
            ' PtNearStart follows the array here, as in the chain variant, and it is passed by
            ' reference.
            Return OblanorCreateCurveCompoByReorder_32(nParentId, nNumCrv, nCrvId, PtNearStart, bCrvErase, nRefType)
        Else
            ' The 64-bit call has the same order. Only the entry point tells chain and reorder
            ' apart.
            Return OblanorCreateCurveCompoByReorder_64(nParentId, nNumCrv, nCrvId, PtNearStart, bCrvErase, nRefType)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateCurveCompoByReorder(ByVal nParentId As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The count comes from the array, which keeps it consistent with the ids passed.
        Return OblanorCreateCurveCompoByReorder(nParentId, nCrvId.Count, nCrvId, PtNearStart, bCrvErase, nRefType)
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateRectangle2P(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtCross As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The rectangle takes just two ByRef points.
        If IntPtr.Size = 4 Then
            ' PtStart and PtCross are forwarded in that order, so swapping them hands the engine
            ' the opposite corners in reverse roles.
            Return OblanorCreateRectangle2P_32(nParentId, PtStart, PtCross, nRefType)
        Else
            ' The 64-bit call uses the same two-point list.
            Return OblanorCreateRectangle2P_64(nParentId, PtStart, PtCross, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateRectangle3P(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtCross As Point3d, ByRef PtDir As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' PtDir is declared as a Point3d, not a Vector3d, so callers pass a position rather than a
        ' direction vector.
        If IntPtr.Size = 4 Then
            ' The three points go in the order PtStart, PtCross, PtDir.
            Return OblanorCreateRectangle3P_32(nParentId, PtStart, PtCross, PtDir, nRefType)
        Else
            ' The 64-bit branch keeps PtDir third.
            Return OblanorCreateRectangle3P_64(nParentId, PtStart, PtCross, PtDir, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreatePolygonFromRadius(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtCen As Point3d, ByRef PtCorn As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' nNumSides is not checked here, so 0, a negative number or a very large count reaches the
        ' engine as is.
        If IntPtr.Size = 4 Then
            ' nNumSides comes before the two points, and this holds for all three polygon
            ' wrappers.
            Return OblanorCreatePolygonFromRadius_32(nParentId, nNumSides, PtCen, PtCorn, nRefType)
        Else
            ' The 64-bit call has the same order.
            Return OblanorCreatePolygonFromRadius_64(nParentId, nNumSides, PtCen, PtCorn, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreatePolygonFromApothem(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtCen As Point3d, ByRef PtMid As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' This has the same shape as FromRadius, but the second point is PtMid instead of PtCorn.
        If IntPtr.Size = 4 Then
            ' The entry point alone decides how the engine reads the second point, because the
            ' types and positions match the radius variant.
            Return OblanorCreatePolygonFromApothem_32(nParentId, nNumSides, PtCen, PtMid, nRefType)
        Else
            ' The 64-bit branch passes PtMid in the same slot.
            Return OblanorCreatePolygonFromApothem_64(nParentId, nNumSides, PtCen, PtMid, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreatePolygonFromSide(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtStart As Point3d, ByRef PtFin As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Here the two points are PtStart and PtFin rather than a centre and a second point.
        If IntPtr.Size = 4 Then
            ' Because PtCen is absent, the first point here plays a different role from the first
            ' point in the two wrappers above.
            Return OblanorCreatePolygonFromSide_32(nParentId, nNumSides, PtStart, PtFin, nRefType)
        Else
            ' The 64-bit branch mirrors the 32-bit one.
            Return OblanorCreatePolygonFromSide_64(nParentId, nNumSides, PtStart, PtFin, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorSurfBezierGetCurveU( ByVal nIdSurf As Integer, ByVal dV As Double, ByVal nDestGroup As Integer) As Integer
        If IntPtr.Size = 4 Then
            ' Unlike the creators, this takes a source surface id first and a destination group
            ' last, with no nParentId and no nRefType.
            Return OblanorSurfBezierGetCurveU_32( nIdSurf, dV, nDestGroup)
        Else
            ' The 64-bit call forwards nIdSurf, dV and nDestGroup unchanged.
            Return OblanorSurfBezierGetCurveU_64( nIdSurf, dV, nDestGroup)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorSurfBezierGetCurveV( ByVal nIdSurf As Integer, ByVal dU As Double, ByVal nDestGroup As Integer) As Integer
        ' This has the same argument pattern as the U variant, with dU as the fixed parameter.
        If IntPtr.Size = 4 Then
            ' dU is forwarded without any range check.
            Return OblanorSurfBezierGetCurveV_32( nIdSurf, dU, nDestGroup)
        Else
            ' The 64-bit branch passes the same three values.
            Return OblanorSurfBezierGetCurveV_64( nIdSurf, dU, nDestGroup)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfFrRectangle(ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' ptMin and ptMax are taken ByRef.
        If IntPtr.Size = 4 Then
            ' The two corners are forwarded in min-then-max order. Nothing here checks that ptMin
            ' is actually below ptMax on each axis.
            Return OblanorCreateSurfFrRectangle_32(nParentId, ptMin, ptMax, nRefType)
        Else
            ' The 64-bit call has the same order.
            Return OblanorCreateSurfFrRectangle_64(nParentId, ptMin, ptMax, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfFlatRegion(ByVal nParentId As Integer, ByVal nCrvId() As Integer) As Integer
        ' The array's Length is sent as the count, so nCrvId must not be Nothing.
        If IntPtr.Size = 4 Then
            ' Length is read again inside each branch, so the count always matches the array that
            ' is passed with it.
            Return OblanorCreateSurfFlatRegion_32(nParentId, nCrvId.Length, nCrvId)
        Else
            ' The 64-bit side sends Length and the array the same way.
            Return OblanorCreateSurfFlatRegion_64(nParentId, nCrvId.Length, nCrvId)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfFlatRegion(ByVal nParentId As Integer, ByVal nCrvId As Integer) As Integer
        ' The single-curve overload builds its own one-element array and passes a literal count of
        ' 1, which matches what the array overload would send.
        Dim nCrvArr(0) As Integer
        ' nCrvArr(0) has upper bound 0 and therefore length 1, so index 0 is its only slot.
        nCrvArr(0) = nCrvId
        ' The single-curve overload does its own bitness test instead of calling the array
        ' overload.
        If IntPtr.Size = 4 Then
            ' The literal 1 equals nCrvArr.Length, so this call is equivalent to passing the
            ' one-element array through the array overload.
            Return OblanorCreateSurfFlatRegion_32(nParentId, 1, nCrvArr)
        Else
            ' The 64-bit branch sends the same literal count and array.
            Return OblanorCreateSurfFlatRegion_64(nParentId, 1, nCrvArr)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmBBox(ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' This is the two-point form of the box creator, and its overload follows below.
        If IntPtr.Size = 4 Then
            ' ptMin and ptMax go in min-then-max order, the same as the rectangle surface above.
            Return OblanorCreateSurfTmBBox_32(nParentId, ptMin, ptMax, nRefType)
        Else
            ' The 64-bit call uses the same argument list.
            Return OblanorCreateSurfTmBBox_64(nParentId, ptMin, ptMax, nRefType)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmBBox(ByVal nParentId As Integer, ByRef b3Box As BBox3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        If IntPtr.Size = 4 Then
            ' The box corners go through as separate Min and Max points, reaching the same engine
            ' call as the point overload.
            Return OblanorCreateSurfTmBBox_32(nParentId, b3Box.Min, b3Box.Max, nRefType)
        Else
            ' Min and Max are read from b3Box again in the 64-bit branch, in the same order.
            Return OblanorCreateSurfTmBBox_64(nParentId, b3Box.Min, b3Box.Max, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmSphere(ByVal nParentId As Integer, ByRef ptOrig As Point3d, ByVal dRad As Double, ByVal dLinTol As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The sphere takes one ByRef point and two doubles.
        If IntPtr.Size = 4 Then
            ' dRad comes before dLinTol. Both are doubles, so reversing them would compile and
            ' pass the tolerance as the radius.
            Return OblanorCreateSurfTmSphere_32(nParentId, ptOrig, dRad, dLinTol, nRefType)
        Else
            ' The 64-bit branch keeps dRad ahead of dLinTol.
            Return OblanorCreateSurfTmSphere_64(nParentId, ptOrig, dRad, dLinTol, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmByFlatContour(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByVal dLinTol As Double) As Integer
        ' This takes a single curve id and no nRefType, so nothing from GDB_RT reaches this entry
        ' point.
        If IntPtr.Size = 4 Then
            ' Only three values are forwarded: nParentId, nCrvId and dLinTol.
            Return OblanorCreateSurfTmByFlatContour_32(nParentId, nCrvId, dLinTol)
        Else
            ' The 64-bit call forwards the same three values.
            Return OblanorCreateSurfTmByFlatContour_64(nParentId, nCrvId, dLinTol)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmByRegion(ByVal nParentId As Integer, ByVal nCrvId() As Integer, ByVal dLinTol As Double) As Integer
        ' The array's Length is sent as the count, so nCrvId must not be Nothing.
        If IntPtr.Size = 4 Then
            ' The count taken from Length comes before the array, and dLinTol follows it.
            Return OblanorCreateSurfTmByRegion_32(nParentId, nCrvId.Length, nCrvId, dLinTol)
        Else
            ' The 64-bit side sends the same count, array and tolerance.
            Return OblanorCreateSurfTmByRegion_64(nParentId, nCrvId.Length, nCrvId, dLinTol)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmByExtrusion(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef VtExtr As Vector3d, ByVal dLinTol As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' nNumCrv is supplied by the caller and must stay within nCrvId.Length.
        If IntPtr.Size = 4 Then
            ' VtExtr is a ByRef Vector3d placed after the array and before dLinTol.
            Return OblanorCreateSurfTmByExtrusion_32(nParentId, nNumCrv, nCrvId, VtExtr, dLinTol, nRefType)
        Else
            ' The 64-bit branch keeps the count-array-vector-tolerance order.
            Return OblanorCreateSurfTmByExtrusion_64(nParentId, nNumCrv, nCrvId, VtExtr, dLinTol, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmByRegionExtrusion(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef VtExtr As Vector3d, ByVal dLinTol As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' As with the plain extrusion, nNumCrv must stay within nCrvId.Length.
        If IntPtr.Size = 4 Then
            ' The argument list is identical to the plain extrusion, so only the entry point
            ' selects the region form.
            Return OblanorCreateSurfTmByRegionExtrusion_32(nParentId, nNumCrv, nCrvId, VtExtr, dLinTol, nRefType)
        Else
            ' The 64-bit branch forwards the same six values.
            Return OblanorCreateSurfTmByRegionExtrusion_64(nParentId, nNumCrv, nCrvId, VtExtr, dLinTol, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmByRevolve(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' PtAx and VtAx are passed by reference, and bCapEnds is marshalled as a 4-byte BOOL.
        If IntPtr.Size = 4 Then
            ' The axis point comes before the axis vector. Both are structures, but of different
            ' types, so the compiler catches an accidental swap.
            Return OblanorCreateSurfTmByRevolve_32(nParentId, nCrvId, PtAx, VtAx, bCapEnds, dLinTol, nRefType)
        Else
            ' The 64-bit branch keeps the point-then-vector order.
            Return OblanorCreateSurfTmByRevolve_64(nParentId, nCrvId, PtAx, VtAx, bCapEnds, dLinTol, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmByScrewing(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double, ByVal dMove As Double, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Two doubles, dAngRotDeg then dMove, come between the axis and bCapEnds.
        If IntPtr.Size = 4 Then
            ' dAngRotDeg and dMove are both doubles, so swapping them compiles silently. The
            ' wrapper does no conversion on either.
            Return OblanorCreateSurfTmByScrewing_32(nParentId, nCrvId, PtAx, VtAx, dAngRotDeg, dMove, bCapEnds, dLinTol, nRefType)
        Else
            ' The 64-bit branch mirrors the full list, including the two doubles in the same
            ' order.
            Return OblanorCreateSurfTmByScrewing_64(nParentId, nCrvId, PtAx, VtAx, dAngRotDeg, dMove, bCapEnds, dLinTol, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmSwept(ByVal nParentId As Integer, ByVal nSectId As Integer, ByVal nGuideId As Integer, ByRef VtAx As Vector3d, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' nSectId comes before nGuideId. Both are integers, so an accidental swap is not caught by
        ' the compiler.
        If IntPtr.Size = 4 Then
            ' VtAx follows the two ids in this overload, before bCapEnds and dLinTol.
            Return OblanorCreateSurfTmSwept_32(nParentId, nSectId, nGuideId, VtAx, bCapEnds, dLinTol, nRefType)
        Else
            ' The 64-bit call keeps the section id first.
            Return OblanorCreateSurfTmSwept_64(nParentId, nSectId, nGuideId, VtAx, bCapEnds, dLinTol, nRefType)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmSwept(ByVal nParentId As Integer, ByVal nSectId As Integer, ByVal nGuideId As Integer, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Both overloads reach the same import, so the native side sees a four-slot vector
        ' argument either way.
        If IntPtr.Size = 4 Then
            ' This overload takes no axis vector, so Vector3d.NULL fills that slot in the same
            ' native call.
            Return OblanorCreateSurfTmSwept_32(nParentId, nSectId, nGuideId, Vector3d.NULL, bCapEnds, dLinTol, nRefType)
        Else
            ' The 64-bit call also fills the vector slot with Vector3d.NULL.
            Return OblanorCreateSurfTmSwept_64(nParentId, nSectId, nGuideId, Vector3d.NULL, bCapEnds, dLinTol, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmRuled(ByVal nParentId As Integer, ByVal nCrvId1 As Integer, ByVal nCrvId2 As Integer, ByVal nType As Integer, ByVal dLinTol As Double) As Integer
        ' nType is a plain Integer, not an enum, so any value is accepted here and forwarded.
        If IntPtr.Size = 4 Then
            ' Both curve ids, nType and dLinTol are passed with no nRefType.
            Return OblanorCreateSurfTmRuled_32(nParentId, nCrvId1, nCrvId2, nType, dLinTol)
        Else
            ' The 64-bit branch has the same five arguments.
            Return OblanorCreateSurfTmRuled_64(nParentId, nCrvId1, nCrvId2, nType, dLinTol)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmByTriangles(ByVal nParentId As Integer, ByVal nNumSrf As Integer, ByVal nSrfId() As Integer, ByVal bSrfErase As Boolean) As Integer
        ' nNumSrf is supplied by the caller and must not exceed nSrfId.Length.
        If IntPtr.Size = 4 Then
            ' The count and the array travel side by side, and bSrfErase is marshalled as a 4-byte
            ' BOOL.
            Return OblanorCreateSurfTmByTriangles_32(nParentId, nNumSrf, nSrfId, bSrfErase)
        Else
            ' The 64-bit call has the same order.
            Return OblanorCreateSurfTmByTriangles_64(nParentId, nNumSrf, nSrfId, bSrfErase)
        End If
    End Function
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateSurfTmBySewing(ByVal nParentId As Integer, ByVal nNumSrf As Integer, ByVal nSrfId() As Integer, ByVal bSrfErase As Boolean) As Integer
        ' As with the triangle variant, nNumSrf must not exceed nSrfId.Length.
        If IntPtr.Size = 4 Then
            ' The argument shape is identical to the triangle variant, and only the entry point
            ' differs.
            Return OblanorCreateSurfTmBySewing_32(nParentId, nNumSrf, nSrfId, bSrfErase)
        Else
            ' The 64-bit branch forwards the same four values.
            Return OblanorCreateSurfTmBySewing_64(nParentId, nNumSrf, nSrfId, bSrfErase)
        End If
    End Function

    '-------------------------------------------------------------------------------
    '-------------------- Creazione entità di tipo annotazione ---------------------
    '-------------------------------------------------------------------------------
    Public Function OblanorCreateText(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal sText As String, ByVal dH As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' sText is a String, and the import marks it CharSet.Unicode.
        If IntPtr.Size = 4 Then
            ' The point, text and height go in that order, followed by nRefType.
            Return OblanorCreateText_32(nParentId, ptP, sText, dH, nRefType)
        Else
            ' The 64-bit branch uses the same list.
            Return OblanorCreateText_64(nParentId, ptP, sText, dH, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateTextEx(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal dAngRotDeg As Double, ByVal sText As String, ByVal sFont As String, ByVal bItalic As Boolean, ByVal dH As Double, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' dAngRotDeg comes right after the point, before the two strings.
        If IntPtr.Size = 4 Then
            ' sText comes before sFont. Both are strings, so swapping them compiles and puts the
            ' font name in the text.
            Return OblanorCreateTextEx_32(nParentId, ptP, dAngRotDeg, sText, sFont, bItalic, dH, nRefType)
        Else
            ' The 64-bit call keeps sText ahead of sFont.
            Return OblanorCreateTextEx_64(nParentId, ptP, dAngRotDeg, sText, sFont, bItalic, dH, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateTextAdv(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal dAngRotDeg As Double, ByVal sText As String, ByVal sFont As String, ByVal nW As Integer, ByVal bItalic As Boolean, ByVal dH As Double, ByVal dRat As Double, ByVal dAddAdv As Double, ByVal nInsPos As Integer, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' This takes twelve arguments, the longest list in this module, and both branches must
        ' repeat it exactly.
        If IntPtr.Size = 4 Then
            ' nW and nInsPos are plain integers, and dH, dRat and dAddAdv are three doubles in a
            ' row. Their positions are the only thing that tells them apart at the native
            ' boundary.
            Return OblanorCreateTextAdv_32(nParentId, ptP, dAngRotDeg, sText, sFont, nW, bItalic, dH, dRat, dAddAdv, nInsPos, nRefType)
        Else
            ' The 64-bit branch must keep all twelve in the same order.
            Return OblanorCreateTextAdv_64(nParentId, ptP, dAngRotDeg, sText, sFont, nW, bItalic, dH, dRat, dAddAdv, nInsPos, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorSetCurrDimensionStyle(ByVal dExtLineLen As Double, ByVal dArrowLen As Double, ByVal dTextDist As Double, ByVal nLenIsMM As Integer, ByVal nDecDigit As Integer, ByVal sFont As String, ByVal dTextHeight As Double) As Boolean
        ' This returns a Boolean rather than an entity id.
        If IntPtr.Size = 4 Then
            ' Style values are forwarded with no range checks. sFont is the only string, and it is
            ' marshalled as Unicode by the import.
            Return OblanorSetCurrDimensionStyle_32(dExtLineLen, dArrowLen, dTextDist, nLenIsMM, nDecDigit, sFont, dTextHeight)
        Else
            ' The 64-bit call sends the same seven values.
            Return OblanorSetCurrDimensionStyle_64(dExtLineLen, dArrowLen, dTextDist, nLenIsMM, nDecDigit, sFont, dTextHeight)
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorResetCurrDimensionStyle() As Boolean
        ' This takes no arguments and also returns a Boolean, not an id.
        If IntPtr.Size = 4 Then
            ' Neither branch sends anything, and the Boolean result comes straight from the
            ' engine.
            Return OblanorResetCurrDimensionStyle_32()
        Else
            ' The 64-bit branch is the same call with no arguments.
            Return OblanorResetCurrDimensionStyle_64()
        End If
    End Function

    '-------------------------------------------------------------------------------
    Public Function OblanorCreateHorizontalDimension(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' This takes three ByRef points and then sText.
        If IntPtr.Size = 4 Then
            ' ptP1, ptP2 and ptDim go in that order. Moving ptDim earlier would change which point
            ' the engine receives in each role.
            Return OblanorCreateHorizontalDimension_32(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        Else
            ' The 64-bit branch mirrors the three points and the text.
            Return OblanorCreateHorizontalDimension_64(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        End If
    End Function

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCircleCP", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircleCP_32(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtOn As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' EntryPoint names the export inside the library, and the _32 suffix exists only on the
    ''' managed side. C_nCallConv is Winapi, which is stdcall in a 32-bit Windows process and the
    ''' single platform convention in a 64-bit one.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCircleCPEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircleCPEx_32(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtOn As Point3d, ByVal nSepO As SEP, ByVal nIdO As Integer, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' No string parameter appears here, so the lack of a CharSet setting has no effect on this
    ''' import.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCircle2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircle2P_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The declaration body is empty. The runtime supplies the call at the first use of this
    ''' function.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCircle3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircle3P_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtMid As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' GDB_RT is passed ByVal and crosses as its underlying integer value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArc", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc_32(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByVal dRad As Double, ByVal dAngIniDeg As Double, ByVal dAngCenDeg As Double, ByVal dDeltaN As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArc3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc3P_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtMid As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArcC2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArcC2P_32(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The SEP value is also passed ByVal as its underlying integer, between two ByRef points.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArcC2PEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArcC2PEx_32(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtStart As Point3d, ByVal nSepS As SEP, ByVal nIdS As Integer, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' bCCW uses default Boolean marshalling, which means a 4-byte BOOL.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArc2PR", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PR_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dRad As Double, ByVal bCCW As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArc2PD", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PD_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dDirSDeg As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArc2PDEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PDEx_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nSepE As SEP, ByVal nIdE As Integer, ByVal dDirSDeg As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateArc2PV", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PV_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByRef VtDirS As Vector3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateBiArc", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateBiArc_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dDirSDeg As Double, ByVal dDirEDeg As Double, ByVal dPar As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The ByRef points alternate with ByVal integers, so each point crosses by address and each id
    ''' crosses by value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCurveFillet", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveFillet_32(ByVal nParentId As Integer, ByVal nCrv1 As Integer, ByRef PtNear1 As Point3d, ByVal nCrv2 As Integer, ByRef PtNear2 As Point3d, ByVal dRad As Double, ByVal bTrimExt As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCurveChamfer", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveChamfer_32(ByVal nParentId As Integer, ByVal nCrv1 As Integer, ByRef PtNear1 As Point3d, ByVal nCrv2 As Integer, ByRef PtNear2 As Point3d, ByVal dDist As Double, ByVal bTrimExt As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' dData is a ByVal array of doubles, which is marshalled as a pointer to its first element.
    ''' Nothing in that pointer carries the length, which is why the wrapper sends a separate count
    ''' beside it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCurveBezier", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveBezier_32(ByVal nParentId As Integer, ByVal nNumCtrlPts As Integer, ByVal dData() As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' nCrvIdCount travels next to the array because the native side receives only a pointer to the
    ''' ids.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveCompo_32(ByVal nParentId As Integer, ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer, ByVal bCrvErase As Boolean) As Integer
    End Function
    ''' <summary>
    ''' The array goes by pointer and PtNearStart by reference, so two addresses reach the engine in
    ''' this call.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCurveCompoByChain", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveCompoByChain_32(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCurveCompoByReorder", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveCompoByReorder_32(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateRectangle2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateRectangle2P_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtCross As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateRectangle3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateRectangle3P_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtCross As Point3d, ByRef PtDir As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreatePolygonFromRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreatePolygonFromRadius_32(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtCen As Point3d, ByRef PtCorn As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreatePolygonFromApothem", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreatePolygonFromApothem_32(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtCen As Point3d, ByRef PtMid As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreatePolygonFromSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreatePolygonFromSide_32(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtStart As Point3d, ByRef PtFin As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' There is no nParentId. The first argument is the source surface id, and nDestGroup is last.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfBezierGetCurveU", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfBezierGetCurveU_32(ByVal nIdSurf As Integer, ByVal dV As Double, ByVal nDestGroup As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfBezierGetCurveV", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfBezierGetCurveV_32(ByVal nIdSurf As Integer, ByVal dU As Double, ByVal nDestGroup As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfFrRectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfFrRectangle_32(ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' This import has no nRefType, unlike most creators in this block.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfFlatRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfFlatRegion_32(ByVal nParentId As Integer, ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmBBox", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmBBox_32(ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmSphere", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmSphere_32(ByVal nParentId As Integer, ByRef ptOrig As Point3d, ByVal dRad As Double, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' This import also has no GDB_RT argument and takes only three values.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmByFlatContour", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByFlatContour_32(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByVal dLinTol As Double) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmByRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByRegion_32(ByVal nParentId As Integer, ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer, ByVal dLinTol As Double) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmByExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByExtrusion_32(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef VtExtr As Vector3d, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmByRegionExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByRegionExtrusion_32(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef VtExtr As Vector3d, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmByRevolve", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByRevolve_32(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmByScrewing", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByScrewing_32(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double, ByVal dMove As Double, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' VtAx is ByRef, so even the overload that has no vector must supply a variable for the engine
    ''' to read.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmSwept", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmSwept_32(ByVal nParentId As Integer, ByVal nSectId As Integer, ByVal nGuideId As Integer, ByRef VtAx As Vector3d, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' nType crosses as a plain 32-bit integer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmRuled", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmRuled_32(ByVal nParentId As Integer, ByVal nCrvId1 As Integer, ByVal nCrvId2 As Integer, ByVal nType As Integer, ByVal dLinTol As Double) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmByTriangles", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByTriangles_32(ByVal nParentId As Integer, ByVal nNumSrf As Integer, ByVal nSrfId() As Integer, ByVal bSrfErase As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateSurfTmBySewing", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmBySewing_32(ByVal nParentId As Integer, ByVal nNumSrf As Integer, ByVal nSrfId() As Integer, ByVal bSrfErase As Boolean) As Integer
    End Function
    ''' <summary>
    ''' CharSet.Unicode makes sText cross as a UTF-16 string. Without it, default marshalling would
    ''' convert the text to ANSI.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateText", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateText_32(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal sText As String, ByVal dH As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' Both sText and sFont are covered by the single CharSet setting on this import.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateTextEx", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateTextEx_32(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal dAngRotDeg As Double, ByVal sText As String, ByVal sFont As String, ByVal bItalic As Boolean, ByVal dH As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The Unicode CharSet applies to both strings among the twelve arguments.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateTextAdv", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateTextAdv_32(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal dAngRotDeg As Double, ByVal sText As String, ByVal sFont As String, ByVal nW As Integer, ByVal bItalic As Boolean, ByVal dH As Double, ByVal dRat As Double, ByVal dAddAdv As Double, ByVal nInsPos As Integer, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The Boolean return uses default marshalling, so a 4-byte BOOL from the engine becomes True
    ''' when it is nonzero.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCurrDimensionStyle", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCurrDimensionStyle_32(ByVal dExtLineLen As Double, ByVal dArrowLen As Double, ByVal dTextDist As Double, ByVal nLenIsMM As Integer, ByVal nDecDigit As Integer, ByVal sFont As String, ByVal dTextHeight As Double) As Boolean
    End Function
    ''' <summary>
    ''' There are no arguments and no CharSet, so only the export name and the calling convention
    ''' matter here.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetCurrDimensionStyle", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrDimensionStyle_32() As Boolean
    End Function
    ''' <summary>
    ''' Three ByRef points are followed by one Unicode string.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateHorizontalDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateHorizontalDimension_32(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCircleCP", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircleCP_64(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtOn As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' C_sDllEgn64 is the only difference from the 32-bit import of the same export. Each parameter
    ''' list in this block must match its 32-bit twin exactly.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCircleCPEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircleCPEx_64(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtOn As Point3d, ByVal nSepO As SEP, ByVal nIdO As Integer, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCircle2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircle2P_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCircle3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircle3P_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtMid As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The four doubles and nRefType must line up with OblanorCreateArc_32 slot for slot.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArc", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc_64(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByVal dRad As Double, ByVal dAngIniDeg As Double, ByVal dAngCenDeg As Double, ByVal dDeltaN As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArc3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc3P_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtMid As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArcC2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArcC2P_64(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArcC2PEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArcC2PEx_64(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByRef PtStart As Point3d, ByVal nSepS As SEP, ByVal nIdS As Integer, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArc2PR", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PR_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dRad As Double, ByVal bCCW As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArc2PD", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PD_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dDirSDeg As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArc2PDEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PDEx_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nSepE As SEP, ByVal nIdE As Integer, ByVal dDirSDeg As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateArc2PV", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateArc2PV_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByRef VtDirS As Vector3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateBiArc", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateBiArc_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal dDirSDeg As Double, ByVal dDirEDeg As Double, ByVal dPar As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCurveFillet", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveFillet_64(ByVal nParentId As Integer, ByVal nCrv1 As Integer, ByRef PtNear1 As Point3d, ByVal nCrv2 As Integer, ByRef PtNear2 As Point3d, ByVal dRad As Double, ByVal bTrimExt As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCurveChamfer", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveChamfer_64(ByVal nParentId As Integer, ByVal nCrv1 As Integer, ByRef PtNear1 As Point3d, ByVal nCrv2 As Integer, ByRef PtNear2 As Point3d, ByVal dDist As Double, ByVal bTrimExt As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The 64-bit Bezier import also receives the packed double array as a pointer to its first
    ''' element, with the count beside it.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCurveBezier", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveBezier_64(ByVal nParentId As Integer, ByVal nNumCtrlPts As Integer, ByVal dData() As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The count and array pair has the same layout as in the 32-bit import.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveCompo_64(ByVal nParentId As Integer, ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer, ByVal bCrvErase As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCurveCompoByChain", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveCompoByChain_64(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCurveCompoByReorder", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCurveCompoByReorder_64(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef PtNearStart As Point3d, ByVal bCrvErase As Boolean, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateRectangle2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateRectangle2P_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtCross As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateRectangle3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateRectangle3P_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtCross As Point3d, ByRef PtDir As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreatePolygonFromRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreatePolygonFromRadius_64(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtCen As Point3d, ByRef PtCorn As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreatePolygonFromApothem", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreatePolygonFromApothem_64(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtCen As Point3d, ByRef PtMid As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreatePolygonFromSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreatePolygonFromSide_64(ByVal nParentId As Integer, ByVal nNumSides As Integer, ByRef PtStart As Point3d, ByRef PtFin As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' No nParentId or nRefType appears in this 64-bit import either.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfBezierGetCurveU", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfBezierGetCurveU_64(ByVal nIdSurf As Integer, ByVal dV As Double, ByVal nDestGroup As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfBezierGetCurveV", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfBezierGetCurveV_64(ByVal nIdSurf As Integer, ByVal dU As Double, ByVal nDestGroup As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfFrRectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfFrRectangle_64(ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' This import has no nRefType, matching its 32-bit counterpart.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfFlatRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfFlatRegion_64(ByVal nParentId As Integer, ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmBBox", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmBBox_64(ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmSphere", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmSphere_64(ByVal nParentId As Integer, ByRef ptOrig As Point3d, ByVal dRad As Double, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmByFlatContour", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByFlatContour_64(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByVal dLinTol As Double) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmByRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByRegion_64(ByVal nParentId As Integer, ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer, ByVal dLinTol As Double) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmByExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByExtrusion_64(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef VtExtr As Vector3d, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmByRegionExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByRegionExtrusion_64(ByVal nParentId As Integer, ByVal nNumCrv As Integer, ByVal nCrvId() As Integer, ByRef VtExtr As Vector3d, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmByRevolve", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByRevolve_64(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmByScrewing", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByScrewing_64(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double, ByVal dMove As Double, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' VtAx is ByRef in the 64-bit import as well, so both Swept overloads fit this single
    ''' declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmSwept", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmSwept_64(ByVal nParentId As Integer, ByVal nSectId As Integer, ByVal nGuideId As Integer, ByRef VtAx As Vector3d, ByVal bCapEnds As Boolean, ByVal dLinTol As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmRuled", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmRuled_64(ByVal nParentId As Integer, ByVal nCrvId1 As Integer, ByVal nCrvId2 As Integer, ByVal nType As Integer, ByVal dLinTol As Double) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmByTriangles", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmByTriangles_64(ByVal nParentId As Integer, ByVal nNumSrf As Integer, ByVal nSrfId() As Integer, ByVal bSrfErase As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateSurfTmBySewing", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateSurfTmBySewing_64(ByVal nParentId As Integer, ByVal nNumSrf As Integer, ByVal nSrfId() As Integer, ByVal bSrfErase As Boolean) As Integer
    End Function
    ''' <summary>
    ''' The Unicode CharSet is repeated here. If it is left off only in this block, 64-bit hosts
    ''' would send ANSI text while 32-bit hosts send UTF-16.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateText", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateText_64(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal sText As String, ByVal dH As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateTextEx", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateTextEx_64(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal dAngRotDeg As Double, ByVal sText As String, ByVal sFont As String, ByVal bItalic As Boolean, ByVal dH As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateTextAdv", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateTextAdv_64(ByVal nParentId As Integer, ByRef ptP As Point3d, ByVal dAngRotDeg As Double, ByVal sText As String, ByVal sFont As String, ByVal nW As Integer, ByVal bItalic As Boolean, ByVal dH As Double, ByVal dRat As Double, ByVal dAddAdv As Double, ByVal nInsPos As Integer, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The Boolean return and the Unicode sFont are marshalled the same way as in the 32-bit
    ''' import.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCurrDimensionStyle", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCurrDimensionStyle_64(ByVal dExtLineLen As Double, ByVal dArrowLen As Double, ByVal dTextDist As Double, ByVal nLenIsMM As Integer, ByVal nDecDigit As Integer, ByVal sFont As String, ByVal dTextHeight As Double) As Boolean
    End Function
    ''' <summary>
    ''' This is the argument-less reset, matching the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetCurrDimensionStyle", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrDimensionStyle_64() As Boolean
    End Function
    ''' <summary>
    ''' This is the last 64-bit import, with three ByRef points and a Unicode sText in the same
    ''' order as the 32-bit one.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateHorizontalDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateHorizontalDimension_64(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function

End Module
