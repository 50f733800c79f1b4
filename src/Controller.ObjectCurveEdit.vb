' Implements the curve, surface, color, layer and text editing commands of the controller as small
' state machines driven by m_nStep. Each Process method validates the selection and prepares the
' input box at step 0, and applies the edit at its last step, where it wraps the change in
' EnableCommandLog/DisableCommandLog, resets the scene status, sets m_nStep back to 0 and raises
' UpdateUI. The Drag methods rebuild a preview in the scene's drag group while a command waits for
' input, so the real objects change only at the final step. Fields such as m_dLast, m_bLast,
' m_nLast, m_ptLast and m_sLast carry the entered values between steps. Any step value other than
' the ones a command expects resets m_nStep to 0 and returns False.
Imports OblanorInterface


Partial Public Class Controller

    '-------------------------------------------------------------------------------
    Private Sub DragTrimSurfTmWithCurve()

        ' The preview exists only while the command is at step 1. The drag group is emptied first,
        ' so each call rebuilds the preview from scratch instead of stacking cuts.
        If m_nStep = 1 Then

            Call OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nLastId As Integer = OblanorGetLastSelectedObj()
            Dim nPrevId As Integer = OblanorGetPrevSelectedObj()

            ' The mesh and the composite curve may be picked in either order. The mesh is always
            ' the one copied into the drag group and cut by the curve. Any other pair of types
            ' leaves the drag group empty.
            If OblanorGetType(nPrevId) = GDB_TY.SRF_MESH And OblanorGetType(nLastId) = GDB_TY.CRV_COMPO Then
                ' The cut is made on the copy returned by OblanorCopyGlob, so the selected surface
                ' stays unchanged while the preview is shown.
                Call OblanorCutSurfTmClosedCurve(OblanorCopyGlob(nPrevId, m_Scene.GetDragGroup(), GDB_POS.LAST_SON), nLastId, False)
            ElseIf OblanorGetType(nPrevId) = GDB_TY.CRV_COMPO And OblanorGetType(nLastId) = GDB_TY.SRF_MESH Then
                Call OblanorCutSurfTmClosedCurve(OblanorCopyGlob(nLastId, m_Scene.GetDragGroup(), GDB_POS.LAST_SON), nPrevId, False)
            End If

            Call OblanorDraw()

        End If
    End Sub

    '-------------------------------------------------------------------------------
    Private Sub DragInvertCurve()

        ' Unlike the other Drag methods, there is no step check and no copy here. Whichever of the
        ' last two picks is the composite curve is inverted in place, provided the other pick is a
        ' mesh.
        Dim nLastSele As Integer = OblanorGetLastSelectedObj()
        Dim nPrevSele As Integer = OblanorGetPrevSelectedObj()

        If OblanorGetType(nPrevSele) = GDB_TY.SRF_MESH And OblanorGetType(nLastSele) = GDB_TY.CRV_COMPO Then
            Call OblanorInvertCurve(nLastSele)
        ElseIf OblanorGetType(nPrevSele) = GDB_TY.CRV_COMPO And OblanorGetType(nLastSele) = GDB_TY.SRF_MESH Then
            Call OblanorInvertCurve(nPrevSele)
        End If

    End Sub

    '-------------------------------------------------------------------------------
    Private Function ProcessInvCutSurfSurf() As Boolean

        Select Case m_nStep

            Case 0

                ' The command needs both a current layer and a drag group. If either is missing,
                ' it is refused and m_nStep stays 0.
                If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                    Return False
                End If

                m_nStep = 1
                ' The "Accept On" check starts from m_bLastAcceptOnCheck, and step 1 stores the
                ' final state back there, so the choice carries over to the next run.
                RaiseEvent PrepareInputBox("CUT SURF", "", "Accept On", False, True)
                RaiseEvent SetInputBoxCheck(m_bLastAcceptOnCheck)
                ' The preview is built while the modified state is disabled. m_nStep must already
                ' be 1 here, or DragInvCutSurfSurf returns without drawing.
                Call OblanorDisableModified()
                Call DragInvCutSurfSurf()
                Call OblanorEnableModified()

            Case 1

                Call EnableCommandLog()

                Dim nLastId As Integer = OblanorGetLastSelectedObj()
                Dim nPrevId As Integer = OblanorGetPrevSelectedObj()

                ' If the two picks are not both meshes, step 1 still runs the log bracket and
                ' resets the command without cutting anything.
                If OblanorGetType(nPrevId) = GDB_TY.SRF_MESH And OblanorGetType(nLastId) = GDB_TY.SRF_MESH Then
                    ' The previous pick is cut by the last one, and the check state in m_bLast is
                    ' passed along. This is the same argument order the preview uses, so the
                    ' result matches what was shown.
                    Call OblanorSurfTmCut(nPrevId, nLastId, False, m_bLast)
                End If

                Call DisableCommandLog()
                Call m_Scene.ResetStatus(True)
                m_bLastAcceptOnCheck = m_bLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Sub DragInvCutSurfSurf()

        If m_nStep <> 1 Then
            Return
        End If

        Call OblanorEmptyGroup(m_Scene.GetDragGroup())
        Dim nLastId As Integer = OblanorGetLastSelectedObj()
        Dim nPrevId As Integer = OblanorGetPrevSelectedObj()

        If OblanorGetType(nPrevId) = GDB_TY.SRF_MESH And OblanorGetType(nLastId) = GDB_TY.SRF_MESH Then

            ' The copy of the previous mesh stands in for the original, so the final cut at step 1
            ' starts from an untouched surface.
            Call OblanorSurfTmCut(OblanorCopyGlob(nPrevId, m_Scene.GetDragGroup(), GDB_POS.LAST_SON), nLastId, _
                              False, m_bLast)
        End If

        Call OblanorDraw()

    End Sub

    '-------------------------------------------------------------------------------
    Private Function ProcessDelete() As Boolean

        ' Deletion only starts from an idle command. m_nLast supplies the id to erase; -1 means
        ' nothing to delete, and the method then reports success without logging or resetting the
        ' scene.
        If m_nStep <> 0 Then
            Return False
        End If

        If m_nLast = -1 Then
            Return True
        End If

        Call EnableCommandLog()
        Call OblanorErase(m_nLast)
        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, True)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessChangeLayer(ByVal bGlob As Boolean) As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        ' Walks the whole selection with the First/Next selection iterator. Every selected object
        ' is moved under the current layer.
        Dim nObj As Integer = OblanorGetFirstSelectedObj()
        If nObj = -1 Then
            Return False
        End If

        Dim nDestId As Integer = OblanorGetCurrLayer()
        If nDestId = -1 Then
            Return False
        End If

        ' Each relocated object is appended as the last child of the destination layer.
        Dim nDestMde As GDB_POS = GDB_POS.LAST_SON

        While (nObj <> -1)

            ' Each relocation gets its own log bracket, so a selection of three objects produces
            ' three separate logged operations.
            Call EnableCommandLog()
            If bGlob Then
                Call OblanorRelocateGlob(nObj, nDestId, nDestMde)
            Else
                Call OblanorRelocate(nObj, nDestId, nDestMde)
            End If
            Call DisableCommandLog()

            nObj = OblanorGetNextSelectedObj()
        End While

        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, True)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessChangeColor() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        Dim nLastSele As Integer = OblanorGetLastSelectedObj()
        If nLastSele = -1 Then
            Return False
        End If

        Dim cColor As OblanorInterface.Color3d = Nothing
        ' The color dialog opens on the calculated color of the last selected object. The same
        ' variable is both the dialog's input and its output.
        Call OblanorGetCalcColor(nLastSele, cColor)

        ' If the dialog is cancelled, nothing changes and the command stays at step 0.
        If SelectColor(cColor, cColor) = False Then
            Return False
        End If

        Call EnableCommandLog()
        ' The chosen color goes to the whole selection through GDB_ID.SEL, not only to the object
        ' whose color opened the dialog.
        Call OblanorSetColor(GDB_ID.SEL, cColor, False)
        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, True)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessResetColor() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        ' This only checks that the selection is not empty. The reset itself covers every selected
        ' object through GDB_ID.SEL.
        Dim nLastSele As Integer = OblanorGetFirstSelectedObj()
        If nLastSele = -1 Then
            Return False
        End If

        Call EnableCommandLog()
        Call OblanorResetColor(GDB_ID.SEL)
        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, False)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessChangeAlpha() As Boolean

        Select Case m_nStep

            Case 0

                If OblanorGetFirstSelectedObj() = -1 Then
                    Return False
                End If
                m_nStep = 1
                Call m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("TRANSPARENCY", "Insert Alpha (10-100)", "", False, False)
                ' The box expects an integer and is pre-filled with the alpha of the last selected
                ' object's calculated color.
                m_nInpType = IBT.TY_INTEGER
                Dim cCalcColor As OblanorInterface.Color3d = Nothing
                Call OblanorGetCalcColor(OblanorGetLastSelectedObj(), cCalcColor)
                Call SetInputBoxInteger(cCalcColor.A)

            Case 1

                ' Nonzero values below 10 are raised to 10 and values above 100 are lowered to
                ' 100, while 0 passes through unchanged. For example, 5 and -5 both become 10, 150
                ' becomes 100, and 0 stays 0.
                If m_nLast <> 0 And m_nLast < 10 Then
                    m_nLast = 10
                ElseIf m_nLast > 100 Then
                    m_nLast = 100
                End If

                Call EnableCommandLog()
                Call OblanorSetAlpha(GDB_ID.SEL, m_nLast)
                Call DisableCommandLog()
                Call m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, False)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessInvertCurve() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        Call EnableCommandLog()

        ' The selection is split into two lists. Lines, arcs, Béziers and composites go to one;
        ' vectors go to the other; every other type is ignored.
        Dim lstCurves As New List(Of Integer)
        Dim lstVector As New List(Of Integer)

        Dim nObj As Integer = OblanorGetFirstSelectedObj()
        While nObj <> -1
            Select Case OblanorGetType(nObj)
                Case GDB_TY.GEO_VECTOR : lstVector.Add(nObj)
                Case GDB_TY.CRV_LINE, GDB_TY.CRV_ARC, GDB_TY.CRV_BEZ, GDB_TY.CRV_COMPO : lstCurves.Add(nObj)
            End Select

            nObj = OblanorGetNextSelectedObj()
        End While

        ' Each group is inverted with one call taking the whole array, and an empty group is
        ' skipped. The log bracket opens before the scan either way.
        If lstCurves.Count > 0 Then
            Call OblanorInvertCurve(lstCurves.ToArray())
        End If

        If lstVector.Count > 0 Then
            Call OblanorInvertVector(lstVector.ToArray())
        End If

        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, False)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessExtendCurve() As Boolean

        Select Case m_nStep

            Case 0

                ' The preview is later taken as the first object of the drag group, both in
                ' DragExtendCurve and in ExecuteSpecialDataExtendCurve.
                If Not PrepareTransform(False, False) Then
                    Return False
                End If
                OblanorUnselectableAdd(OblanorGetLastSelectedObj())
                Call m_Scene.SetDragIntersForSelPoint(True)
                m_nStep = 1
                ' The length box starts from the length accepted last time (m_dLastExtend, stored
                ' at the end of step 1).
                m_dLast = m_dLastExtend
                Call m_Scene.SetStatusSelPoint(False)

                Dim nCrv As Integer = Nothing
                Dim nPar As Integer = Nothing
                Dim ptP As OblanorInterface.Point3d = Nothing
                ' The pick that selected the curve tells which end to work on. The curve's current
                ' length goes into m_dPrev, which ExecuteSpecialDataExtendCurve subtracts to turn
                ' a measured length into an extension.
                Call OblanorGetLastSelInfo(nCrv, nPar, ptP)
                Call OblanorCurveLength(nCrv, m_dPrev)
                Dim bAtStart As Boolean = True
                ' The pick point is converted into the curve's local frame before it is compared
                ' with the two extremities. m_bLast records whether the start end was chosen.
                Call OblanorCurveNearestExtremityToPoint(nCrv, ptP.Loc(nCrv), bAtStart)
                If bAtStart Then
                    m_bLast = True
                    Call OblanorStartPoint(nCrv, m_ptP1)
                    m_ptP1 = m_ptP1.Glob(nCrv)
                    Call OblanorStartVector(nCrv, m_vtCont)
                    ' The start tangent is negated so that m_vtCont always points outward, away
                    ' from the curve, at the chosen end. The end tangent already points that way,
                    ' so it is only converted to the global frame.
                    m_vtCont = -m_vtCont.Glob(nCrv)
                Else
                    m_bLast = False
                    Call OblanorEndPoint(nCrv, m_ptP1)
                    ' Either way m_ptP1 ends up as the chosen end in the global frame: it tells
                    ' OblanorTrimExtendCurveByLen which end to change, and a picked length is
                    ' measured from it.
                    m_ptP1 = m_ptP1.Glob(nCrv)
                    Call OblanorEndVector(nCrv, m_vtCont)
                    m_vtCont = m_vtCont.Glob(nCrv)
                End If

                RaiseEvent PrepareInputBox("TRIM-EXTEND", "Insert Length", "", False, True)
                m_nInpType = IBT.TY_SPECIALDOUBLE
                Call SetInputBoxDouble(m_dLast, True)
                Call OblanorDisableModified()
                Call DragExtendCurve()
                Call OblanorEnableModified()

            Case 1

                Dim nCrv As Integer = OblanorGetLastSelectedObj()
                Call EnableCommandLog()
                ' The final edit acts on the real last selected curve. It passes the same end
                ' point as the preview, expressed in the grid frame with GDB_RT.GRID instead of in
                ' the global frame.
                Call OblanorTrimExtendCurveByLen(nCrv, m_dLast, m_ptP1.Loc(GDB_ID.GRID), GDB_RT.GRID)
                Call DisableCommandLog()
                Call m_Scene.ResetStatus(True)
                m_dLastExtend = m_dLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, False)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function DragExtendCurve() As Boolean

        If m_nStep = 1 Then
            Call OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' PrepareTransform is called again right after the group is emptied, before the first
            ' object of the drag group is taken as the preview curve.
            Call PrepareTransform(False, False)

            ' While dragging is active, EXTEND_ADD is added to the preview length only; the final
            ' step uses m_dLast alone. For example, with m_dLast = 10 the preview is extended by
            ' 10 + EXTEND_ADD.
            Dim nAdd As Double = IIf(m_Scene.GetDragStatus(), EXTEND_ADD, 0)
            Call OblanorTrimExtendCurveByLen(OblanorGetFirstInGroup(m_Scene.GetDragGroup()), m_dLast + nAdd, m_ptP1, _
                                         GDB_RT.GLOB)
            Call OblanorDraw()
        End If

        ' Always returns False, whether or not a preview was drawn.
        Return False

    End Function

    '-------------------------------------------------------------------------------
    Private Function ExecuteSpecialDataExtendCurve() As Boolean

        If m_nStep <> 1 Then
            Return False
        End If

        ' se il dragograph non è attivo
        If Not m_Scene.GetDragStatus() Then
            ' Without dragging, the length is the scalar product of the offset from the chosen end
            ' to the entered point with the outward tangent. With m_ptP1 = (10,0,0), m_vtCont =
            ' (1,0,0) and m_ptLast = (13,4,0) this gives 3; a point behind the end gives a
            ' negative value, which shortens the curve.
            m_dLast = (m_ptLast - m_ptP1) * m_vtCont
            Return False
        End If

        ' se c'è il dragigaph recupero l'entità, l'analizzo e calcolo la lunghezza in corrispondenza del punto estremo
        Dim nDrag As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
        Dim bOk As Boolean = False
        Dim dLen As Double = Nothing
        Dim ptStart As OblanorInterface.Point3d = Nothing
        Call OblanorStartPoint(nDrag, ptStart)
        Dim ptEnd As OblanorInterface.Point3d = Nothing
        Call OblanorEndPoint(nDrag, ptEnd)

        ' se l'entità non è orizzontale
        If Math.Abs(ptStart.Loc(GDB_ID.GRID).z - ptEnd.Loc(GDB_ID.GRID).z) > 0.1 Then
            ' For a curve that is not flat, a temporary copy is flattened onto the grid XY plane
            ' and the pick is measured there. The result is then scaled by original length over
            ' flattened length. For example, 8 measured on a 16-long flattened copy of a 20-long
            ' curve gives 8 × 20 / 16 = 10. If either length query fails, the scaling is skipped.
            Dim nTemp As Integer = OblanorCopy(nDrag, m_Scene.GetDragGroup(), GDB_POS.LAST_SON)
            Call OblanorProjectCurveOnPlane(nTemp, Point3d.ORIG, Vector3d.Z_AX, GDB_RT.GRID)
            bOk = OblanorCurveLengthAtPoint(nTemp, m_ptLast.Loc(nTemp), EXTEND_BIG_ADD, dLen)
            Dim dLenCurveNew As Double = Nothing
            Dim dLenCurveOri As Double = Nothing
            If OblanorCurveLength(nDrag, dLenCurveOri) AndAlso OblanorCurveLength(nTemp, dLenCurveNew) Then
                dLen *= dLenCurveOri / dLenCurveNew
            End If
            ' The flattened copy lives in the drag group only for this measurement and is erased
            ' before returning.
            Call OblanorErase(nTemp)
        Else
            bOk = OblanorCurveLengthAtPoint(nDrag, m_ptLast.Loc(nDrag), EXTEND_BIG_ADD, dLen)
        End If

        ' If the length at the point cannot be measured, m_dLast keeps its previous value.
        If bOk Then
            If m_bLast Then
                Dim dNewLenCurve As Double = Nothing
                Call OblanorCurveLength(nDrag, dNewLenCurve)
                ' dLen is measured from the start of the drag curve, so the length from the pick
                ' to the far end is the total minus dLen. Subtracting the original length leaves
                ' the extension at the start. With a 60-long preview, a pick 4 from the start and
                ' an original length of 50, this gives 60 − 4 − 50 = 6.
                m_dLast = dNewLenCurve - dLen - m_dPrev
            Else
                ' se allungo sul punto finale semplicemente prendo la lunghezza calcolata
                m_dLast = dLen - m_dPrev
            End If
        End If

        Return False

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessBreakCurve() As Boolean

        Select Case m_nStep

            Case 0

                ' Step 0 does no selection check; it only switches the scene to point picking.
                ' Step 1 uses the last selected object as the curve.
                Call m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("BREAK", "Insert Point on Curve", "", False, False)
                m_nInpType = IBT.TY_POINT3D

            Case 1

                Dim nCurve As Integer = OblanorGetLastSelectedObj()

                Call EnableCommandLog()
                ' The entered point is converted to the grid frame for the split. The curve is
                ' then deselected inside the same log bracket.
                Call OblanorSplitCurveAtPoint(nCurve, m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
                Call OblanorDeselectObj(nCurve)
                Call DisableCommandLog()
                Call m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessSplitCurve() As Boolean

        Select Case m_nStep

            Case 0

                m_nStep = 1
                Call m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("SPLIT", "Insert Pieces Number", "", False, False)
                m_nInpType = IBT.TY_INTEGER
                ' The piece count resets to 2 each time the command starts; it is not remembered.
                m_nLast = 2
                Call SetInputBoxInteger(m_nLast)

            Case 1

                Dim nCurve As Integer = OblanorGetLastSelectedObj()

                Call EnableCommandLog()
                Call OblanorSplitCurve(nCurve, m_nLast)
                Call OblanorDeselectObj(nCurve)
                Call DisableCommandLog()
                Call m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessJoinCurve() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        ' The current layer receives the new composite curve, so without one the command is
        ' refused.
        If GetCurrLayer() = -1 Then
            Return False
        End If

        ' Only the first selected curve-type object sets the reference point: its grid-frame start
        ' point moved by its start vector. If the start vector cannot be read, ptRef is just the
        ' start point. If no curve is selected, ptRef keeps its default value.
        Dim ptRef As OblanorInterface.Point3d = Nothing
        Dim nSel As Integer = OblanorGetFirstSelectedObj()
        While nSel <> -1

            Select Case OblanorGetType(nSel)
                Case GDB_TY.CRV_LINE, GDB_TY.CRV_ARC, GDB_TY.CRV_BEZ, GDB_TY.CRV_COMPO

                    Call OblanorStartPoint(nSel, GDB_ID.GRID, ptRef)
                    Dim vtVers As OblanorInterface.Vector3d = Nothing
                    If OblanorStartVector(nSel, GDB_ID.GRID, vtVers) = False Then
                        Exit While
                    End If
                    ptRef = ptRef + vtVers
                    Exit While
            End Select

            nSel = OblanorGetNextSelectedObj()
        End While

        Call EnableCommandLog()
        ' The chain is built from the whole selection through GDB_ID.SEL and starts from ptRef,
        ' with the negation of m_bLast as it stands.
        Call OblanorCreateCurveCompoByChain(GetCurrLayer(), 1, New Integer() {GDB_ID.SEL}, ptRef, Not m_bLast, GDB_RT.GRID)
        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, True)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessExplodeCurve() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        Call EnableCommandLog()

        Dim nCurve As Integer = OblanorGetFirstSelectedObj()
        While nCurve <> -1

            ' The next selected id is read before the current object is processed, so the walk no
            ' longer depends on the current object after it has been exploded or replaced.
            Dim nNext As Integer = OblanorGetNextSelectedObj()

            Select Case OblanorGetType(nCurve)
                ' Composites and texts are exploded and Béziers are approximated. All other types
                ' are left unchanged.
                Case GDB_TY.CRV_COMPO
                    Dim nRes As Integer = Nothing
                    Call OblanorExplodeCurveCompo(nCurve, nRes)

                Case GDB_TY.CRV_BEZ
                    Call OblanorApproxCurve(nCurve, 3, 0.01)

                Case GDB_TY.EXT_TEXT
                    Dim nRes As Integer = Nothing
                    Call OblanorExplodeText(nCurve, nRes)

            End Select

            nCurve = nNext
        End While

        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, True)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessMergeCurvesInCompo() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        Call EnableCommandLog()
        ' Only the first selected object is merged, using m_dStmEps as the tolerance.
        OblanorMergeCurvesInCurveCompo(OblanorGetFirstSelectedObj(), m_dStmEps, True)
        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, False)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessChangeStartCurve() As Boolean

        Select Case m_nStep

            Case 0

                Call m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("CHANGE START", "Insert Point on Curve", "", False, False)
                m_nInpType = IBT.TY_POINT3D

            Case 1

                Dim nCurve As Integer = OblanorGetLastSelectedObj()

                Call EnableCommandLog()
                ' The last selected object's start is moved to the entered point, which is
                ' converted to the grid frame. The curve is then deselected.
                Call OblanorChangeClosedCurveStartPoint(nCurve, m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
                Call OblanorDeselectObj(nCurve)
                Call DisableCommandLog()
                Call m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, False)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessSetCurveThickness() As Boolean

        Select Case m_nStep

            Case 0

                If Not PrepareTransform(True, False) Then
                    Return False
                End If

                m_nStep = 1
                Call m_Scene.SetStatusNull()
                RaiseEvent PrepareInputBox("CURVE THICKNESS", "Insert Thickness", "Extrusion from CPlane", False, _
                                           True)
                m_nInpType = IBT.TY_LENGTH

                Dim nCurve As Integer = OblanorGetLastSelectedObj()
                Dim dThick As Double = Nothing
                ' The box is pre-filled with the last selected curve's thickness, or 0 when the
                ' curve has none.
                If OblanorCurveThickness(nCurve, dThick) Then
                    m_dLast = dThick
                Else
                    m_dLast = 0.0
                End If

                Call SetInputBoxDouble(m_dLast, True)
                ' The "Extrusion from CPlane" check starts unchecked on every run.
                RaiseEvent SetInputBoxCheck(False)

            Case 1

                Call EnableCommandLog()
                ' When checked, the extrusion of every selected curve is first set to the grid Z
                ' axis, and only then is the thickness applied to the whole selection.
                If m_bLast Then
                    Call OblanorModifyCurveExtrusion(GDB_ID.SEL, Vector3d.Z_AX, GDB_RT.GRID)
                End If
                Call OblanorModifyCurveThickness(GDB_ID.SEL, m_dLast)
                Call DisableCommandLog()
                Call m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, False)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Sub DragSetCurveThickness()

        If m_nStep <> 1 Then
            Return
        End If

        If m_bLast Then
            ' The preview uses the grid Z direction expressed globally with GDB_RT.GLOB, which
            ' matches Z_AX with GDB_RT.GRID at the final step.
            Call OblanorModifyCurveExtrusion(m_Scene.GetDragGroup(), OblanorGetGridVersZ(), GDB_RT.GLOB)

        Else

            Dim nRefId As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
            While (nRefId <> -1)

                Dim nId As Integer = Nothing
                Dim vtExtr As OblanorInterface.Vector3d = Nothing
                ' Each drag object's "Id" info names its source object. The source's extrusion is
                ' converted to the global frame and copied onto the drag object, so the preview
                ' keeps each curve's own extrusion.
                If OblanorGetInfo(nRefId, "Id", nId) And OblanorCurveExtrusion(nId, vtExtr) Then
                    Call OblanorModifyCurveExtrusion(nRefId, vtExtr.Glob(nId), GDB_RT.GLOB)
                End If

                nRefId = OblanorGetNext(nRefId)
            End While
        End If

        Call OblanorModifyCurveThickness(m_Scene.GetDragGroup(), m_dLast)
        Call OblanorDraw()

    End Sub

    '-------------------------------------------------------------------------------
    Private Function ProcessArcFlip() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        Call EnableCommandLog()
        Dim nSel As Integer = OblanorGetFirstSelectedObj()
        If nSel <> -1 Then
            ' Only the first selected object is flipped. An empty selection still runs the log
            ' bracket and returns True.
            Call OblanorModifyArcByFlip(nSel)
        End If
        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, False)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ProcessArcExplementary() As Boolean

        If m_nStep <> 0 Then
            Return False
        End If

        Call EnableCommandLog()
        Dim nSel As Integer = OblanorGetFirstSelectedObj()
        If nSel <> -1 Then
            ' As with the flip, only the first selected object changes, and an empty selection
            ' still returns True.
            Call OblanorModifyArcToExplementary(nSel)
        End If
        Call DisableCommandLog()
        Call m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, False)
        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Function ModifyArcRadius() As Boolean

        Select Case m_nStep

            Case 0

                Dim nRefId As Integer = OblanorGetLastSelectedObj()
                ' The last selected object must be an arc, or the command is refused at step 0.
                If OblanorGetType(nRefId) <> GDB_TY.CRV_ARC Then
                    Return False
                End If

                If Not PrepareTransform(False, False) Then
                    Return False
                End If

                m_nStep = 1
                Call m_Scene.SetStatusNull()
                ' If the radius query does not write a value, the box starts at 1.0. m_dPrev keeps
                ' the starting radius as the fallback for the preview.
                m_dLast = 1.0
                Call OblanorArcRadius(nRefId, m_dLast)
                m_dPrev = m_dLast
                RaiseEvent PrepareInputBox("MODIFY ARC RADIUS", "Modify Arc Radius", "", False, True)
                m_nInpType = IBT.TY_DOUBLE
                Call SetInputBoxDouble(m_dLast, False)

            Case 1

                ' The status is reset before the radius changes, and the scene is redrawn
                ' explicitly afterwards.
                Call m_Scene.ResetStatus(False)
                Dim nRefId As Integer = OblanorGetLastSelectedObj()
                Call EnableCommandLog()
                Call OblanorModifyArcRadius(nRefId, m_dLast, False)
                Call DisableCommandLog()
                Call OblanorDraw()
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Sub DragModifyArcRadius()

        If m_nStep <> 1 Then
            Return
        End If

        ' recupero l'oggetto del drag
        Dim nId As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
        If (nId = -1) Then Return

        ' modifico il raggio
        If Not OblanorModifyArcRadius(nId, m_dLast, False) Then
            OblanorModifyArcRadius(nId, m_dPrev, False)
        End If

        ' rinfresco il disegno
        OblanorDraw()

    End Sub

    '-------------------------------------------------------------------------------
    Private Function ModifyText() As Boolean

        ' The text edit takes three steps: the content is entered first, then height, italic and
        ' font, and finally everything is applied at once.
        Select Case m_nStep

            Case 0

                Dim nRefId As Integer = OblanorGetLastSelectedObj()
                If OblanorGetType(nRefId) <> GDB_TY.EXT_TEXT Then
                    Return False
                End If

                If Not PrepareTransform(False, False) Then
                    Return False
                End If

                m_nStep = 1
                Call m_Scene.SetStatusNull()
                ' The box is pre-filled with the current content of the selected text.
                m_sLast = String.Empty
                Call OblanorTextGetContent(nRefId, m_sLast)
                RaiseEvent PrepareInputBox("MODIFY TEXT", "Modify Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                Call SetInputBoxString(m_sLast)

            Case 1

                ' DragModifyText runs while m_nStep is still 1, before the step advances to the
                ' height/font prompt.
                Call OblanorDisableModified()
                Call DragModifyText()
                Call OblanorEnableModified()
                m_nStep = 2
                Call m_Scene.SetStatusNull()

                Dim nRefId As Integer = OblanorGetLastSelectedObj()
                ' If the height query does not write a value, the height entered last time
                ' (m_dLastTextH) is used.
                Dim dHei As Double = m_dLastTextH
                Call OblanorTextGetHeight(nRefId, dHei)
                Dim bItc As Boolean = False
                Call OblanorTextGetItalic(nRefId, bItc)

                Dim sCurFont As String = String.Empty
                Call OblanorTextGetFont(nRefId, sCurFont)
                ' A text with no font name preselects the default font in the combo instead.
                If String.IsNullOrWhiteSpace(sCurFont) Then
                    Call OblanorGetDefaultFont(sCurFont)
                End If

                RaiseEvent PrepareInputBox("MODIFY TEXT", "Insert Height", "Italic", True, True)
                m_nInpType = IBT.TY_LENGTH
                m_dLast = dHei
                Call SetInputBoxDouble(m_dLast, True)
                m_bLast = bItc
                RaiseEvent SetInputBoxCheck(m_bLast)

                ' carico i font
                Call LoadFonts()
                ' Every loaded font is listed in the combo. The one matching the current font,
                ' compared case-insensitively, is preselected.
                For i As Integer = 0 To m_sFonts.Count - 1
                    Dim bSelected As Boolean = (String.Compare(CStr(m_sFonts(i)), sCurFont, True) = 0)
                    RaiseEvent AddInputBoxCombo(CStr(m_sFonts(i)), bSelected)
                Next i

            Case 2

                Call m_Scene.ResetStatus(False)
                Dim nRefId As Integer = OblanorGetLastSelectedObj()
                Call EnableCommandLog()
                Call OblanorModifyText(nRefId, m_sLast)
                Call OblanorChangeTextHeight(nRefId, m_dLast)
                Call OblanorChangeTextItalic(nRefId, m_bLast)
                Dim sFont As String = String.Empty
                ' m_nLast is used as the combo index. An index outside the loaded font list leaves
                ' the font name empty.
                If m_nLast >= 0 And m_nLast < m_sFonts.Count Then
                    sFont = CStr(m_sFonts(m_nLast))
                End If
                Call OblanorChangeTextFont(nRefId, sFont)
                Call DisableCommandLog()
                Call OblanorDraw()
                ' The accepted height becomes the fallback for the next text edit.
                m_dLastTextH = m_dLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            Case Else

                m_nStep = 0
                Return False

        End Select

        Return True

    End Function

End Class
