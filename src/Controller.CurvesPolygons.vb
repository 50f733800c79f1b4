' Runs interactive drawing commands as step-by-step state machines: arcs from a point, direction
' and point or from a point, vector and point, biarcs, Bezier curves, fillets, chamfers, two-point
' rectangles and polygons. The Process routines move m_nStep forward on each confirmed input,
' prompting for the next value through PrepareInputBox and m_nInpType. The Drag routines rebuild a
' preview inside the scene's drag group from the same shared fields (m_ptP1, m_ptP2, m_ptLast,
' m_dLast, m_dPrev, m_dAux). The last step writes the real geometry into the current layer between
' EnableCommandLog and DisableCommandLog, redraws, sets m_nStep back to 0 and raises UpdateUI.
' m_ptCont and m_vtCont carry a point and a direction from one command to the next.
Imports FenmeVio.CenterLib
Imports OblanorPrsLib
Imports OblanorInterface
Imports System.Math

Partial Public Class Controller
#Region "DATA"
    ' costanti
    ' eventi
    ' dati del Controller
#End Region

#Region "COMMAND ARC PDP"
    ''' <summary>
    ''' Preview for the point-direction-point arc. At step 2 it shows a line of length m_dAux from
    ''' m_ptP1 at grid angle m_dLast. At step 3 it shows an arc from m_ptP1 to the cursor with that
    ''' start direction.
    ''' </summary>
    Private Sub DragArcPDP()
        If m_nStep = 2 Then
            ' prendo l'oggetto da modificare (creando se serve)
            Dim nObjId As Integer = OblanorInterface.OblanorGetFirstInGroup(m_Scene.GetDragGroup())
            ' On the first drag the group is empty (-1), so the line is created. Later drags only
            ' move its end point instead of rebuilding it.
            If (nObjId = -1) Then
                OblanorInterface.OblanorCreateLinePDL(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_dLast, m_dAux, GDB_RT.GRID)
            Else
                ' Same end point that CreateLinePDL produced: m_dAux along the grid angle m_dLast
                ' from m_ptP1, so the preview line keeps its length while the angle changes.
                Dim ptP2 As Point3d = m_ptP1 + GlobDirFromGridAng(m_dLast) * m_dAux
                OblanorInterface.OblanorModifyCurveEndPoint(nObjId, ptP2.Loc(GDB_ID.GRID), GDB_RT.GRID)
            End If
            OblanorInterface.OblanorDraw()
        ElseIf m_nStep = 3 Then
            ' prendo l'oggetto da modificare (creando se serve)
            Dim nObjId As Integer = OblanorInterface.OblanorGetFirstInGroup(m_Scene.GetDragGroup())
            ' On the first drag of step 3 the group still holds the step-2 direction line. It is
            ' erased so an arc is created in its place.
            If (OblanorInterface.OblanorGetType(nObjId) <> GDB_TY.CRV_ARC) Then
                OblanorInterface.OblanorErase(nObjId)
                nObjId = -1
            End If
            ' se non è un arco esistente ne creo uno nuovo
            If (nObjId = -1) Then
                ' When an arc already exists, only its end point is moved. If that move fails and
                ' the cursor lies ahead of m_ptP1 along the start direction (dot product above
                ' 1e-8), the arc is replaced by a straight line. On the next drag that line fails
                ' the type check above, is erased, and an arc is tried again.
                OblanorInterface.OblanorCreateArc2PD(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_dLast, GDB_RT.GRID)
            Else
                ' calcolo la direzione dell'endvector
                Dim vtLnDir As Vector3d = GlobDirFromGridAng(m_dLast)
                ' modifico la posizione dell'estremo finale
                If (Not OblanorInterface.OblanorModifyCurveEndPoint(nObjId, m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)) Then
                    ' se ci sono state difficoltà rinuncio all'arco e lo trasformo in linea
                    If (m_ptLast - m_ptP1) * vtLnDir > 0.00000001 Then
                        ' cancello l'arco
                        OblanorInterface.OblanorErase(nObjId)
                        ' creo la linea
                        OblanorInterface.OblanorCreateLine(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
                    End If
                End If
            End If
            OblanorInterface.OblanorDraw()
        End If
    End Sub
    ''' <summary>
    ''' Restarts the point-direction-point arc from where the previous element ended, and only when
    ''' m_bContinue is set. It jumps straight to step 1 with m_ptLast and m_vtLast loaded from
    ''' m_ptCont and m_vtCont. In the other commands here, step 1 reads these fields as the
    ''' confirmed point and direction.
    ''' </summary>
    Public Sub ContinueArcPDP()
        If (m_bContinue) Then
            m_Scene.ResetStatus(False)
            m_nLastCmd = CMD.ARCPDP
            m_nStep = 1
            ' The drag group is created here because step 0, where the other commands create it,
            ' is skipped.
            m_Scene.CreateDragGroup()
            m_Scene.SetStatusSelPoint(True)
            m_ptLast = m_ptCont
            m_vtLast = m_vtCont
            ProcessArcPDP()
        End If
    End Sub
#End Region

#Region "COMMAND ARC PVP"
    ''' <summary>
    ''' Point-vector-point arc. Step 0 asks for the start point, step 1 for the direction vector,
    ''' step 2 for the end point, and step 3 creates the arc. It returns False when there is no
    ''' current layer, when the drag group cannot be created, or on an unknown step, which also
    ''' resets m_nStep to 0.
    ''' </summary>
    Private Function ProcessArcPVP() As Boolean
        Select Case m_nStep
            Case 0
                If (GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_Scene.SetStatusSelPoint(True)
                m_nStep = 1
                RaiseEvent PrepareInputBox("ARC PVP", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' The start point prompt is prefilled with the continuation point, so the new arc
                ' can start where the last element ended.
                SetInputBoxPoint3d(m_ptCont)
            Case 1
                ' m_ptLast holds the point just confirmed and becomes the fixed start m_ptP1. The
                ' default direction is the continuation vector.
                m_ptP1 = m_ptLast
                m_vtLast = m_vtCont
                ' Length of the preview direction line. It is used only for display, not for the
                ' arc.
                m_dAux = LEN_STD
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 2
                ' Drag stays off while the vector is typed. The preview is drawn once here, and
                ' DragArcPVP redraws it as the value changes.
                m_Scene.DisableDrag()
                RaiseEvent PrepareInputBox("ARC PVP", "Insert Direction Vector", "", False, True)
                m_nInpType = IBT.TY_VECTOR3D
                SetInputBoxVector3d(m_vtLast)
                OblanorDisableModified()
                DragArcPVP()
                OblanorEnableModified()
            Case 2
                ' The vector in m_vtLast is now fixed. Drag is turned on so DragArcPVP step 3
                ' rebuilds the arc as the cursor moves toward the end point.
                m_nStep = 3
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("ARC PVP", "Insert End Point", "", False, True)
                m_nInpType = IBT.TY_POINT3D
            Case 3
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                ' The arc is tangent to m_vtLast at m_ptP1 and ends at m_ptLast. The returned id
                ' is -1 on failure.
                Dim nId As Integer = OblanorCreateArc2PV(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_vtLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
                DisableCommandLog()
                If nId <> -1 Then
                    ' Only on success: the end point and the arc's end tangent, taken to global
                    ' coordinates through the current layer, become the continuation data. The
                    ' next command can then start tangent to this arc.
                    m_ptCont = m_ptLast
                    Dim vtStart As Vector3d
                    OblanorEndVector(nId, vtStart)
                    m_vtCont = vtStart.Glob(GetCurrLayer())
                End If
                OblanorDraw()
                ' The step returns to 0 whether or not the arc was created, so the command ends
                ' either way.
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
    Private Sub DragArcPVP()
        ' Step 2 keeps one line object and moves its end point. Step 3 empties the group and
        ' builds a new arc on every call, because the arc's shape depends on both end points.
        If m_nStep = 2 Then
            ' prendo l'oggetto da modificare (creando se serve)
            Dim nObjId As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
            If (nObjId = -1) Then
                OblanorCreateLinePVL(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_vtLast.Loc(GDB_ID.GRID), m_dAux, GDB_RT.GRID)
            Else
                ' normalizzo il vettore
                m_vtLast.Normalize(0.001)
                ' m_vtLast was normalized just above, so m_dAux alone sets the length. For
                ' example, a typed (3,4,0) becomes (0.6,0.8,0), and the end point is m_ptP1 +
                ' LEN_STD·(0.6,0.8,0). The first call passes the vector to CreateLinePVL as typed.
                Dim ptP2 As Point3d = m_ptP1 + m_vtLast * m_dAux
                OblanorModifyCurveEndPoint(nObjId, ptP2.Loc(GDB_ID.GRID), GDB_RT.GRID)
            End If
            OblanorDraw()
        ElseIf m_nStep = 3 Then
            ' svuoto il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' creo l'oggetto
            OblanorCreateArc2PV(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_vtLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub
#End Region

#Region "COMMAND BIARC"
    ''' <summary>
    ''' Biarc between two points with given tangent directions. The steps ask for start point, start
    ''' direction, end point, end direction, and a split parameter. Fields are reused as the steps
    ''' go: the start point moves from m_ptP1 to m_ptP2 and the start angle from m_dLast to m_dPrev,
    ''' which frees m_ptP1 and m_dLast for the end point and end direction.
    ''' </summary>
    Private Function ProcessBiArc() As Boolean
        Select Case m_nStep
            Case 0
                If (GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_Scene.SetStatusSelPoint(True)
                m_nStep = 1
                RaiseEvent PrepareInputBox("BIARC", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)
            Case 1
                m_ptP1 = m_ptLast
                m_vtLast = m_vtCont
                m_dAux = LEN_STD
                m_ptCont = m_ptLast
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 2
                m_Scene.DisableDrag()
                RaiseEvent PrepareInputBox("BIARC", "Insert Start Direction", "", False, False)
                m_nInpType = IBT.TY_DIRECTION
                ' The direction prompt works in grid angles, so the continuation vector is
                ' converted to an angle for the default.
                m_dLast = GridAngFromGlobDir(m_vtLast)
                SetInputBoxDouble(m_dLast, False)
                OblanorDisableModified()
                DragBiArc()
                OblanorEnableModified()
            Case 2
                ' Start data is saved before step 3 overwrites m_ptP1 and m_dLast with the end
                ' point and end angle.
                m_ptP2 = m_ptP1
                m_dPrev = m_dLast
                m_Scene.SetStatusSelPoint(True)
                m_nStep = 3
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("BIARC", "Insert End Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
            Case 3
                m_ptP1 = m_ptLast
                m_ptCont = m_ptLast
                ' The default end direction is the reverse of m_vtCont, which this command has not
                ' changed, so it still holds the value it had on entry.
                m_vtLast = -m_vtCont
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 4
                ' Drag stays on so DragBiArc step 4 previews the end direction as it is typed.
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("BIARC", "Insert End Direction", "", False, True)
                m_nInpType = IBT.TY_DIRECTION
                m_dLast = GridAngFromGlobDir(m_vtLast)
                SetInputBoxDouble(m_dLast, False)
            Case 4
                ' m_dAux, which held the preview length until now, takes the end angle. m_dLast is
                ' then free for the parameter.
                m_dAux = m_dLast
                m_nStep = 5
                m_Scene.DisableDrag()
                RaiseEvent PrepareInputBox("BIARC", "Insert Param", "", False, True)
                m_nInpType = IBT.TY_DOUBLE
                m_dLast = 0.5
                SetInputBoxDouble(m_dLast, False)
            Case 5
                m_Scene.ResetStatus(False)
                ' The parameter is clamped to 0.1–0.9. For example, 1.5 becomes 0.9, 0 becomes
                ' 0.1, and 0.5 stays.
                m_dLast = Max(Min(m_dLast, 0.9), 0.1)
                EnableCommandLog()
                ' Arguments are start point m_ptP2, end point m_ptP1, start angle m_dPrev, end
                ' angle m_dAux, and parameter m_dLast.
                OblanorCreateBiArc(GetCurrLayer(), m_ptP2.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dAux, m_dLast, GDB_RT.GRID)
                DisableCommandLog()
                OblanorDraw()
                RaiseEvent UpdateUI(Me, True)
                m_nStep = 0
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Each step empties the drag group and rebuilds the preview. Step 2 shows the start direction
    ''' as a line. Step 3 shows a biarc to the cursor with end angle 0 and parameter 0.5. Step 4
    ''' uses the typed end angle. Step 5 uses the typed parameter.
    ''' </summary>
    Private Sub DragBiArc()
        If (m_nStep = 2) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' creo la nuova geometria
            OblanorCreateLinePDL(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_dLast, m_dAux, GDB_RT.GRID)
            OblanorDraw()
        ElseIf (m_nStep = 3) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' creo la nuova geometria
            OblanorCreateBiArc(m_Scene.GetDragGroup(), m_ptP2.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_dPrev, 0, 0.5, GDB_RT.GRID)
            OblanorDraw()
        ElseIf (m_nStep = 4) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' creo la nuova geometria
            OblanorCreateBiArc(m_Scene.GetDragGroup(), m_ptP2.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dLast, 0.5, GDB_RT.GRID)
            OblanorDraw()
        ElseIf (m_nStep = 5) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' This is the same clamp as the final step, applied in place to m_dLast, so the
            ' preview matches what will be created.
            m_dLast = Max(Min(m_dLast, 0.9), 0.1)
            ' creo la nuova geometria
            OblanorCreateBiArc(m_Scene.GetDragGroup(), m_ptP2.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dAux, m_dLast, GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub
#End Region

#Region "COMMAND BEZIER CURVE"
    ''' <summary>
    ''' Bezier curve between two points with given tangent directions. It follows the biarc step
    ''' sequence and field reuse, but the last step asks for two parameters, each clamped to
    ''' 0.01–100.
    ''' </summary>
    Private Function ProcessCurveBezier() As Boolean
        Select Case m_nStep
            Case 0
                If (GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_Scene.SetStatusSelPoint(True)
                m_nStep = 1
                RaiseEvent PrepareInputBox("BEZIER CURVE", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)
            Case 1
                m_ptP1 = m_ptLast
                m_vtLast = m_vtCont
                m_dAux = LEN_STD
                m_ptCont = m_ptLast
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 2
                m_Scene.DisableDrag()
                RaiseEvent PrepareInputBox("BEZIER CURVE", "Insert Start Direction", "", False, False)
                m_nInpType = IBT.TY_DIRECTION
                m_dLast = GridAngFromGlobDir(m_vtLast)
                SetInputBoxDouble(m_dLast, False)
                OblanorDisableModified()
                DragCurveBezier()
                OblanorEnableModified()
            Case 2
                m_ptP2 = m_ptP1
                m_dPrev = m_dLast
                m_Scene.SetStatusSelPoint(True)
                m_nStep = 3
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("BEZIER CURVE", "Insert End Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
            Case 3
                m_ptP1 = m_ptLast
                m_ptCont = m_ptLast
                m_vtLast = -m_vtCont
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 4
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("BEZIER CURVE", "Insert End Direction", "", False, True)
                m_nInpType = IBT.TY_DIRECTION
                m_dLast = GridAngFromGlobDir(m_vtLast)
                SetInputBoxDouble(m_dLast, False)
            Case 4
                m_dAux = m_dLast
                m_nStep = 5
                m_Scene.DisableDrag()
                RaiseEvent PrepareInputBox("BEZIER CURVE", "Insert Params", "", False, True)
                m_nInpType = IBT.TY_DOUBLE
                m_d3Last(0) = 0.5
                ' Both parameters default to 0.5. m_nInpType is set twice, and the two-value type
                ' is the one in effect when the box is filled.
                m_d3Last(1) = m_d3Last(0)
                m_nInpType = IBT.TY_2DOUBLE
                SetInputBox2Double(m_d3Last)
            Case 5
                m_Scene.ResetStatus(False)
                ' For example, 250 becomes 100, 0 becomes 0.01, and 0.5 stays.
                m_d3Last(0) = Max(Min(m_d3Last(0), 100), 0.01)
                m_d3Last(1) = Max(Min(m_d3Last(1), 100), 0.01)
                EnableCommandLog()
                ' Arguments are start point m_ptP2, end point m_ptP1, start angle m_dPrev, end
                ' angle m_dAux, and the two parameters in m_d3Last(0) and m_d3Last(1).
                OblanorCreateCurveBezier(GetCurrLayer(), m_ptP2.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dAux, m_d3Last(0), m_d3Last(1), GDB_RT.GRID)
                DisableCommandLog()
                OblanorDraw()
                RaiseEvent UpdateUI(Me, True)
                m_nStep = 0
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Mirrors DragBiArc: line for the start direction at step 2, curve to the cursor with end
    ''' angle 0 and both parameters 0.5 at step 3, typed end angle at step 4, typed parameters at
    ''' step 5.
    ''' </summary>
    Private Sub DragCurveBezier()
        If (m_nStep = 2) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' creo la nuova geometria
            OblanorCreateLinePDL(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_dLast, m_dAux, GDB_RT.GRID)
            OblanorDraw()
        ElseIf (m_nStep = 3) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' creo la nuova geometria
            OblanorCreateCurveBezier(m_Scene.GetDragGroup(), m_ptP2.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_dPrev, 0, 0.5, 0.5, GDB_RT.GRID)
            OblanorDraw()
        ElseIf (m_nStep = 4) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' creo la nuova geometria
            OblanorCreateCurveBezier(m_Scene.GetDragGroup(), m_ptP2.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dLast, 0.5, 0.5, GDB_RT.GRID)
            OblanorDraw()
        ElseIf (m_nStep = 5) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' verifico i parametri
            m_d3Last(0) = Max(Min(m_d3Last(0), 100), 0.01)
            ' Same clamps as the final step, written back into m_d3Last so the preview matches the
            ' result.
            m_d3Last(1) = Max(Min(m_d3Last(1), 100), 0.01)
            ' creo la nuova geometria
            OblanorCreateCurveBezier(m_Scene.GetDragGroup(), m_ptP2.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dAux, m_d3Last(0), m_d3Last(1), GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub
#End Region

#Region "COMMAND FILLET"
    ''' <summary>
    ''' Fillet between the two most recent selections. Step 0 asks for the radius, prefilled from
    ''' the last fillet, with the Trim check on by default. Step 1 builds the fillet using radius
    ''' m_dLast and trim flag m_bLast.
    ''' </summary>
    Private Function ProcessFillet() As Boolean
        Select Case m_nStep
            Case 0
                If (GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_nStep = 1
                RaiseEvent PrepareInputBox("FILLET", "Insert Radius", "Trim", False, True)
                RaiseEvent SetInputBoxCheck(True)
                m_nInpType = IBT.TY_LENGTH
                m_dLast = m_dLastFillet
                SetInputBoxDouble(m_dLast, True)
            Case 1
                m_Scene.ResetStatus(False)
                Dim nId1 As Integer, nIdGrz1 As Integer, ptS1 As Point3d
                ' The last selection is the second curve and the previous selection is the first.
                ' Each gives an id and the picked point, which is passed to the fillet call. The
                ' nIdGrz values are read but not used.
                OblanorGetLastSelInfo(nId1, nIdGrz1, ptS1)
                Dim nId0 As Integer, nIdGrz0 As Integer, ptS0 As Point3d
                OblanorGetPrevSelInfo(nId0, nIdGrz0, ptS0)
                EnableCommandLog()
                OblanorCreateCurveFillet(GetCurrLayer(), nId0, ptS0.Loc(GDB_ID.GRID), nId1, ptS1.Loc(GDB_ID.GRID), m_dLast, m_bLast, GDB_RT.GRID)
                DisableCommandLog()
                OblanorDraw()
                ' The radius is remembered so the next fillet starts from it.
                m_dLastFillet = m_dLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Preview of the fillet. Both selected curves are added to the drag group, and the ids
    ''' returned by AddToDragGroup replace the selected ones. The preview fillet and any trim
    ''' therefore act on the drag-group entries, not on the ids in the current layer.
    ''' </summary>
    Private Sub DragFillet()
        If (m_nStep = 1) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nId1 As Integer, nIdGrz1 As Integer, ptS1 As Point3d
            OblanorGetLastSelInfo(nId1, nIdGrz1, ptS1)
            Dim nId0 As Integer, nIdGrz0 As Integer, ptS0 As Point3d
            OblanorGetPrevSelInfo(nId0, nIdGrz0, ptS0)
            nId1 = m_Scene.AddToDragGroup(nId1)
            nId0 = m_Scene.AddToDragGroup(nId0)
            OblanorCreateCurveFillet(m_Scene.GetDragGroup(), nId0, ptS0.Loc(GDB_ID.GRID), nId1, ptS1.Loc(GDB_ID.GRID), m_dLast, m_bLast, GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub
#End Region

#Region "COMMAND CHAMFER"
    ''' <summary>
    ''' Chamfer between the two most recent selections. It has the same two steps as the fillet,
    ''' with the distance remembered in m_dLastChamfer and m_bLast as the trim flag.
    ''' </summary>
    Private Function ProcessChamfer() As Boolean
        Select Case m_nStep
            Case 0
                If (GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_nStep = 1
                RaiseEvent PrepareInputBox("CHAMFER", "Insert distance", "Trim", False, True)
                RaiseEvent SetInputBoxCheck(True)
                m_nInpType = IBT.TY_LENGTH
                m_dLast = m_dLastChamfer
                SetInputBoxDouble(m_dLast, True)
            Case 1
                m_Scene.ResetStatus(False)
                Dim nId1 As Integer, nIdGrz1 As Integer, ptS1 As Point3d
                OblanorGetLastSelInfo(nId1, nIdGrz1, ptS1)
                Dim nId0 As Integer, nIdGrz0 As Integer, ptS0 As Point3d
                OblanorGetPrevSelInfo(nId0, nIdGrz0, ptS0)
                EnableCommandLog()
                OblanorCreateCurveChamfer(GetCurrLayer(), nId0, ptS0.Loc(GDB_ID.GRID), nId1, ptS1.Loc(GDB_ID.GRID), m_dLast, m_bLast, GDB_RT.GRID)
                DisableCommandLog()
                OblanorDraw()
                m_dLastChamfer = m_dLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Preview of the chamfer. Like DragFillet, it builds on the drag-group ids returned by
    ''' AddToDragGroup instead of the selected curves.
    ''' </summary>
    Private Sub DragChamfer()
        If (m_nStep = 1) Then
            ' lavoro il gruppo
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nId1 As Integer, nIdGrz1 As Integer, ptS1 As Point3d
            OblanorGetLastSelInfo(nId1, nIdGrz1, ptS1)
            Dim nId0 As Integer, nIdGrz0 As Integer, ptS0 As Point3d
            OblanorGetPrevSelInfo(nId0, nIdGrz0, ptS0)
            nId1 = m_Scene.AddToDragGroup(nId1)
            nId0 = m_Scene.AddToDragGroup(nId0)
            OblanorCreateCurveChamfer(m_Scene.GetDragGroup(), nId0, ptS0.Loc(GDB_ID.GRID), nId1, ptS1.Loc(GDB_ID.GRID), m_dLast, m_bLast, GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub
#End Region

#Region "COMMAND RECTANGLE 2P"
    ''' <summary>
    ''' Rectangle from two corner points. Step 0 asks for the first corner, step 1 stores it and
    ''' asks for the opposite corner, and step 2 creates it in the current layer.
    ''' </summary>
    Private Function ProcessRectangle2P() As Boolean
        Select Case m_nStep
            Case 0
                If (GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("RECTANGLE 2P", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)
            Case 1
                m_ptP1 = m_ptLast
                m_nStep = 2
                RaiseEvent PrepareInputBox("RECTANGLE 2P", "Insert End Point", "", False, True)
                m_nInpType = IBT.TY_POINT3D
                ' The end point prompt starts at the first corner.
                SetInputBoxPoint3d(m_ptLast)
            Case 2
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                OblanorCreateRectangle2P(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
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
    ''' <summary>
    ''' Step 2 only: the previous preview is erased and the rectangle rebuilt from m_ptP1 to the
    ''' cursor.
    ''' </summary>
    Private Sub DragRectangle2P()
        If (m_nStep = 2) Then
            ' lavoro il gruppo
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            OblanorCreateRectangle2P(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub
#End Region

#Region "COMMAND POLYGON"
    ''' <summary>
    ''' Regular polygon. The steps ask for the side count (default 3), the center, and a side point.
    ''' The Internal Radius check, off by default and read from m_bLast, chooses between the
    ''' FromRadius and FromApothem creation calls.
    ''' </summary>
    Private Function ProcessPolygon() As Boolean
        Select Case m_nStep
            Case 0 ' numero lati
                If (GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_nStep = 1
                ' Picking is switched off while the integer side count is typed.
                m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("POLYGON", "Insert Side Nbr", "", False, False)
                m_nInpType = IBT.TY_INTEGER
                m_nLast = 3
                SetInputBoxInteger(m_nLast)
            Case 1 ' centro
                ' m_nLast is not copied at this step. It is read again at step 3 for the side
                ' count, so nothing may overwrite it in between.
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 2
                RaiseEvent PrepareInputBox("POLYGON", "Insert Center Point", "Internal Radius", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)
                RaiseEvent SetInputBoxCheck(False)
            Case 2 ' punto di partenza
                ' The center goes into m_ptP1. m_ptLast then tracks the side point.
                m_ptP1 = m_ptLast
                m_nStep = 3
                RaiseEvent PrepareInputBox("POLYGON", "Insert Side Point", "Internal Radius", False, True)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptLast)
            Case 3
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                ' With the check off, CreatePolygonFromRadius is called. With it on,
                ' CreatePolygonFromApothem is called. Both get the same side count, center and
                ' side point.
                If (Not m_bLast) Then
                    OblanorCreatePolygonFromRadius(GetCurrLayer(), m_nLast, m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
                Else
                    OblanorCreatePolygonFromApothem(GetCurrLayer(), m_nLast, m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
                End If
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
    ''' <summary>
    ''' Step 3 only: OblanorSetGeoLine receives the center and the cursor point, then the previous
    ''' preview polygon is erased and rebuilt with the same choice between radius and apothem that
    ''' the final step makes.
    ''' </summary>
    Private Sub DragPolygon()
        If (m_nStep = 3) Then
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
            ' lavoro il gruppo
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            If (Not m_bLast) Then
                OblanorCreatePolygonFromRadius(m_Scene.GetDragGroup(), m_nLast, m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
            Else
                OblanorCreatePolygonFromApothem(m_Scene.GetDragGroup(), m_nLast, m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
            End If
            OblanorDraw()
        End If
    End Sub
#End Region
End Class
