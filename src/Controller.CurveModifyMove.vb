' Runs the interactive curve-editing commands (modify, add point, remove point, convert to arc or
' line, close, open, approximate) and the move command as step machines keyed on m_nStep. Each
' Process or Modify function is called once per confirmed input, reading the latest value from
' m_ptLast, m_dLast or m_bLast. Step 0 checks the selected object and opens the input box, step 1
' stores the first point and a curve parameter in m_ptP1, m_dAux or m_dPrev, and the last step
' applies the edit between EnableCommandLog and DisableCommandLog, then sets m_nStep back to 0 and
' raises UpdateUI. While EnableDrag is active, the matching Drag routine rebuilds a preview in the
' scene's drag group from those same shared fields, so it depends on step 1 having already run.
Imports OblanorInterface

Partial Public Class Controller

#Region " Fields "

#End Region

#Region " Modify Text "
    ''' <summary>
    ''' Text preview: in step 1 it applies the typed string m_sLast, and in step 2 it applies height
    ''' m_dLast, italic m_bLast and the font picked by index m_nLast from m_sFonts.
    ''' </summary>
    Private Sub DragModifyText()
        ' nello step 1 modifica del testo
        If m_nStep = 1 Then
            ' Only the first object in the drag group is edited; an empty group yields GDB_ID.NULL
            ' and nothing is changed or redrawn.
            Dim nIdText As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
            If nIdText <> GDB_ID.NULL Then
                OblanorModifyText(nIdText, m_sLast)
                OblanorDraw()
            End If
            ' nello step 2 modifica dei parametri testo
        ElseIf m_nStep = 2 Then
            Dim nIdText As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
            If nIdText <> GDB_ID.NULL Then
                OblanorChangeTextHeight(nIdText, m_dLast)
                OblanorChangeTextItalic(nIdText, m_bLast)
                Dim sFont As String = String.Empty
                ' An index outside m_sFonts leaves sFont empty, and the empty name is still passed
                ' on; e.g. with 3 fonts, m_nLast = 3 or -1 both give "".
                If (m_nLast >= 0 And m_nLast < m_sFonts.Count) Then
                    sFont = CStr(m_sFonts(m_nLast))
                End If
                OblanorChangeTextFont(nIdText, sFont)
                OblanorDraw()
            End If
        End If
    End Sub
#End Region

