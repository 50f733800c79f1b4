' Runs the interactive commands that place angular, diametral and radial dimensions and that build
' flat regions and triangle-mesh surfaces (plane, extrusion, revolve, screw, swept, ruled) from
' selected curves. Most Process functions are step machines on m_nStep: each call stores the value
' just confirmed (m_ptLast, m_dLast, m_sLast, m_bLast, m_nLast) into a field, then opens the next
' input box. The final step creates the result in the current layer between EnableCommandLog and
' DisableCommandLog, resets m_nStep to 0 and raises UpdateUI. The matching Drag subs rebuild a
' preview in the scene's drag group from the fields captured so far, mostly with tolerance 0.5
' where the final call uses m_dStmEps.
Imports OblanorInterface

Partial Public Class Controller

    '------------------------------------------------------------------------------
    Private Function ProcessAngularDimensionPlus() As Boolean
        ' Each call handles one confirmed input: m_ptLast holds the point just accepted, and the
        ' case number names which input it was. The stored fields then feed
        ' DragAngularDimensionPlus, so they must be set before m_nStep advances. The function
        ' returns False only when step 0 finds no usable layer or drag group, or when m_nStep is
        ' out of range.
        Select Case m_nStep
            '---- Attende pp.Insertionprimo vert. di riferimento
            Case 0
                ' Step 0 needs a current layer and a drag group, because every later preview of
                ' this command is built inside that group.
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION+", "Insert Start Vertex", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)
                '---- Attende pp. Insertionprimo punto estremo
            Case 1
                m_ptV = m_ptLast
                m_nStep = 2
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION+", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' The default start point is 10 units along X from the vertex just taken; for
                ' example, a vertex at (5, 5, 0) suggests (15, 5, 0).
                Dim ptPrev As Point3d = m_ptV + New Vector3d(10, 0, 0)
                SetInputBoxPoint3d(ptPrev)
                '---- Attende pp. Insertion secondo punto estremo
            Case 2
                m_ptP1 = m_ptLast
                m_nStep = 3
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION+", "Insert End Vertex", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' This default is offset from the first vertex V, not from P1, so with V at (5, 5,
                ' 0) the box shows (5, 15, 0).
                Dim ptPrev As Point3d = m_ptV + New Vector3d(0, 10, 0)
                SetInputBoxPoint3d(ptPrev)
                '---- Attende pp. Insertion vertice
            Case 3
                m_ptW = m_ptLast
                m_nStep = 4
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION+", "Insert End Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' From here on, defaults are measured from the second vertex W.
                Dim ptPrev As Point3d = m_ptW + New Vector3d(0, 10, 0)
                SetInputBoxPoint3d(ptPrev)
                '---- Attende pp. Insertion posizione quota
            Case 4
                m_ptP2 = m_ptLast
                m_nStep = 5
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION+", "Insert Text Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                Dim ptPrev As Point3d = Point3d.Media(m_ptP1, m_ptP2, 0.5)
                SetInputBoxPoint3d(ptPrev)
                '---- Attende pp. Insertion posizione testo
            Case 5
                m_ptP3 = m_ptLast
                m_nStep = 6
                ' Point picking is switched off because the next input is a string.
                m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION+", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                ' The text box starts at "<>", which is the same text the step-5 preview uses, so
                ' the preview does not change when this box opens.
                m_sLast = "<>"
                SetInputBoxString(m_sLast)
                '---- Attende pp. Inserimento testo
            Case 6
                ' At the last step the five points are converted with Loc(GDB_ID.GRID) and passed
                ' with Gdb_rt.GRID, while the drag previews pass the same conversions. Keep the
                ' two in step.
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                OblanorCreateAngularDimensionEx(GetCurrLayer(),
                                            m_ptV.Loc(GDB_ID.GRID),
                                            m_ptP1.Loc(GDB_ID.GRID),
                                            m_ptW.Loc(GDB_ID.GRID),
                                            m_ptP2.Loc(GDB_ID.GRID),
                                            m_ptP3.Loc(GDB_ID.GRID),
                                            m_sLast, Gdb_rt.GRID)
                DisableCommandLog()
                OblanorDraw()
                ' The step goes back to 0, so the next call starts a new dimension instead of
                ' falling into Case Else.
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            ' An unexpected step resets the machine and reports failure.
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    '------------------------------------------------------------------------------
    Private Sub DragAngularDimensionPlus()
        ' m_nStep already names the input being picked, so the cursor in m_ptLast stands for that
        ' input. At step 2 it is the start point, at step 3 the end vertex, at step 4 the end
        ' point, and at step 5 the text position.
        If m_nStep = 2 Then
            OblanorSetGeoLine(m_ptV, m_ptLast, True)
        ElseIf m_nStep = 3 Then
            OblanorResetGeoLine(False)
            ' While the end vertex is picked, the triangle V, P1, cursor replaces the rubber line
            ' of the previous step.
            OblanorSetGeoTria(m_ptV, m_ptP1, m_ptLast, True)
        ElseIf m_nStep = 4 Then
            OblanorSetGeoLine(m_ptW, m_ptLast, True)
            ' While the end point is picked, the triangle still uses V, P1 and the cursor, and a
            ' line runs from W to the cursor.
            OblanorSetGeoTria(m_ptV, m_ptP1, m_ptLast, True)
        ElseIf m_nStep = 5 Then
            OblanorResetGeoLine(False)
            OblanorResetGeoTria(False)
            ' Only the first object of the drag group is erased before a new preview dimension is
            ' added, so this relies on the group holding a single preview object.
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim ptLast As Point3d = m_ptLast
            ' If the cursor sits on P1, P2 or V, the text is placed at Point3d.Media(P1, P2, 0.5)
            ' instead, so the preview text never lands on one of the defining points.
            If AreSamePointApprox(ptLast, m_ptP1) OrElse AreSamePointApprox(ptLast, m_ptP2) OrElse
                AreSamePointApprox(ptLast, m_ptV) Then
                ptLast = Point3d.Media(m_ptP1, m_ptP2, 0.5)
            End If
            OblanorCreateAngularDimensionEx(m_Scene.GetDragGroup(),
                           m_ptV.Loc(GDB_ID.GRID),
                           m_ptP1.Loc(GDB_ID.GRID),
                           m_ptW.Loc(GDB_ID.GRID),
                           m_ptP2.Loc(GDB_ID.GRID),
                           ptLast.Loc(GDB_ID.GRID),
                           "<>", Gdb_rt.GRID)
            OblanorDraw()
        ElseIf m_nStep = 6 Then
            ' During text entry m_ptLast is no longer a position, so the preview uses the stored
            ' text point m_ptP3 and the current string m_sLast.
            OblanorResetGeoLine(False)
            OblanorSetGeoTria(m_ptV, m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            OblanorCreateAngularDimensionEx(m_Scene.GetDragGroup(),
                           m_ptV.Loc(GDB_ID.GRID),
                           m_ptP1.Loc(GDB_ID.GRID),
                           m_ptW.Loc(GDB_ID.GRID),
                           m_ptP2.Loc(GDB_ID.GRID),
                           m_ptP3.Loc(GDB_ID.GRID),
                           m_sLast, Gdb_rt.GRID)
            OblanorDraw()
        End If
    End Sub

    '------------------------------------------------------------------------------
    Private Function ProcessDiametralDimension() As Boolean
        ' Step 0 needs the last selected object to be an arc. Otherwise it returns False with
        ' m_nStep still at 0. The arc is read again through OblanorGetLastSelectedObj at step 2
        ' and in every preview, so the selection must stay the same for the whole command.
        Select Case m_nStep
            '---- Attende pp.Selezione arco
            Case 0
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                Dim nObjId = OblanorGetLastSelectedObj()
                If OblanorGetType(nObjId) <> Gdb_ty.CRV_ARC Then Return False
                Dim ptTextPos As Point3d
                ' The suggested text position comes from OblanorCenterPoint on the arc with
                ' parameter 0.
                OblanorCenterPoint(nObjId, 0, ptTextPos)
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("DIAMETRAL DIMENSION", "Insert Text Point", "", False, True)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(ptTextPos)
                '---- Attende pp. Inserimento testo
            Case 1
                ' Step 1 does not copy the text point. Step 2 reads it from m_ptLast, so it gets
                ' the point confirmed here only while the string input leaves m_ptLast unchanged.
                m_nStep = 2
                m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("DIAMETRAL DIMENSION", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                m_sLast = "<>"
                SetInputBoxString(m_sLast)
                '---- Attende pp. Inserimento testo
            Case 2
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                Dim nObjId = OblanorGetLastSelectedObj()
                OblanorCreateDiametralDimension(GetCurrLayer(), nObjId, m_ptLast.Loc(GDB_ID.GRID), m_sLast, Gdb_rt.GRID)
                DisableCommandLog()
                OblanorDraw()
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    '------------------------------------------------------------------------------
    Private Sub DragDiametralDimension()
        ' While the text point is picked, the preview shows "<>". During text entry it shows the
        ' typed string at the point in m_ptLast.
        If m_nStep = 1 Then
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim nObjId = OblanorGetLastSelectedObj()
            OblanorCreateDiametralDimension(m_Scene.GetDragGroup(), nObjId, m_ptLast.Loc(GDB_ID.GRID), "<>", Gdb_rt.GRID)
            OblanorDraw()
        ElseIf m_nStep = 2 Then
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim nObjId = OblanorGetLastSelectedObj()
            OblanorCreateDiametralDimension(m_Scene.GetDragGroup(), nObjId, m_ptLast.Loc(GDB_ID.GRID), m_sLast, Gdb_rt.GRID)
            OblanorDraw()
        End If
    End Sub

    '------------------------------------------------------------------------------
    Private Function ProcessRadialDimension() As Boolean
        ' This mirrors ProcessDiametralDimension step for step, using the radial create call. It
        ' has the same arc check, the same default text position and the same reliance on m_ptLast
        ' across the string step.
        Select Case m_nStep
            '---- Attende pp.Selezione arco
            Case 0
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                Dim nObjId = OblanorGetLastSelectedObj()
                If OblanorGetType(nObjId) <> Gdb_ty.CRV_ARC Then Return False
                Dim ptTextPos As Point3d
                OblanorCenterPoint(nObjId, 0, ptTextPos)
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("RADIAL DIMENSION", "Insert Text Point", "", False, True)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(ptTextPos)
                '---- Attende pp. Inserimento testo
            Case 1
                m_nStep = 2
                m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("RADIAL DIMENSION", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                m_sLast = "<>"
                SetInputBoxString(m_sLast)
                '---- Attende pp. Inserimento testo
            Case 2
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                Dim nObjId = OblanorGetLastSelectedObj()
                OblanorCreateRadialDimension(GetCurrLayer(), nObjId, m_ptLast.Loc(GDB_ID.GRID), m_sLast, Gdb_rt.GRID)
                DisableCommandLog()
                OblanorDraw()
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    '------------------------------------------------------------------------------
    Private Sub DragRadialDimension()
        ' This preview follows DragDiametralDimension, using the radial create call.
        If m_nStep = 1 Then
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim nObjId = OblanorGetLastSelectedObj()
            OblanorCreateRadialDimension(m_Scene.GetDragGroup(), nObjId, m_ptLast.Loc(GDB_ID.GRID), "<>", Gdb_rt.GRID)
            OblanorDraw()
        ElseIf m_nStep = 2 Then
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim nObjId = OblanorGetLastSelectedObj()
            OblanorCreateRadialDimension(m_Scene.GetDragGroup(), nObjId, m_ptLast.Loc(GDB_ID.GRID), m_sLast, Gdb_rt.GRID)
            OblanorDraw()
        End If
    End Sub

    '------------------------------------------------------------------------------
    Private Function ProcessRegion() As Boolean
        ' The command finishes in one call with no steps, input boxes or drag group, and any
        ' non-zero step is refused.
        If m_nStep <> 0 Then Return False
        If GetCurrLayer() = -1 Then Return False
        EnableCommandLog()
        Dim nN As Integer = 0
        ' The array is sized for the whole selection, then shrunk to the kept curves. If nothing
        ' qualifies, nN is 0, ReDim gives an empty array, and that array is still passed to the
        ' create call.
        Dim nIds(OblanorGetSelectedObjCount() - 1) As Integer
        Dim nObjId As Integer = OblanorGetFirstSelectedObj()
        While nObjId <> -1
            Dim nType As Gdb_ty = OblanorGetType(nObjId)
            ' Only lines, arcs, Bezier curves and composite curves are kept; other selected types
            ' are skipped without any message.
            If nType = Gdb_ty.CRV_LINE OrElse nType = Gdb_ty.CRV_ARC OrElse
                    nType = Gdb_ty.CRV_BEZ OrElse nType = Gdb_ty.CRV_COMPO Then
                nIds(nN) = nObjId
                nN = nN + 1
            End If
            nObjId = OblanorGetNextSelectedObj()
        End While
        ReDim Preserve nIds(nN - 1)
        OblanorCreateSurfFlatRegion(GetCurrLayer(), nIds)
        DisableCommandLog()
        m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, True)
        Return True
    End Function
    '------------------------------------------------------------------------------
    Private Function ProcessPlane() As Boolean
        If m_nStep <> 0 Then Return False
        If GetCurrLayer() = -1 Then Return False
        EnableCommandLog()
        ' When exactly one object is selected, it goes straight to
        ' OblanorCreateSurfTmByFlatContour with no type check. With any other count, the filtered
        ' curves are treated as a region.
        If OblanorGetSelectedObjCount() = 1 Then
            OblanorCreateSurfTmByFlatContour(GetCurrLayer(), OblanorGetLastSelectedObj(), m_dStmEps)
        Else
            Dim nN As Integer = 0
            Dim nIds(OblanorGetSelectedObjCount() - 1) As Integer
            Dim nObjId As Integer = OblanorGetFirstSelectedObj()
            While nObjId <> -1
                Dim nType As Gdb_ty = OblanorGetType(nObjId)
                If nType = Gdb_ty.CRV_LINE OrElse nType = Gdb_ty.CRV_ARC OrElse
                        nType = Gdb_ty.CRV_BEZ OrElse nType = Gdb_ty.CRV_COMPO Then
                    nIds(nN) = nObjId
                    nN = nN + 1
                End If
                nObjId = OblanorGetNextSelectedObj()
            End While
            ReDim Preserve nIds(nN - 1)
            OblanorCreateSurfTmByRegion(GetCurrLayer(), nIds, m_dStmEps)
        End If
        DisableCommandLog()
        m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, True)
        Return True
    End Function

    '------------------------------------------------------------------------------
    Private Function ProcessExtrude() As Boolean
        ' Step 0 asks for the length and the CapEnds flag. Step 1 builds the surface from the
        ' filtered selected curves and remembers both inputs for the next run.
        Select Case (m_nStep)
                '---- Attende pp.Inserimento lunghezza
            Case 0
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                m_nStep = 1
                m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("EXTRUSION", "Insert length", "CapEnds", False, True)
                RaiseEvent SetInputBoxCheck(m_bLastCapEndsCheck)
                m_nInpType = IBT.TY_LENGTH
                ' The suggested length is the last one used unless its size is 0.01 or less, in
                ' which case 0.01 is used. For example, 0 becomes 0.01, while -5 stays -5, so the
                ' sign is kept.
                m_dLast = If(Math.Abs(m_dLastExtrude) > 1.0E-02, m_dLastExtrude, 1.0E-02)
                SetInputBoxDouble(m_dLast, True)
                OblanorDisableModified()
                ' m_nStep is set to 1 before this call because DragExtrude draws only at step 1.
                ' This gives a preview at once, bracketed by OblanorDisableModified and
                ' OblanorEnableModified.
                DragExtrude()
                OblanorEnableModified()
                '---- Creazione estrusione
            Case 1
                m_Scene.ResetStatus(False)
                ' The final direction is Z with GRID, while the preview uses OblanorGetGridVersZ
                ' with GLOB, so change both together. A length of 20 gives (0, 0, 20).
                Dim vtExtr As Vector3d = Vector3d.Z_AX() * m_dLast

                ' Unlike ProcessRegion, the array is not shrunk here. The unused tail stays 0, and
                ' the count nN is passed with it so that the callee can tell how many entries are
                ' valid.
                Dim nN As Integer = 0
                Dim nIds(OblanorGetSelectedObjCount() - 1) As Integer
                Dim nObjId As Integer = OblanorGetFirstSelectedObj()
                While nObjId <> -1
                    Dim nType As Gdb_ty = OblanorGetType(nObjId)
                    If nType = Gdb_ty.CRV_LINE OrElse nType = Gdb_ty.CRV_ARC OrElse
                        nType = Gdb_ty.CRV_BEZ OrElse nType = Gdb_ty.CRV_COMPO Then
                        nIds(nN) = nObjId
                        nN = nN + 1
                    End If
                    nObjId = OblanorGetNextSelectedObj()
                End While
                EnableCommandLog()
                ' An unchecked CapEnds box gives a plain extrusion of the curves. A checked box
                ' extrudes them as a region.
                If Not m_bLast Then
                    OblanorCreateSurfTmByExtrusion(GetCurrLayer(), nN, nIds, vtExtr, m_dStmEps, Gdb_rt.GRID)
                Else
                    OblanorCreateSurfTmByRegionExtrusion(GetCurrLayer(), nN, nIds, vtExtr, m_dStmEps, Gdb_rt.GRID)
                End If
                DisableCommandLog()
                ' The check and length are stored only after creation, so a command that fails
                ' earlier keeps the previous defaults.
                m_bLastCapEndsCheck = m_bLast
                m_dLastExtrude = m_dLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
    '------------------------------------------------------------------------------
    Private Sub DragExtrude()
        If m_nStep = 1 Then
            ' Here the whole drag group is emptied rather than its first object erased, because
            ' region extrusion may add more than one object.
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim vtExtr As Vector3d = OblanorGetGridVersZ() * m_dLast

            Dim nN As Integer = 0
            Dim nIds(OblanorGetSelectedObjCount() - 1) As Integer
            Dim nObjId As Integer = OblanorGetFirstSelectedObj()
            While nObjId <> -1
                Dim nType As Gdb_ty = OblanorGetType(nObjId)
                If nType = Gdb_ty.CRV_LINE OrElse nType = Gdb_ty.CRV_ARC OrElse
                        nType = Gdb_ty.CRV_BEZ OrElse nType = Gdb_ty.CRV_COMPO Then
                    nIds(nN) = nObjId
                    nN = nN + 1
                End If
                nObjId = OblanorGetNextSelectedObj()
            End While
            If Not m_bLast Then
                OblanorCreateSurfTmByExtrusion(m_Scene.GetDragGroup(), nN, nIds, vtExtr, 0.5, Gdb_rt.GLOB)
            Else
                OblanorCreateSurfTmByRegionExtrusion(m_Scene.GetDragGroup(), nN, nIds, vtExtr, 0.5, Gdb_rt.GLOB)
            End If
            OblanorDraw()
        End If
    End Sub

    '------------------------------------------------------------------------------
    Private Function ProcessRevolve() As Boolean
        ' The axis comes from two picked points, and the profile is the last selected object,
        ' which is passed without a type check. The CapEnds box is cleared at the start instead of
        ' being restored from an earlier run.
        Select Case m_nStep
            '---- Attende pp.Inserimento primo punto asse
            Case 0
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("REVOLVE", "Insert First Point on Axis", "CapEnds", False, False)
                RaiseEvent SetInputBoxCheck(False)
                m_nInpType = IBT.TY_POINT3D
                '---- Attende pp.Inserimento secondo punto asse
            Case 1
                m_ptP1 = m_ptLast
                m_nStep = 2
                ' Drag is enabled only once the first axis point is known, because DragRevolve
                ' needs m_ptP1.
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("REVOLVE", "Insert Second Point on Axis", "CapEnds", False, True)
                m_nInpType = IBT.TY_POINT3D
                '---- Creazione superficie di rivoluzione
            Case 2
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                ' The axis vector runs from the first point to the second. For example, P1 (0, 0,
                ' 0) and a second point (0, 0, 10) give (0, 0, 10), and equal points give a zero
                ' vector.
                Dim vtAxis As Vector3d = m_ptLast - m_ptP1
                OblanorCreateSurfTmByRevolve(GetCurrLayer(), OblanorGetLastSelectedObj(),
                                         m_ptP1.Loc(GDB_ID.GRID), vtAxis.Loc(GDB_ID.GRID),
                                         m_bLast, m_dStmEps, Gdb_rt.GRID)
                DisableCommandLog()
                OblanorDraw()
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    '------------------------------------------------------------------------------
    Private Sub DragRevolve()
        ' The preview draws the axis as a line from P1 to the cursor and rebuilds the revolved
        ' surface in the emptied drag group on every update.
        If m_nStep = 2 Then
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim vtAxis As Vector3d = m_ptLast - m_ptP1
            ' The preview passes the axis point and vector as they are with GLOB, while the final
            ' call passes Loc(GDB_ID.GRID) values with GRID. Keep each pair together when changing either.
            OblanorCreateSurfTmByRevolve(m_Scene.GetDragGroup(), OblanorGetLastSelectedObj(),
                                         m_ptP1, vtAxis, m_bLast, 0.5, Gdb_rt.GLOB)
            OblanorDraw()
        End If
    End Sub

    '------------------------------------------------------------------------------
    Private Function ProcessScrew() As Boolean
        ' Inputs run in this order: the two axis points, the angle (default 360, entered as a
        ' plain double), the move along the axis (default 0, entered as a length), and then
        ' creation. Because m_dLast is reused for each numeric box, the angle is moved into
        ' m_dPrev before the move is asked.
        Select Case m_nStep
            '---- Attende pp.Inserimento primo punto asse
            Case 0
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("SCREW", "Insert First Point on Axis", "CapEnds", False, False)
                RaiseEvent SetInputBoxCheck(False)
                m_nInpType = IBT.TY_POINT3D
                '---- Attende pp.Inserimento secondo punto asse
            Case 1
                m_ptP1 = m_ptLast
                m_nStep = 2
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("SCREW", "Insert Second Point on Axis", "CapEnds", False, False)
                m_nInpType = IBT.TY_POINT3D
                '---- Attende pp. rotazione
            Case 2
                m_ptP2 = m_ptLast
                m_nStep = 3
                m_Scene.SetStatusNull()
                ' Drag is turned off once the axis is complete; the previews at steps 3 and 4 show
                ' the typed values, not a cursor.
                m_Scene.DisableDrag()
                RaiseEvent PrepareInputBox("SCREW", "Insert Angle", "CapEnds", False, True)
                m_nInpType = IBT.TY_DOUBLE
                m_dLast = 360
                SetInputBoxDouble(m_dLast, False)
                '---- Attende pp. avanzamento
            Case 3
                m_ptP2 = m_ptLast
                m_dPrev = m_dLast
                m_nStep = 4
                m_Scene.SetStatusNull()
                m_Scene.DisableDrag()
                RaiseEvent PrepareInputBox("SCREW", "Insert Move", "CapEnds", False, True)
                m_nInpType = IBT.TY_LENGTH
                m_dLast = 0
                SetInputBoxDouble(m_dLast, True)
                '---- Creazione superficie elicoidale
            Case 4
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                ' The final call takes the angle from m_dPrev and the move from m_dLast. For
                ' example, an angle of 720 and a move of 30 arrive as 720 and 30.
                Dim vtAxis As Vector3d = m_ptP2 - m_ptP1
                OblanorCreateSurfTmByScrewing(GetCurrLayer(), OblanorGetLastSelectedObj(),
                                         m_ptP1.Loc(GDB_ID.GRID), vtAxis.Loc(GDB_ID.GRID),
                                         m_dPrev, m_dLast, m_bLast, m_dStmEps, Gdb_rt.GRID)
                DisableCommandLog()
                OblanorDraw()
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    '------------------------------------------------------------------------------
    Private Sub DragScrew()
        ' At step 2 only the axis line is shown. Step 3 previews with the angle being typed and
        ' zero move. Step 4 previews with the stored angle in m_dPrev and the move being typed.
        If m_nStep = 2 Then
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
            OblanorDraw()
        ElseIf m_nStep = 3 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim vtAxis As Vector3d = m_ptP2 - m_ptP1
            OblanorCreateSurfTmByScrewing(m_Scene.GetDragGroup(), OblanorGetLastSelectedObj(),
                                         m_ptP1, vtAxis, m_dLast, 0, m_bLast, 0.5, Gdb_rt.GLOB)
            OblanorDraw()
        ElseIf m_nStep = 4 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim vtAxis As Vector3d = m_ptP2 - m_ptP1
            OblanorCreateSurfTmByScrewing(m_Scene.GetDragGroup(), OblanorGetLastSelectedObj(),
                                         m_ptP1, vtAxis, m_dPrev, m_dLast, m_bLast, 0.5, Gdb_rt.GLOB)
            OblanorDraw()
        End If
    End Sub

    '------------------------------------------------------------------------------
    Private Function ProcessSwept() As Boolean
        ' The last selected object is taken as profile 0 and the one before it as profile 1, and
        ' the create call receives them as profile 1, then profile 0. The combo index in m_nLast
        ' chooses the direction argument, and m_bLast chooses CapEnds.
        Select Case m_nStep
            '---- Attende pp.Inserimento profilo 0
            Case 0
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                m_nStep = 1
                RaiseEvent PrepareInputBox("SWEPT", "", "CapEnds", True, True)
                ' The CapEnds box starts from m_bLastCapEndsCheck, the same field that
                ' ProcessExtrude writes.
                RaiseEvent SetInputBoxCheck(m_bLastCapEndsCheck)
                RaiseEvent AddInputBoxCombo("Rotation X plane", True)
                RaiseEvent AddInputBoxCombo("Rotation Minimizing", False)
                m_nInpType = IBT.TY_NULL
                OblanorDisableModified()
                DragSwept()
                OblanorEnableModified()
                '---- Attende pp. Inserimento direzione e profilo 1
            Case 1
                EnableCommandLog()
                Dim nIdProfile0 As Integer = OblanorGetLastSelectedObj()
                Dim nIdProfile1 As Integer = OblanorGetPrevSelectedObj()
                Dim vtN As Vector3d
                ' Combo index 0 ("Rotation X plane") passes the Z axis. Any other index passes
                ' Vector3d.NULL().
                If m_nLast = 0 Then
                    vtN = Vector3d.Z_AX()
                Else
                    vtN = Vector3d.NULL()
                End If
                OblanorCreateSurfTmSwept(GetCurrLayer(),
                                    nIdProfile1, nIdProfile0, vtN, m_bLast, m_dStmEps, Gdb_rt.GRID)
                DisableCommandLog()
                m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
    '------------------------------------------------------------------------------
    Private Sub DragSwept()
        If m_nStep = 1 Then
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nIdProfile0 As Integer = OblanorGetLastSelectedObj()
            Dim nIdProfile1 As Integer = OblanorGetPrevSelectedObj()
            Dim vtN As Vector3d
            If m_nLast = 0 Then
                vtN = Vector3d.Z_AX()
            Else
                vtN = Vector3d.NULL()
            End If
            ' Unlike the other surface previews, this one uses Gdb_rt.GRID, the same frame as the
            ' final call, and only the tolerance differs (0.5).
            OblanorCreateSurfTmSwept(m_Scene.GetDragGroup(),
                                    nIdProfile1, nIdProfile0, vtN, m_bLast, 0.5, Gdb_rt.GRID)
            OblanorDraw()
        End If
    End Sub
    '------------------------------------------------------------------------------
    Private Function ProcessRuled() As Boolean
        ' The profiles are read in the same way as in ProcessSwept. The MinDist box starts from
        ' its value in the previous run and is saved again after creation.
        Select Case m_nStep
            '---- Attende pp.Inserimento profilo 0
            Case 0
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
                m_nStep = 1
                RaiseEvent PrepareInputBox("RULED", "", "MinDist", False, True)
                RaiseEvent SetInputBoxCheck(m_bLastRuledCheck)
                m_nInpType = IBT.TY_NULL
                OblanorDisableModified()
                DragRuled()
                OblanorEnableModified()
                '---- Attende pp. Inserimento profilo 1
            Case 1
                EnableCommandLog()
                Dim nIdProfile0 As Integer = OblanorGetLastSelectedObj()
                Dim nIdProfile1 As Integer = OblanorGetPrevSelectedObj()
                OblanorCreateSurfTmRuled(GetCurrLayer(),
                                    nIdProfile1, nIdProfile0, If(m_bLast, 1, 2), m_dStmEps)
                DisableCommandLog()
                m_bLastRuledCheck = m_bLast
                m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    '------------------------------------------------------------------------------
    Private Sub DragRuled()
        If m_nStep = 1 Then
            ' The preview empties the drag group and rebuilds the ruled surface with the same
            ' profile order and mode as the final call, at tolerance 0.5.
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nIdProfile0 As Integer = OblanorGetLastSelectedObj()
            Dim nIdProfile1 As Integer = OblanorGetPrevSelectedObj()
            OblanorCreateSurfTmRuled(m_Scene.GetDragGroup(),
                                    nIdProfile1, nIdProfile0, If(m_bLast, 1, 2), 0.5)
            OblanorDraw()
        End If
    End Sub


End Class
