' Interactive commands draw a line from a point, a direction and a length, circles (center and
' point, center and diameter, three points) and arcs (center-start-end, three points, two points
' and radius, point-direction-point). Each Process function is a state machine on m_nStep. Step 0
' checks for a current layer and a drag group and asks for the first input. Each later call takes
' the value the input left in m_ptLast or m_dLast, and the last step creates the entity in the
' current layer and returns m_nStep to 0. Between steps the matching Drag routine keeps a preview
' in the scene's drag group, creating it when the group is empty and modifying it afterwards. A
' successful creation stores an end point and direction in m_ptCont and m_vtCont, which later
' commands offer as their default start.
Option Explicit On
Imports OblanorInterface

Partial Public Class Controller

  '----------------------------------------------------------------------------

  '----- Common Data

  '----- Data Save/Restore


#Region "Processing"
  '----------------------------------------------------------------------------
  Private Function ProcessLinePVL() As Boolean

    ' Steps are start point, then direction vector, then length, then creation. The function
    ' returns False only when step 0 finds no current layer or no drag group, or when m_nStep is
    ' outside 0 to 3, in which case it is first reset to 0.
    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          ' Because VB's Or evaluates both operands, CreateDragGroup is still called when
          ' GetCurrLayer returns -1.
          Return False
        End If
        m_Scene.SetStatusSelPoint(True)
        m_nStep = 1
        RaiseEvent PrepareInputBox("LINE PVL", "Insert Start Point", "", False, False)
        m_nInpType = IBT.TY_POINT3D

        ' The end of the previous line, circle or arc is offered as the default start, so
        ' consecutive commands can chain.
        SetInputBoxPoint3d(m_ptCont)

        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        ' The default direction is the previous command's end direction, and the default length,
        ' held in m_dAux, is the last length used.
        m_vtLast = m_vtCont
        m_dAux = m_dLastLen
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 2
        m_Scene.DisableDrag()
        ' DragLinePVL is called directly below so the preview for the default vector appears as
        ' soon as this step opens, before any further input.
        RaiseEvent PrepareInputBox("LINE PVL", "Insert Direction Vector", "", False, True)
        m_nInpType = IBT.TY_VECTOR3D

        SetInputBoxVector3d(m_vtLast)

        ' The direct preview calls in this file are all wrapped in this
        ' DisableModified/EnableModified pair. Keep the Enable call after the Drag call.
        OblanorDisableModified()

        DragLinePVL()

        OblanorEnableModified()

        '--------------------------------
      Case 2
        '--------------------------------
        m_dLast = m_dAux
        m_nStep = 3
        m_Scene.DisableDrag()
        OblanorUnselectableRemove(m_Scene.GetDragGroup())
        RaiseEvent PrepareInputBox("LINE PVL", "Insert Length", "", False, True)
        m_nInpType = IBT.TY_LENGTH

        SetInputBoxDouble(m_dLast, True)

        OblanorDisableModified()

        DragLinePVL()

        OblanorEnableModified()

      '--------------------------------
      Case 3
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        ' Final geometry takes points converted with Loc(GDB_ID.GRID) together with GDB_RT.GRID.
        ' Keep each point conversion matched with its reference argument.
        Dim nNewId As Integer = OblanorCreateLinePVL(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_vtLast.Loc(GDB_ID.GRID), m_dLast, GDB_RT.GRID)

        DisableCommandLog()

        ' This runs only when the line was created. Example: start (0,0,0), direction (3,4,0) and
        ' length 10 normalize to (0.6,0.8,0), so the next command starts at (6,8,0) heading the
        ' same way.
        If nNewId <> -1 Then
          m_vtCont = m_vtLast
          m_vtCont.Normalize(0.001)
          m_ptCont = m_ptP1 + m_vtCont * m_dLast
        End If
        OblanorDraw()

        ' The length is remembered even if creation failed, and becomes the default for the next
        ' PVL line.
        m_dLastLen = m_dLast

        m_nStep = 0

        RaiseEvent UpdateUI(Me, True)

      '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragLinePVL()

    ' The preview end is the start plus the normalized direction times a length. That length is
    ' m_dAux while the direction is being entered and m_dLast while the length is being entered.
    ' The first call creates the line in the empty drag group, and later calls only move its end
    ' point.
    If m_nStep = 2 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If nTemp = -1 Then
        OblanorCreateLinePVL(m_Scene.GetDragGroup(), m_ptP1, m_vtLast, m_dAux, GDB_RT.GLOB)
      Else
        m_vtLast.Normalize(0.001)
        Dim ptP2 As Point3d = m_ptP1 + m_vtLast * m_dAux
        OblanorModifyCurveEndPoint(nTemp, ptP2, GDB_RT.GLOB)
      End If
      OblanorDraw()

    ElseIf m_nStep = 3 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If nTemp = -1 Then
        OblanorCreateLinePVL(m_Scene.GetDragGroup(), m_ptP1, m_vtLast, m_dLast, GDB_RT.GLOB)
      Else
        m_vtLast.Normalize(0.001)
        Dim ptP2 As Point3d = m_ptP1 + m_vtLast * m_dLast
        OblanorModifyCurveEndPoint(nTemp, ptP2, GDB_RT.LOC)
      End If
      OblanorDraw()

    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessCircleCP() As Boolean

    ' Steps are center, then a point on the circle, then creation. The picked point's m_sepLast
    ' and m_nIdLast are passed to the Ex call together with its coordinates. This command leaves
    ' m_ptCont and m_vtCont unchanged.
    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          Return False
        End If
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("CIRCLE CP", "Insert Center", "", False, False)
        m_nInpType = IBT.TY_POINT3D


        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        m_nStep = 2
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("CIRCLE CP", "Insert Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

        ' Tangent point picking is turned on only for the second point. ResetStatus at the final
        ' step clears the scene status.
        m_Scene.EnableTangentPoint()

        '--------------------------------
      Case 2
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        ' The new entity id is not checked, since nothing here depends on it.
        OblanorCreateCircleCPEx(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_sepLast, m_nIdLast, GDB_RT.GRID)

        DisableCommandLog()

        OblanorDraw()

        m_nStep = 0

        RaiseEvent UpdateUI(Me, True)

      '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragCircleCP()

    ' The preview circle is created once from center and cursor point, then only re-fitted to each
    ' new cursor point.
    If m_nStep = 2 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If nTemp = -1 Then
        OblanorCreateCircleCP(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
      Else
        OblanorModifyCircleCP(nTemp, m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
      End If
      OblanorDraw()
    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessCircleCD() As Boolean

    ' Steps are center, then diameter, then creation. The diameter step turns dragging off and
    ' draws its preview at once from the default value.
    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          Return False
        End If
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("CIRCLE CD", "Insert Center", "", False, False)
        m_nInpType = IBT.TY_POINT3D

        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        m_nStep = 2
        m_Scene.SetStatusNull()
        m_Scene.DisableDrag()
        RaiseEvent PrepareInputBox("CIRCLE CD", "Insert Diameter", "", False, True)
        m_nInpType = IBT.TY_LENGTH

        ' The default diameter is the last one used by this command, kept in m_dLastDiam.
        m_dLast = m_dLastDiam
        SetInputBoxDouble(m_dLast, True)

        OblanorDisableModified()

        DragCircleCD()

        OblanorEnableModified()

      '--------------------------------
      Case 2
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        ' The entered value is a diameter, so half of it is passed as the radius, for example 20
        ' gives a radius of 10.
        OblanorCreateCircle(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), 0.5 * m_dLast, GDB_RT.GRID)

        DisableCommandLog()

        OblanorDraw()

        ' The diameter is stored for the next CIRCLE CD whether or not creation succeeded.
        m_dLastDiam = m_dLast

        m_nStep = 0

        RaiseEvent UpdateUI(Me, True)

      '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragCircleCD()

    ' The first preview creates the circle at the stored center, and later calls only change its
    ' radius to half of m_dLast.
    If m_nStep = 2 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If nTemp = -1 Then
        OblanorCreateCircle(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), 0.5 * m_dLast, GDB_RT.GRID)
      Else
        OblanorModifyArcRadius(nTemp, 0.5 * m_dLast, True)
      End If
      OblanorDraw()
    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessCircle3P() As Boolean

    Dim vtEnd As Vector3d

    ' Steps are start point, end point, mid point, then creation. At the last step m_ptLast is the
    ' mid point, P1 the start and P2 the end.
    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          Return False
        End If
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("CIRCLE 3P", "Insert Start Point", "", False, False)
        m_nInpType = IBT.TY_POINT3D

        SetInputBoxPoint3d(m_ptCont)

        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        m_nStep = 2
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("CIRCLE 3P", "Insert End Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

      '--------------------------------
      Case 2
        '--------------------------------
        m_ptP2 = m_ptLast
        m_nStep = 3
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("CIRCLE 3P", "Insert Mid Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

      '--------------------------------
      Case 3
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        Dim nNewId As Integer = -1

        ' When two of the three points coincide, a two-point circle is built from the two distinct
        ' ones. For example, start (0,0,0), end (0,0,0) and mid (10,0,0) take the first branch
        ' with (0,0,0) and (10,0,0). The tests run in this order, so if all three coincide the
        ' first branch is used.
        If AreSamePointApprox(m_ptP1, m_ptP2) Then
          nNewId = OblanorCreateCircle2P(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
        ElseIf AreSamePointApprox(m_ptP1, m_ptLast) Then
          nNewId = OblanorCreateCircle2P(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), GDB_RT.GRID)
        ElseIf AreSamePointApprox(m_ptLast, m_ptP2) Then
          nNewId = OblanorCreateCircle2P(GetCurrLayer(), m_ptLast.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), GDB_RT.GRID)
        Else
          nNewId = OblanorCreateCircle3P(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), GDB_RT.GRID)
        End If

        DisableCommandLog()

        ' The next command continues from the circle's end point P2, and the end direction is
        ' converted to global coordinates from the current layer's frame.
        If nNewId <> -1 Then
          m_ptCont = m_ptP2
          OblanorEndVector(nNewId, vtEnd)
          m_vtCont = vtEnd.Glob(GetCurrLayer())
        End If
        OblanorDraw()

        m_nStep = 0

        RaiseEvent UpdateUI(Me, True)

      '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragCircle3P()

    ' While the end point is chosen the preview is a straight line from the start to the cursor.
    ' While the mid point is chosen it becomes the circle.
    If m_nStep = 2 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If nTemp = -1 Then
        OblanorCreateLine(m_Scene.GetDragGroup(), m_ptP1, m_ptLast, GDB_RT.GLOB)
      Else
        OblanorModifyCurveEndPoint(nTemp, m_ptLast, GDB_RT.LOC)
      End If
      OblanorDraw()

    ElseIf m_nStep = 3 Then
      '--------------------------------
      OblanorEmptyGroup(m_Scene.GetDragGroup())
      ' The group is emptied on every move because the preview may switch between a two-point and
      ' a three-point circle, and also replaces the step-2 line.
      If AreSamePointApprox(m_ptP1, m_ptP2) Then
        OblanorCreateCircle2P(m_Scene.GetDragGroup(), m_ptP1, m_ptLast, GDB_RT.GLOB)
      ElseIf AreSamePointApprox(m_ptP1, m_ptLast) Then
        OblanorCreateCircle2P(m_Scene.GetDragGroup(), m_ptP1, m_ptP2, GDB_RT.GLOB)
      ElseIf AreSamePointApprox(m_ptLast, m_ptP2) Then
        OblanorCreateCircle2P(m_Scene.GetDragGroup(), m_ptLast, m_ptP1, GDB_RT.GLOB)
      Else
        OblanorCreateCircle3P(m_Scene.GetDragGroup(), m_ptP1, m_ptLast, m_ptP2, GDB_RT.GLOB)
      End If
      OblanorDraw()

    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessArcCSE() As Boolean

    ' Steps are center, then start point, then a point near the end, then creation. The end
    ' point's result goes to ptStart and the end direction to vtStart.
    Dim ptStart As Point3d
    Dim vtStart As Vector3d

    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          Return False
        End If
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("ARC CSE", "Insert Center", "", False, False)
        m_nInpType = IBT.TY_POINT3D

        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        m_nStep = 2
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("ARC CSE", "Insert Start Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

        m_Scene.EnableTangentPoint()

      '--------------------------------
      Case 2
        '--------------------------------
        m_ptP2 = m_ptLast
        ' The start point's pick data is copied now because the next pick sets m_sepLast and
        ' m_nIdLast again. The final call and its preview need the data of this pick.
        m_sepP2 = m_sepLast
        m_nIdP2 = m_nIdLast
        m_nStep = 3
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("ARC CSE", "Insert Point Near End", "", False, True)
        m_nInpType = IBT.TY_POINT3D

        ' Tangent picking applies to the start point only, not to the point near the end.
        m_Scene.DisableTangentPoint()

        '--------------------------------
      Case 3
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        ' The third point only fixes where the arc ends around the center, so it is passed last
        ' together with the stored start data.
        Dim nNewId As Integer = OblanorCreateArcC2PEx(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_sepP2, m_nIdP2, m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)

        DisableCommandLog()

        If nNewId <> -1 Then
          ' The continuation point comes from OblanorEndPoint and the direction from
          ' OblanorEndVector, both converted to global from the current layer.
          OblanorEndPoint(nNewId, ptStart)
          m_ptCont = ptStart.Glob(GetCurrLayer())
          OblanorEndVector(nNewId, vtStart)
          m_vtCont = vtStart.Glob(GetCurrLayer())
        End If
        OblanorDraw()

        m_nStep = 0

        RaiseEvent UpdateUI(Me, True)

        '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragArcCSE()

    ' During both steps a guide line from the center to the cursor is set. At step 3 the arc
    ' preview is added in the drag group as well.
    If m_nStep = 2 Then
      '--------------------------------
      OblanorSetGeoLine(m_ptP1, m_ptLast, True)
      OblanorDraw()

    ElseIf m_nStep = 3 Then
      '--------------------------------
      OblanorSetGeoLine(m_ptP1, m_ptLast, True)
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      ' Any first item that is not an arc is erased and recreated as an arc. After that, only its
      ' end is re-fitted to the cursor.
      If OblanorGetType(nTemp) <> GDB_TY.CRV_ARC Then
        OblanorErase(nTemp)
        nTemp = -1
      End If
      If nTemp = -1 Then
        OblanorCreateArcC2PEx(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_sepP2, m_nIdP2, m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
      Else
        OblanorModifyArcC2P(nTemp, m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
      End If
      OblanorDraw()

    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessArc3P() As Boolean

    ' The same point sequence as CIRCLE 3P is used, but with no coincident-point fallback.
    ' OblanorCreateArc3P receives start, mid (m_ptLast) and end (m_ptP2) in that order.
    Dim vtEnd As Vector3d

    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          Return False
        End If
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("ARC 3P", "Insert Start Point", "", False, False)
        m_nInpType = IBT.TY_POINT3D

        SetInputBoxPoint3d(m_ptCont)

        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        m_nStep = 2
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("ARC 3P", "Insert End Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

      '--------------------------------
      Case 2
        '--------------------------------
        m_ptP2 = m_ptLast
        m_nStep = 3
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("ARC 3P", "Insert Mid Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

      '--------------------------------
      Case 3
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        Dim nNewId As Integer = OblanorCreateArc3P(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), GDB_RT.GRID)

        DisableCommandLog()

        If nNewId <> -1 Then
          ' The next command starts at the arc end P2 with the arc's end direction in global
          ' coordinates.
          m_ptCont = m_ptP2
          OblanorEndVector(nNewId, vtEnd)
          m_vtCont = vtEnd.Glob(GetCurrLayer())
        End If
        OblanorDraw()

        m_nStep = 0

        RaiseEvent UpdateUI(Me, True)

      '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragArc3P()

    ' At step 2 a line follows the cursor from the start. At step 3 the line is replaced by an arc
    ' through the cursor, unless the arc cannot be fitted.
    If m_nStep = 2 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If nTemp = -1 Then
        OblanorCreateLine(m_Scene.GetDragGroup(), m_ptP1, m_ptLast, GDB_RT.GLOB)
      Else
        OblanorModifyCurveEndPoint(nTemp, m_ptLast, GDB_RT.LOC)
      End If
      OblanorDraw()

    ElseIf m_nStep = 3 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If OblanorGetType(nTemp) <> GDB_TY.CRV_ARC Then
        OblanorErase(nTemp)
        nTemp = -1
      End If
      ' If the arc can't be re-fitted and the cursor lies between start and end along the chord,
      ' the preview becomes a straight line. The test is a positive dot product of (mid−start) and
      ' (end−mid). For example, start (0,0,0), end (10,0,0) and cursor (5,0,0) give 5·5 = 25 >
      ' 1e-8. On the next move that line is not an arc, so it is erased and an arc is rebuilt.
      If nTemp = -1 Then
        OblanorCreateArc3P(m_Scene.GetDragGroup(), m_ptP1, m_ptLast, m_ptP2, GDB_RT.GLOB)
      Else
        ' Modifica opportuna del third-point
        If Not OblanorModifyArc3P(nTemp, m_ptLast, GDB_RT.GLOB) AndAlso (m_ptLast - m_ptP1) * (m_ptP2 - m_ptLast) > 1.0E-8 Then
          ' Improvvisa inversione del verso: costruisco la linea opportuna
          OblanorErase(nTemp)
          OblanorCreateLine(m_Scene.GetDragGroup(), m_ptP1, m_ptP2, GDB_RT.GLOB)
        End If
      End If
      OblanorDraw()

    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessArc2PR() As Boolean

    ' Steps are start point, end point, radius, then creation. The "CCW" option of the radius box
    ' feeds m_bLast, which is passed with the radius.
    Dim vtEnd As Vector3d

    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          Return False
        End If
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("ARC 2PR", "Insert Start Point", "", False, False)
        m_nInpType = IBT.TY_POINT3D

        SetInputBoxPoint3d(m_ptCont)

        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        m_nStep = 2
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("ARC 2PR", "Insert End Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

      '--------------------------------
      Case 2
        '--------------------------------
        m_ptP2 = m_ptLast
        m_nStep = 3
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("ARC 2PR", "Insert Radius", "CCW", False, True)
        m_nInpType = IBT.TY_DOUBLE

        ' The default radius is the chord length. For example, (0,0,0) to (6,8,0) offers 10.
        m_dLast = Point3d.Dist(m_ptP1, m_ptP2)
        SetInputBoxDouble(m_dLast, True)


      '--------------------------------
      Case 3
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        ' The final call uses m_dLast as it stands. The half-chord minimum is applied only by
        ' DragArc2PR.
        Dim nNewId As Integer = OblanorCreateArc2PR(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_dLast, m_bLast, GDB_RT.GRID)

        DisableCommandLog()

        If nNewId <> -1 Then
          m_ptCont = m_ptP2
          OblanorEndVector(nNewId, vtEnd)
          m_vtCont = vtEnd.Glob(GetCurrLayer())
        End If
        OblanorDraw()

        m_nStep = 0

        RaiseEvent UpdateUI(Me, True)

      '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragArc2PR()

    ' At step 3 the preview is erased and rebuilt on every call, because each rebuild may use a
    ' changed radius or m_bLast.
    If m_nStep = 2 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      If nTemp = -1 Then
        OblanorCreateLine(m_Scene.GetDragGroup(), m_ptP1, m_ptLast, GDB_RT.GLOB)
      Else
        OblanorModifyCurveEndPoint(nTemp, m_ptLast, GDB_RT.LOC)
      End If
      OblanorDraw()

    ElseIf m_nStep = 3 Then
      '--------------------------------
      Dim nTemp As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
      OblanorErase(nTemp)

      ' verifico raggio sia maggiore di mezzo segmento
      Dim dDist As Double = Point3d.Dist(m_ptP1, m_ptP2) / 2
      ' A radius below half the chord can't join the two points. The value is raised to that
      ' minimum and written back to the input box. For example, a chord of 10 with 3 entered
      ' becomes 5.
      If m_dLast < dDist Then
        m_dLast = dDist
        SetInputBoxDouble(m_dLast, True)
      End If

      OblanorCreateArc2PR(m_Scene.GetDragGroup(), m_ptP1, m_ptP2, m_dLast, m_bLast, GDB_RT.GLOB)
      OblanorDraw()

    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessArcPDP() As Boolean

    ' Steps are start point, then start direction as an angle, then end point, then creation. With
    ' m_bContinue set, each new arc is appended to one composite curve and the command loops
    ' instead of ending.
    Dim vtEnd As Vector3d

    Select Case m_nStep
      '--------------------------------
      Case 0
        '--------------------------------
        If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
          Return False
        End If
        m_Scene.SetStatusSelPoint(True)
        m_nStep = 1
        RaiseEvent PrepareInputBox("ARC PDP", "Insert Start Point", "", False, False)
        m_nInpType = IBT.TY_POINT3D

        SetInputBoxPoint3d(m_ptCont)

        '--------------------------------
      Case 1
        '--------------------------------
        m_ptP1 = m_ptLast
        ' The direction defaults to the previous end direction, m_dAux is set to LEN_STD, and
        ' m_ptCont moves to the chosen start point.
        m_vtLast = m_vtCont
        m_dAux = LEN_STD
        m_ptCont = m_ptLast
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 2
        m_Scene.DisableDrag()
        RaiseEvent PrepareInputBox("ARC PDP", "Insert Direction", "", False, True)
        m_nInpType = IBT.TY_DIRECTION

        ' From here on m_dLast holds a direction angle in grid terms, not a length. The final call
        ' passes it as the start direction.
        m_dLast = GridAngFromGlobDir(m_vtLast)
        SetInputBoxDouble(m_dLast, False)

        OblanorDisableModified()

        DragArcPDP()

        OblanorEnableModified()

      '--------------------------------
      Case 2
        '--------------------------------
        m_nStep = 3
        ' Tangent picking is enabled for the end point, and its pick data reaches the Ex call
        ' through m_sepLast and m_nIdLast.
        m_Scene.EnableDrag()
        RaiseEvent PrepareInputBox("ARC PDP", "Insert End Point", "", False, True)
        m_nInpType = IBT.TY_POINT3D

        m_Scene.EnableTangentPoint()

      '--------------------------------
      Case 3
        '--------------------------------
        m_Scene.ResetStatus(False)

        EnableCommandLog()

        Dim nNewId As Integer = OblanorCreateArc2PDEx(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), m_sepLast, m_nIdLast, m_dLast, GDB_RT.GRID)
        ' eventuale inserimento nella curva composita
        If m_bContinue And nNewId <> -1 Then
          ' The first arc of a continued run is turned into a composite, whose id is kept in
          ' m_nContinueId. Later arcs are appended to it. If appending fails, nNewId becomes -1,
          ' so the continuation data is left unchanged and the run stops.
          If m_nContinueId = -1 Then
            ' faccio diventare composita
            m_nContinueId = OblanorCreateCurveCompo(GetCurrLayer(), nNewId, True)
            nNewId = m_nContinueId
          Else
            ' aggiungo entità a composita
            If OblanorAddCurveCompoCurve(m_nContinueId, nNewId, True) Then
              nNewId = m_nContinueId
            Else
              nNewId = -1
            End If
          End If
        End If

        ' The composite creation and append calls above fall inside the command log bracket
        ' together with the arc itself.
        DisableCommandLog()

        ' When continuing, nNewId is the composite's id, so the next arc starts from the
        ' composite's end tangent.
        If nNewId <> -1 Then
          m_ptCont = m_ptLast
          OblanorEndVector(nNewId, vtEnd)
          m_vtCont = vtEnd.Glob(GetCurrLayer())
        End If
        OblanorDraw()

        RaiseEvent UpdateUI(Me, True)

        ' se posso continuare
        If m_bContinue Then
          ' Continuing stops once the composite closes or an arc could not be added. In the
          ' continuing branch m_nStep is not reset here.
          If nNewId <> -1 AndAlso Not OblanorCurveIsClosed(nNewId) Then
            ' continuo
            ContinueArcPDP()
          Else
            ' terminato
            ResetStatus(False)
          End If
        Else
          ' terminato
          m_nStep = 0
        End If


      '--------------------------------
      Case Else
        '--------------------------------
        m_nStep = 0
        ' Any unexpected step restarts the command and reports failure to the caller.
        Return False
    End Select

    Return True

  End Function

#End Region

End Class