#Region " Modify curve "
    ''' <summary>
    ''' Three-step command: pick the point to grab on the selected curve, then the target point;
    ''' step 2 either drags a joint to the target or slides a whole sub-curve of a composite
    ''' sideways.
    ''' </summary>
    Private Function ModifyCurve() As Boolean
        Select Case (m_nStep)
            ' nello step 0 richiede il punto da modificare
            Case 0
                ' Only these four type codes are accepted as curves; any other selection makes the
                ' command fail at once.
                Dim nType As Integer = CInt(OblanorGetType(OblanorGetLastSelectedObj))
                ' Or is not short-circuiting, so CreateDragGroup is still called when GetCurrLayer
                ' returns -1.
                If nType <> 256 AndAlso nType <> 257 AndAlso _
                   nType <> 258 AndAlso nType <> 259 Then
                    ' restituisce false perchè non è una curva
                    Return False
                ElseIf GetCurrLayer() = -1 Or
                       Not m_Scene.CreateDragGroup() Then
                    ' restituisce false perchè nessun layer inserito dall'utente nel suo albero
                    Return False
                End If

                ' Disables point selection on the scene, moves to step 1 and prompts for the first
                ' point, seeded with the last continuation point m_ptCont.
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("MODIFY CURVE", "Insert Start Point ", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

                ' Tangent, perpendicular and minimum-distance snaps are turned off for both picks
                ' of this command.
                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 1 richiede il secondo punto della curva che definirà la nuova configurazione
            Case 1
                ' The first pick is saved; m_ptCont also moves here so the next point prompt
                ' starts from it.
                m_ptP1 = m_ptLast
                m_sepP1 = m_sepLast
                m_nIdP1 = m_nIdLast   ' mi salvo il primo punto del modify
                m_ptCont = m_ptLast
                Dim nCurve As Integer = OblanorGetLastSelectedObj()
                Dim dSqDist As Double, dParam As Double
                ' Projects the pick, in the curve's local frame, onto the curve; the integer part
                ' of dParam is the sub-curve index and whole values are joints.
                OblanorPointCurveDist(m_ptLast.Loc(nCurve), nCurve, nCurve, dSqDist, dParam)
                ' CInt rounds to the nearest integer (halves to even), so m_dAux is the joint
                ' nearest the pick; e.g. dParam 2.8 gives 3.
                m_dAux = CInt(dParam)
                ' A pick within 0.3 of a joint, or on a curve that is not composite, edits a
                ' joint. Otherwise the sub-curve under the pick is moved.
                If Math.Abs(dParam - m_dAux) < 0.3 Or OblanorGetType(nCurve) <> GDB_TY.CRV_COMPO Then
                    m_bModifyCurveByMove = False
                Else
                    m_bModifyCurveByMove = True
                    ' In move mode m_dAux must be the sub-curve index, i.e. the floor of dParam:
                    ' 2.6 rounds to 3 and is stepped back to 2, while 2.4 already rounds to 2.
                    If m_dAux > dParam Then m_dAux -= 1
                End If

                ' Step 2 is entered and EnableDrag lets DragModifyCurve preview each cursor
                ' position; the end prompt starts at the first pick.
                m_nStep = 2

                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("MODIFY CURVE", "Insert End Point ", "", False, True)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptLast)
                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 2 effettuo la trasformazione richiesta 
            Case 2
                ' Clears the scene's interactive state before the real edit; the drag preview is
                ' not reused, and the selected curve is edited directly.
                m_Scene.ResetStatus(False)

                EnableCommandLog()
                Dim nCurve As Integer = OblanorGetLastSelectedObj()
                If m_bModifyCurveByMove Then
                    ' The displacement is flattened to the XY plane before it is projected.
                    Dim vtDistBtw As Vector3d = m_ptLast - m_ptP1
                    vtDistBtw.z = 0
                    Dim vtTg As Vector3d
                    ' Takes the tangent at the middle of sub-curve m_dAux (parameter m_dAux + 0.5)
                    ' and turns it 90 degrees about Z to get the in-plane normal used as the slide
                    ' direction.
                    OblanorAtParamVector(nCurve, m_dAux + 0.5, -1, 0, vtTg)
                    Dim vtTgAux As Vector3d = Vector3d.Z_AX
                    vtTg.Rotate(vtTgAux, 90.0)
                    vtTg.Normalize(0.001)
                    ' The displacement is combined twice with the normal to get the vector applied
                    ' to sub-curve m_dAux; the same expression is used in DragModifyCurve so the
                    ' preview matches the result.
                    Dim vtRes As Vector3d = vtDistBtw * vtTg * vtTg
                    OblanorMoveCurveCompoCurve(nCurve, CInt(m_dAux), vtRes, GDB_RT.GLOB)
                Else
                    ' Joint mode. On a composite, joint m_dAux goes to m_ptLast. On any other
                    ' curve, m_dAux below 0.5 (nearest joint 0) moves the start point and anything
                    ' else moves the end point.
                    If OblanorGetType(nCurve) = GDB_TY.CRV_COMPO Then
                        OblanorModifyCurveCompoJoint(nCurve, CInt(m_dAux), m_ptLast, GDB_RT.GLOB)
                    Else
                        If m_dAux < 0.5 Then
                            OblanorModifyCurveStartPoint(nCurve, m_ptLast, GDB_RT.GLOB)
                        Else
                            OblanorModifyCurveEndPoint(nCurve, m_ptLast, GDB_RT.GLOB)
                        End If
                    End If
                End If
                DisableCommandLog()
                OblanorDraw()

                ' Back to step 0 so the next call starts a new edit; the function then returns
                ' True.
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

                ' restituisce false perchè il comando è terminato
            Case Else
                ' Any unexpected step resets the machine and reports the command as ended.
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Preview for ModifyCurve step 2: the drag group is emptied, the selected curve is added to
    ''' it, and the same edit as step 2 is applied to the id returned by AddToDragGroup, leaving the
    ''' original untouched. Changes to step 2 must be mirrored here.
    ''' </summary>
    Private Sub DragModifyCurve()
        If m_nStep = 2 Then
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nCurve As Integer = OblanorGetLastSelectedObj()
            Dim nCurveAdded As Integer = m_Scene.AddToDragGroup(nCurve)

            If m_bModifyCurveByMove Then
                Dim vtDistBtw As Vector3d = m_ptLast - m_ptP1
                vtDistBtw.z = 0
                Dim vtTg As Vector3d
                OblanorAtParamVector(nCurveAdded, m_dAux + 0.5, -1, 0, vtTg)
                Dim vtTgAux As Vector3d = Vector3d.Z_AX
                vtTg.Rotate(vtTgAux, 90.0)
                vtTg.Normalize(0.001)
                Dim vtRes As Vector3d = vtDistBtw * vtTg * vtTg
                OblanorMoveCurveCompoCurve(nCurveAdded, CInt(m_dAux), vtRes, GDB_RT.GLOB)
            Else
                If OblanorGetType(nCurveAdded) = GDB_TY.CRV_COMPO Then
                    OblanorModifyCurveCompoJoint(nCurveAdded, CInt(m_dAux), m_ptLast, GDB_RT.GLOB)
                Else
                    If m_dAux < 0.5 Then
                        OblanorModifyCurveStartPoint(nCurveAdded, m_ptLast, GDB_RT.GLOB)
                    Else
                        OblanorModifyCurveEndPoint(nCurveAdded, m_ptLast, GDB_RT.GLOB)
                    End If
                End If
            End If

            OblanorDraw()
        End If
    End Sub
#End Region

#Region " AddPointCurve "
    ''' <summary>
    ''' Three-step command that adds a joint: the first pick chooses where on the curve, the second
    ''' chooses where the new joint goes; non-composite curves are turned into composites first.
    ''' </summary>
    Private Function AddPointCurve() As Boolean
        Select Case (m_nStep)
            ' nello step 0 richiede il punto da modificare
            Case 0
                Dim nType As Integer = CInt(OblanorGetType(OblanorGetLastSelectedObj))
                If nType <> 256 AndAlso nType <> 257 AndAlso _
                   nType <> 258 AndAlso nType <> 259 Then
                    ' restituisce false perchè non è una curva
                    Return False
                ElseIf GetCurrLayer() = -1 Or
                       Not m_Scene.CreateDragGroup() Then
                    ' restituisce false perchè nessun layer inserito dall'utente nel suo albero
                    Return False
                End If

                ' Same set-up as ModifyCurve step 0: point selection off, first-point prompt
                ' seeded with m_ptCont, snaps disabled.
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("ADD POINT TO CURVE", "Insert Start Point ", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 1 richiede il secondo punto della curva che definirà la nuova configurazione
            Case 1
                ' The first pick is stored in m_ptP1 and projected from there, unlike ModifyCurve,
                ' which uses m_ptLast (the two are equal at this point).
                m_ptP1 = m_ptLast
                m_sepP1 = m_sepLast
                m_nIdP1 = m_nIdLast   ' mi salvo il primo punto dell'add points curve
                m_ptCont = m_ptLast
                Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
                Dim dSqDist As Double, dParam As Double
                ' If the projection fails the function returns False while m_nStep is still 1.
                If Not OblanorPointCurveDist(m_ptP1.Loc(nIdCurve), nIdCurve, nIdCurve, dSqDist, dParam) Then
                    Return False
                End If
                ' m_dPrev keeps the exact parameter where the joint will be inserted. m_dAux is
                ' the index that joint will have afterwards: inserting at 1.3 creates joint 2.
                m_dPrev = dParam
                m_dAux = CInt(Math.Ceiling(dParam))
                ' aggiusto per i punti all'estremità
                Dim dStart As Double, dEnd As Double
                ' The domain is used only to detect a pick near the end of an open curve.
                OblanorCurveDomain(nIdCurve, dStart, dEnd)
                ' Near the open end a line is appended in step 2, so the dragged joint is one
                ' index further; e.g. domain 0..3 and dParam 2.95 give 3 + 1 = 4. Closed curves
                ' have no end to extend.
                If (m_dPrev > dEnd - 0.1 AndAlso OblanorCurveIsClosed(nIdCurve) = False) Then
                    m_dAux += 1
                End If

                m_nStep = 2

                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("ADD POINT TO CURVE", "Insert End Point ", "", False, True)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptLast)
                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 2 effettuo la trasformazione richiesta 
            Case 2
                ' Final step: interactive state is reset and every edit below is logged as one
                ' command.
                m_Scene.ResetStatus(False)
                EnableCommandLog()
                Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
                ' se non è una curva composita devo convertire
                If OblanorGetType(nIdCurve) <> GDB_TY.CRV_COMPO Then
                    ' A composite is built from the curve under the same parent and takes the
                    ' original id through ChangeId, so nIdCurve names the composite from here on.
                    OblanorChangeId(OblanorCreateCurveCompo(OblanorGetParent(nIdCurve), nIdCurve, True), nIdCurve)
                End If
                ' verifico se è la curva aperta o chiusa
                Dim dStart As Double, dEnd As Double
                ' The domain and closed flag are read after any conversion.
                OblanorCurveDomain(nIdCurve, dStart, dEnd)
                ' Open curves picked within 0.1 of the start or the end get a new line to m_ptLast
                ' (converted to local coordinates), prepended or appended. In every other case a
                ' joint is inserted at m_dPrev and then moved to m_ptLast as joint m_dAux.
                If (m_dPrev < 0.1 AndAlso OblanorCurveIsClosed(nIdCurve) = False) Then
                    ' aggiungo la punto all'inizio della curva
                    OblanorAddCurveCompoLine(nIdCurve, m_ptLast.Loc(nIdCurve), False, GDB_RT.LOC)
                ElseIf (m_dPrev > dEnd - 0.1 AndAlso OblanorCurveIsClosed(nIdCurve) = False) Then
                    ' aggiungo la punto alla fine della curva
                    OblanorAddCurveCompoLine(nIdCurve, m_ptLast.Loc(nIdCurve), True, GDB_RT.LOC)
                Else
                    ' aggiungo la punto alla curva
                    OblanorAddCurveCompoJoint(nIdCurve, m_dPrev)
                    ' la modifico alla posizione data dall'utente
                    OblanorModifyCurveCompoJoint(nIdCurve, CInt(m_dAux), m_ptLast, GDB_RT.GLOB)
                End If
                ' Ends the logged command, redraws, and returns to step 0.
                DisableCommandLog()
                OblanorDraw()

                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

                ' restituisce false perchè il comando è terminato
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Preview for AddPointCurve step 2, built only inside the drag group: a composite is copied
    ''' into it, and any other curve is turned into a new composite there with the modified-state
    ''' calls around its creation.
    ''' </summary>
    Private Sub DragAddPointCurve()
        If m_nStep = 2 Then
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nCurve As Integer = OblanorGetLastSelectedObj()
            ' verifico se esiste già la curva composita
            Dim nCurveCompoAdded As Integer
            If OblanorGetType(nCurve) = GDB_TY.CRV_COMPO Then
                nCurveCompoAdded = m_Scene.AddToDragGroup(nCurve)
            Else
                OblanorDisableModified()
                nCurveCompoAdded = OblanorCreateCurveCompo(m_Scene.GetDragGroup(), nCurve, False)
                OblanorEnableModified()
            End If
            ' The same 0.1 thresholds as step 2 decide between extending the start, extending the
            ' end or inserting an inner joint.
            Dim dStart As Double, dEnd As Double
            OblanorCurveDomain(nCurveCompoAdded, dStart, dEnd)
            ' For an end case the preview adds a line to a point one unit beyond the end, along
            ' the start or end vector, instead of to m_ptLast. The joint move below then puts that
            ' new end where the cursor is.
            If (m_dPrev < 0.1 AndAlso OblanorCurveIsClosed(nCurveCompoAdded) = False) Then
                ' aggiungo la punto all'inizio della curva
                Dim ptS As Point3d
                OblanorStartPoint(nCurveCompoAdded, ptS)
                Dim vtS As Vector3d
                OblanorStartVector(nCurveCompoAdded, vtS)
                OblanorAddCurveCompoLine(nCurveCompoAdded, ptS - vtS * 1.0, False, GDB_RT.LOC)
            ElseIf (m_dPrev > dEnd - 0.1 AndAlso OblanorCurveIsClosed(nCurveCompoAdded) = False) Then
                ' aggiungo la punto alla fine della curva
                Dim ptE As Point3d
                OblanorEndPoint(nCurveCompoAdded, ptE)
                Dim vtE As Vector3d
                OblanorEndVector(nCurveCompoAdded, vtE)
                OblanorAddCurveCompoLine(nCurveCompoAdded, ptE + vtE * 1.0, True, GDB_RT.LOC)
            Else
                ' aggiungo la punto alla curva
                OblanorAddCurveCompoJoint(nCurveCompoAdded, m_dPrev)
            End If
            ' One joint move covers all three cases: joint m_dAux, computed in step 1, follows the
            ' cursor.
            OblanorModifyCurveCompoJoint(nCurveCompoAdded, CInt(m_dAux), m_ptLast, GDB_RT.GLOB)
            OblanorDraw()
        End If
    End Sub
#End Region

#Region " RemovePointCurve "
    ''' <summary>
    ''' Two-step command on composite curves only: the pick removes the joint nearest to it. There
    ''' is no drag preview.
    ''' </summary>
    Private Function RemovePointCurve() As Boolean
        Select Case (m_nStep)
            ' nello step 0 richiede il punto da modificare
            Case 0
                If (OblanorGetType(OblanorGetLastSelectedObj) <> GDB_TY.CRV_COMPO) Then
                    ' restituisce false perchè non è una curva composita
                    Return False
                End If

                ' Single point prompt, seeded with m_ptCont, with the usual snaps disabled.
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("REMOVE POINT TO CURVE", "Insert Point ", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 1 rimuovo il punto dalla curva
            Case 1
                ' The pick is stored as the command's point and continuation point.
                m_ptP1 = m_ptLast
                m_sepP1 = m_sepLast
                m_nIdP1 = m_nIdLast   ' mi salvo il punto scelto
                m_ptCont = m_ptLast
                Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
                Dim JointToRemove As Integer
                Dim dSqDist As Double, dParam As Double
                ' CInt picks the nearest joint: dParam 2.4 removes joint 2 and 2.6 removes joint
                ' 3. If the projection fails nothing is removed, but the command still redraws and
                ' finishes.
                If OblanorPointCurveDist(m_ptLast.Loc(nIdCurve), nIdCurve, nIdCurve, dSqDist, dParam) Then
                    JointToRemove = CInt(dParam)
                    m_Scene.ResetStatus(False)
                    EnableCommandLog()
                    OblanorRemoveCurveCompoJoint(nIdCurve, JointToRemove)
                    DisableCommandLog()
                End If

                OblanorDraw()
                ' The command finishes after this single pick and raises UpdateUI with False.
                m_nStep = 0
                RaiseEvent UpdateUI(Me, False)

                ' restituisce false perchè il comando è terminato
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
#End Region

#Region " CurveToArc "
    ''' <summary>
    ''' Three-step command: the first pick selects a sub-curve or whole curve, and the second gives
    ''' a point the resulting arc passes through.
    ''' </summary>
    Private Function ProcessCurveToArc() As Boolean
        Select Case (m_nStep)
            ' nello step 0 richiede la curva da modificare
            Case 0
                Dim nType As Integer = CInt(OblanorGetType(OblanorGetLastSelectedObj))
                If nType <> 256 AndAlso nType <> 257 AndAlso _
                   nType <> 258 AndAlso nType <> 259 Then
                    ' restituisce false perchè non è una curva
                    Return False
                ElseIf GetCurrLayer() = -1 Or _
                       Not m_Scene.CreateDragGroup() Then
                    ' restituisce false perchè nessun layer inserito dall'utente nel suo albero
                    Return False
                End If

                ' First-point prompt seeded with m_ptCont; snaps are disabled as in the other
                ' curve commands.
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("CURVE TO ARC", "Insert Start Point ", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 1 richiede il secondo punto che sarà il punto medio dell'arco
            Case 1
                ' The first pick is kept as m_ptP1 and m_ptCont.
                m_ptP1 = m_ptLast
                m_sepP1 = m_sepLast
                m_nIdP1 = m_nIdLast   ' mi salvo il primo punto dell'arco
                m_ptCont = m_ptLast
                Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
                Dim dSqDist As Double, dParam As Double
                OblanorPointCurveDist(m_ptLast.Loc(nIdCurve), nIdCurve, nIdCurve, dSqDist, dParam)
                ' The floor of the projected parameter is the sub-curve under the pick; e.g. 1.7
                ' selects sub-curve 1. It is used only for composites.
                m_dAux = CInt(Math.Floor(dParam))

                ' Step 2 begins and DragCurveToArc previews each cursor position.
                m_nStep = 2

                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox("CURVE TO ARC", "Insert End Point ", "", False, True)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptLast)
                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 2 creo arco
            Case 2
                ' Final step: interactive state is reset and the change is logged as one command.
                m_Scene.ResetStatus(False)

                EnableCommandLog()
                Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
                ' A composite has sub-curve m_dAux turned into an arc through m_ptLast. Any other
                ' curve is replaced by an arc through its start point, m_ptLast and its end point,
                ' and that happens only when both end points can be read.
                Dim ptStart As Point3d, ptEnd As Point3d
                ' se è una curva composita lo faccio lì 
                If OblanorGetType(nIdCurve) = GDB_TY.CRV_COMPO Then
                    OblanorModifyCurveCompoCurveToArc(nIdCurve, CInt(m_dAux), m_ptLast, GDB_RT.GLOB)
                ElseIf OblanorStartPoint(nIdCurve, 0, ptStart) AndAlso OblanorEndPoint(nIdCurve, 0, ptEnd) Then
                    ' cancello la vecchia curva e la sostituisco con l'arco
                    Dim nNewCurveId As Integer = OblanorCreateArc3P(OblanorGetParent(nIdCurve), _
                                                                 ptStart, m_ptLast, ptEnd, GDB_RT.GLOB)
                    ' The old curve is erased and the arc takes its id, so references by id still
                    ' reach the curve; if the arc cannot be built, the original stays unchanged.
                    If nNewCurveId <> GDB_ID.NULL Then
                        OblanorErase(nIdCurve)
                        OblanorChangeId(nNewCurveId, nIdCurve)
                    End If
                End If

                DisableCommandLog()
                OblanorDraw()
                ' Returns to step 0 after the single conversion.
                m_nStep = 0
                RaiseEvent UpdateUI(Me, False)

                ' restituisce false perchè il comando è terminato
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Preview for ProcessCurveToArc step 2. For a composite, a drag-group copy is converted; for
    ''' any other curve a new arc is created in the drag group next to the unchanged original.
    ''' </summary>
    Private Sub DragCurveToArc()
        If m_nStep = 2 Then
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
            Dim ptStart As Point3d, ptEnd As Point3d
            ' se è una curva composita lo faccio lì 
            If OblanorGetType(nIdCurve) = GDB_TY.CRV_COMPO Then
                OblanorModifyCurveCompoCurveToArc(m_Scene.AddToDragGroup(nIdCurve), CInt(m_dAux), m_ptLast, GDB_RT.GLOB)
            ElseIf OblanorStartPoint(nIdCurve, 0, ptStart) AndAlso OblanorEndPoint(nIdCurve, 0, ptEnd) Then
                ' creo l'arco nel gruppo di trascinamento
                OblanorCreateArc3P(m_Scene.GetDragGroup(), ptStart, m_ptLast, ptEnd, GDB_RT.GLOB)
            End If
            OblanorDraw()
        End If
    End Sub
#End Region

#Region " CurveToLine "
    ''' <summary>
    ''' Two-step command: a single pick straightens a sub-curve of a composite, or replaces a whole
    ''' curve with the line between its end points. Unlike the arc command, it needs no current
    ''' layer or drag group.
    ''' </summary>
    Private Function ProcessCurveToLine() As Boolean
        Select Case (m_nStep)
            ' nello step 0 richiede il punto da modificare
            Case 0
                Dim nType As Integer = CInt(OblanorGetType(OblanorGetLastSelectedObj))
                If nType <> 256 AndAlso nType <> 257 AndAlso _
                   nType <> 258 AndAlso nType <> 259 Then
                    ' restituisce false perchè non è una curva
                    Return False
                End If

                ' Point prompt seeded with m_ptCont; the usual snaps are disabled.
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox("CURVE TO LINE", "Insert Point ", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

                m_Scene.DisableTangentPoint()
                m_Scene.DisablePerpendicularPoint()
                m_Scene.DisableMinDistPoint()

                ' nello step 1 ricerco la parte della curva che è linea e la converto
            Case 1
                ' The pick is kept as first and continuation point before the change is applied in
                ' this same step.
                m_ptP1 = m_ptLast
                m_sepP1 = m_sepLast
                m_nIdP1 = m_nIdLast   ' mi salvo il primo punto dell'arco
                m_ptCont = m_ptLast
                m_Scene.ResetStatus(False)

                EnableCommandLog()
                Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
                Dim ptStart As Point3d, ptEnd As Point3d
                ' se è una curva composita deve trovare la parte che dire con il punto dato
                If OblanorGetType(nIdCurve) = GDB_TY.CRV_COMPO Then
                    Dim dSqDist As Double, dParamAtMinDist As Double
                    If OblanorPointCurveDist(m_ptLast.Loc(nIdCurve), nIdCurve, nIdCurve, dSqDist, dParamAtMinDist) Then
                        ' The floor of the projected parameter selects the sub-curve to
                        ' straighten; e.g. 2.3 converts sub-curve 2. If the projection fails,
                        ' nothing is changed.
                        Dim nLineToMod As Integer = CInt(Math.Floor(dParamAtMinDist))
                        OblanorModifyCurveCompoCurveToLine(nIdCurve, nLineToMod)
                    End If
                ElseIf OblanorStartPoint(nIdCurve, 0, ptStart) AndAlso OblanorEndPoint(nIdCurve, 0, ptEnd) Then
                    ' cancello la vecchia curva e la sostituisco con la linea
                    Dim nNewCurveId As Integer = OblanorCreateLine(OblanorGetParent(nIdCurve), _
                                                                 ptStart, ptEnd, GDB_RT.GLOB)
                    ' As in the arc conversion, the line replaces the old curve under the old id
                    ' only if it was created.
                    If nNewCurveId <> GDB_ID.NULL Then
                        OblanorErase(nIdCurve)
                        OblanorChangeId(nNewCurveId, nIdCurve)
                    End If
                End If

                DisableCommandLog()
                OblanorDraw()
                ' The command ends after this step and raises UpdateUI with False.
                m_nStep = 0
                RaiseEvent UpdateUI(Me, False)

                ' restituisce false perchè il comando è terminato
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function
#End Region

#Region " CloseCompo "
    ''' <summary>
    ''' One-shot command that runs only at step 0: it closes the selected open composite. No
    ''' selection returns True without changing anything; a non-composite or an already closed curve
    ''' returns False.
    ''' </summary>
    Private Function ProcessCloseCompo() As Boolean
        If m_nStep <> 0 Then
            Return False
        End If

        Dim nId As Integer = OblanorGetLastSelectedObj()
        If nId = GDB_ID.NULL Then
            Return True
        ElseIf OblanorGetType(nId) <> GDB_TY.CRV_COMPO OrElse OblanorCurveIsClosed(nId) Then
            Return False
        End If
        ' The close is logged as a single command; the scene status is then reset with True and
        ' the UI updated.
        EnableCommandLog()
        OblanorCloseCurveCompo(nId)
        DisableCommandLog()
        m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, False)
        Return True
    End Function
#End Region

#Region " OpenCompo "
    ''' <summary>
    ''' One-shot command that opens the selected closed composite at the picked sub-curve, whose
    ''' index nParam comes from the last selection info.
    ''' </summary>
    Private Function ProcessOpenCompo() As Boolean
        If m_nStep <> 0 Then
            Return False
        End If

        Dim nId As Integer, nParam As Integer, ptBound As Point3d
        ' An empty selection returns True without changes. A non-composite or an already open
        ' curve returns False.
        OblanorGetLastSelInfo(nId, nParam, ptBound)
        If nId = GDB_ID.NULL Then
            Return True
        ElseIf OblanorGetType(nId) <> GDB_TY.CRV_COMPO OrElse Not OblanorCurveIsClosed(nId) Then
            Return False
        End If
        EnableCommandLog()
        Dim ptStart As Point3d
        ' The start of the loop is moved to joint nParam + 1, so the picked sub-curve ends the
        ' chain before OblanorRemoveCurveCompoCurve is called. E.g. with four sub-curves and
        ' nParam 1, the order becomes 2, 3, 0, 1. If that point cannot be read, nothing is
        ' changed.
        If OblanorAtParamPoint(nId, nParam + 1, ptStart) Then
            OblanorChangeClosedCurveStartPoint(nId, ptStart, GDB_RT.LOC)
            OblanorRemoveCurveCompoCurve(nId, True)
        End If
        ' The command is still closed out and the UI updated even when no change was made.
        DisableCommandLog()
        m_Scene.ResetStatus(True)
        m_nStep = 0
        RaiseEvent UpdateUI(Me, False)
        Return True
    End Function
#End Region

    ' Processo la richiesta di approssimazione della curva
    Private Function ProcessApproxCurve(ByVal bArcAndLines As Boolean) As Boolean
        ' Two steps: ask for a tolerance, then approximate the selected curve with it.
        ' bArcAndLines selects mode 3 and the title without "WITH LINES"; otherwise mode 0 is
        ' used.
        Select Case (m_nStep)
            ' nello step 0 richiede curva da modificare
            Case 0
                Dim nType As Integer = CInt(OblanorGetType(OblanorGetLastSelectedObj))
                If nType <> 256 AndAlso nType <> 257 AndAlso _
                   nType <> 258 AndAlso nType <> 259 Then
                    ' restituisce false perchè non è una curva
                    Return False
                ElseIf GetCurrLayer() = -1 Or _
                       Not m_Scene.CreateDragGroup() Then
                    ' restituisce false perchè nessun layer inserito dall'utente nel suo albero
                    Return False
                End If

                m_nStep = 1

                ' No point picking here, because the only input is a number.
                m_Scene.SetStatusNull()

                ' chiede epsilon per poter modificare la curva
                RaiseEvent PrepareInputBox(If(bArcAndLines, "APPROX CURVE", "APPROX CURVE WITH LINES"), _
                                           "Insert Tolerance", _
                                           OblanorMsg(2001), _
                                           False, True)
                m_nInpType = IBT.TY_DOUBLE
                ' The tolerance prompt is seeded with m_dStmEps.
                Me.SetInputBoxDouble(m_dStmEps, False)

                ' nello step 1 richiede valore epsilon 
            Case 1
                Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
                EnableCommandLog()
                If m_bLast Then
                    ' When the input box check m_bLast is set, a copy placed right after the
                    ' original is approximated and the original is kept.
                    nIdCurve = OblanorCopy(nIdCurve, nIdCurve, GDB_POS.AFTER)
                End If
                ' m_dLast is the tolerance confirmed by the user in step 1.
                OblanorApproxCurve(nIdCurve, If(bArcAndLines, 3, 0), m_dLast)
                DisableCommandLog()
                m_Scene.ResetStatus(True)
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

                ' restituisce false perchè il comando è terminato
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    ' Processo la richiesta di approssimazione della curva
    Private Function DragApproxCurve(ByVal bArcAndLines As Boolean) As Boolean
        ' Preview at step 1: a drag-group copy is approximated with the tolerance currently typed.
        ' The function returns False in every case.
        If m_nStep = 1 Then
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nIdCurve As Integer = OblanorGetLastSelectedObj()
            Dim nIdResult As Integer = m_Scene.AddToDragGroup(nIdCurve)
            OblanorApproxCurve(nIdResult, If(bArcAndLines, 3, 0), m_dLast)
            OblanorDraw()
        End If
        Return False
    End Function

#Region " Move "
    ''' <summary>
    ''' Three-step move: the base point, then the target point, then the move of the selection, or
    ''' of copies of it when the check box is set.
    ''' </summary>
    Private Function ProcessMove() As Boolean
        Select Case (m_nStep)
            ' nello step 0 richiede il punto da modificare
            Case 0
                ' PrepareTransform decides whether there is anything to move; if not, the command
                ' stops at once.
                If Not PrepareTransform(True, False) Then
                    Return False
                End If

                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                RaiseEvent PrepareInputBox(OblanorMsg(2402), OblanorMsg(2403), OblanorMsg(2001), False, False)
                m_nInpType = IBT.TY_POINT3D
                ' The check box starts from the choice made in the previous move.
                RaiseEvent SetInputBoxCheck(m_bLastTransfCheck)

                ' nello step 1 richiede il secondo punto del vettore spostamento
            Case 1
                ' The base point is stored, and from step 2 on DragMove shows the moving preview.
                m_ptP1 = m_ptLast
                m_nStep = 2

                ' attivo movimento dell'ombra
                m_Scene.EnableDrag()
                RaiseEvent PrepareInputBox(OblanorMsg(2402), OblanorMsg(2404), OblanorMsg(2001), False, True)
                SetInputBoxPoint3d(m_ptLast)
                m_nInpType = IBT.TY_POINT3D

                ' nello step 2 effettuo la trasformazione richiesta 
            Case 2
                ' Final step: interactive state is reset and the move is logged as one command.
                m_Scene.ResetStatus(False)

                EnableCommandLog()

                ' se abilitata copia
                If m_bLast Then
                    Dim nIdSel As Integer
                    nIdSel = OblanorGetFirstSelectedObj()
                    ' Each selected object is copied with DoCopyPartLayerObj and only the copy is
                    ' moved, so the originals stay in place.
                    Do While (nIdSel <> GDB_ID.NULL)
                        Dim nIdCopy As Integer = DoCopyPartLayerObj(nIdSel, True)
                        ' The vector from base to target is converted to the grid frame and
                        ' applied in that frame, both here and for the whole selection below.
                        OblanorMove(nIdCopy, (m_ptLast - m_ptP1).Loc(GDB_ID.GRID), GDB_RT.GRID)
                        nIdSel = OblanorGetNextSelectedObj()
                    Loop
                Else
                    OblanorMove(GDB_ID.SEL, (m_ptLast - m_ptP1).Loc(GDB_ID.GRID), GDB_RT.GRID)
                End If
                DisableCommandLog()

                OblanorDraw()
                ' The copy choice is remembered for the next move's check box.
                m_bLastTransfCheck = m_bLast

                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

                ' restituisce false perchè il comando è terminato
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True
    End Function

    Private Sub DragMove()
        If m_nStep = 2 Then
            ' The drag group's frame is reset to global before each move so that the preview
            ' offset is always the full vector from m_ptP1 to m_ptLast. A guide line is then drawn
            ' between the two points.
            Dim nIdDrag As Integer = m_Scene.GetDragGroup()

            ' imposto riferimento locale dell'oggetto uguale a root
            OblanorChangeGroupFrame(nIdDrag, Frame3d.GLOB, GDB_RT.LOC)

            ' sposto
            OblanorMove(m_Scene.GetDragGroup(), m_ptLast - m_ptP1, GDB_RT.GLOB)

            ' imposto disegno
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)

            ' aggiorno disegno
            OblanorDraw()
        End If
    End Sub
#End Region

End Class
