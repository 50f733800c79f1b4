' Grid, part/layer and drag handling for the controller, with each routine driven by the shared
' step counter m_nStep. Multi-step commands are state machines: step 0 prepares the input box and
' sets m_nInpType, and each later call reads the entered value (m_ptLast, m_dLast or m_nLast) and
' either moves to the next step or applies the result and resets m_nStep to 0. One-shot commands
' return False unless m_nStep is 0. Every grid or part change is made between EnableCommandLog and
' DisableCommandLog and is followed by a redraw or a UpdateUI event. ExecuteDrag gives live
' preview geometry for whichever command m_nLastCmd names.
Imports OblanorInterface
Imports System.Math
Imports System

Partial Public Class Controller

#Region " Drag Tasks "

  '----------------------------------------------------------------------------
  Private Function ExecuteDrag() As Boolean

    ' Stays True for every command that has a drag handler; only the Case Else branch turns it
    ' False, so callers can tell that the current command has no preview.
    Dim bRes As Boolean = True

    ' disabilitazione messaggi di modifica
    OblanorDisableModified()

    ' esecuzione drag
    Select Case m_nLastCmd
      '--- Grid
      Case CMD.GRID_ROTATE
        DragGridRotate()
      Case CMD.GRID_ROTATE3D
        DragGridRotate3D()
      '----
      Case CMD.COPYPARTLAYEROBJ
        DragCopyPartLayerObj()
      '----
      Case CMD.POINT
        DragPoint()
      '----
      Case CMD.VECTOR
        DragVector()
      '----
      Case CMD.FRAME
        DragFrame()
      '----
      Case CMD.LINE2P
        DragLine2P()
      Case CMD.LINEPDL
        DragLinePDL()
      Case CMD.LINEPVL
        DragLinePVL()
      '----
      Case CMD.CIRCLECP
        DragCircleCP()
      Case CMD.CIRCLECD
        DragCircleCD()
      Case CMD.CIRCLE3P
        DragCircle3P()
      '----
      Case CMD.ARCCSE
        DragArcCSE()
      Case CMD.ARC3P
        DragArc3P()
      Case CMD.ARC2PR
        DragArc2PR()
      Case CMD.ARCPDP
        DragArcPDP()
      Case CMD.ARCPVP
        DragArcPVP()
      '----
      Case CMD.BIARC
        DragBiArc()
      Case CMD.CURVEBEZIER
        DragCurveBezier()
      '----
      Case CMD.FILLET
        DragFillet()
      Case CMD.CHAMFER
        DragChamfer()
      '----
      Case CMD.RECTANGLE2P
        DragRectangle2P()
      '----
      Case CMD.POLYGON
        DragPolygon()
      Case CMD.POLYGONSIDE
        DragPolygonSide()
      '----
      Case CMD.TEXT
        DragText()
      Case CMD.TEXTPLUS
        DragTextPlus()
      '----
      Case CMD.LINEARDIMENSION
        DragLinearDimension()
      Case CMD.ALIGNEDDIMENSION
        DragAlignedDimension()
      Case CMD.ANGULARDIMENSION
        DragAngularDimension()
      Case CMD.ANGULARDIMENSIONPLUS
        DragAngularDimensionPlus()
      Case CMD.DIAMETRALDIMENSION
        DragDiametralDimension()
      Case CMD.RADIALDIMENSION
        DragRadialDimension()
      '----
      Case CMD.EXTRUDE
        DragExtrude()
      Case CMD.REVOLVE
        DragRevolve()
      Case CMD.SCREW
        DragScrew()
      Case CMD.SWEPT
        DragSwept()
      Case CMD.RULED
        DragRuled()
      '----
      Case CMD.TRIMEXTENDCURVE
        DragExtendCurve()
      Case CMD.SETCURVETHICKNESS
        DragSetCurveThickness()
      Case CMD.MODIFYCURVE
        DragModifyCurve()
      Case CMD.ADDPOINTCURVE
        DragAddPointCurve()
      Case CMD.CURVETOARC
        DragCurveToArc()
      Case CMD.APPROXCURVE
        ' Both approximation commands share one handler, and the Boolean selects the variant: True
        ' for APPROXCURVE and False for APPROXCURVEWITHLINES.
        DragApproxCurve(True)
      Case CMD.APPROXCURVEWITHLINES
        DragApproxCurve(False)
      '----
      Case CMD.MODIFYARCRADIUS
        DragModifyArcRadius()
      '----
      Case CMD.MODIFYTEXT
        DragModifyText()
      '----
      Case CMD.MOVE
        DragMove()
      Case CMD.ROTATE
        DragRotate()
      Case CMD.ROTATE3D
        DragRotate3D()
      Case CMD.MIRROR
        DragMirror()
      Case CMD.MIRROR3D
        DragMirror3D()
      Case CMD.SCALE
        DragScale()
      Case CMD.SCALE3D
        DragScale3D()
      Case CMD.OFFSET
        DragOffset()
      '----
      Case CMD.SOLIDADDSURF
        DragSolidAddSurf()
      Case CMD.SOLIDINTERSECTSURF
        DragSolidIntersectSurf()
      Case CMD.SOLIDSUBTRACTSURF
        DragSolidSubtractSurf()
      '----
      Case CMD.INTERSECTSURFSURF
        DragIntersectSurfSurf()
      Case CMD.TRIMSURFTMWITHCURVE
        DragTrimSurfTmWithCurve()
      Case CMD.CUTSURFSURF
        DragCutSurfSurf()
      Case CMD.INVCUTSURFSURF
        DragInvCutSurfSurf()
      '----
      Case CMD.APPROXSURF
        DragApproxSurf()
      Case CMD.MOVESURFVERTEX
        DragMoveSurfVertex()
      Case CMD.MOVESURFFACET
        DragMoveSurfFacet()
      '----
      Case Else
        bRes = False
    End Select

    ' riabilitazione messaggi di modifica
    OblanorEnableModified()

    Return bRes

  End Function

  '----------------------------------------------------------------------------
  Private Function ExecuteSpecialData() As Boolean

    ' Only the extend-curve and offset commands have special-data handlers; any other command
    ' falls through doing nothing.
    Select Case m_nLastCmd
      '----
      Case CMD.TRIMEXTENDCURVE
        ExecuteSpecialDataExtendCurve()
      '----
      Case CMD.OFFSET
        ExecuteSpecialDataOffset()
    End Select

    ' Returns False for every command, including the two that were handled.
    Return False

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessExecLine() As Boolean

    ' Runs only when no multi-step command is in progress.
    If (m_nStep <> 0) Then
      Return False
    End If

    ' disabilitazione log comandi
    EnableCommandLog()

    ' eseguo il comando Lua
    Dim bResult As Boolean = OblanorLuaExecLine(m_sLast)

    ' riabilitazione log comandi
    DisableCommandLog()

    ' aggiorno lista dei gruppi
    RaiseEvent UpdateUI(Me, True)

    ' forzo ridisegno
    OblanorDraw()

    Return bResult

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessGrid() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' calcolo frame corrispondente alla scelta
    Dim f As New Frame3d
    Dim dAzimut, dElevation As Double
    ' m_nLast picks a preset plane. The arguments are origin, X axis, Y axis and normal. For
    ' example, case 2 gives X=(1,0,0), Y=(0,0,1) and normal (0,-1,0), and case 6 flips Y and Z to
    ' look from below. Values outside 1–7 leave the grid unchanged.
    Select Case m_nLast
      Case 1
        f.Setup(Point3d.ORIG, Vector3d.X_AX, Vector3d.Y_AX, Vector3d.Z_AX)
      Case 2
        f.Setup(Point3d.ORIG, Vector3d.X_AX, Vector3d.Z_AX, -Vector3d.Y_AX)
      Case 3
        f.Setup(Point3d.ORIG, Vector3d.Y_AX, Vector3d.Z_AX, Vector3d.X_AX)
      Case 4
        f.Setup(Point3d.ORIG, -Vector3d.X_AX, Vector3d.Z_AX, Vector3d.Y_AX)
      Case 5
        f.Setup(Point3d.ORIG, -Vector3d.Y_AX, Vector3d.Z_AX, -Vector3d.X_AX)
      Case 6
        f.Setup(Point3d.ORIG, Vector3d.X_AX, -Vector3d.Y_AX, -Vector3d.Z_AX)
      Case 7
        ' Case 7 aligns the grid normal with the current view direction, a unit vector built from
        ' the view's azimuth and elevation.
        OblanorGetGenericView(dAzimut, dElevation)
        Dim v As Vector3d = Vector3d.FromSpherical(1, dAzimut, dElevation)
        f.Setup(Point3d.ORIG, v)
      Case Else
        Return False
    End Select

    ' disabilitazione log comandi
    EnableCommandLog()

    ' imposto frame
    OblanorSetGridFrame(f)

    ' riabilitazione log comandi
    DisableCommandLog()

    ' forzo ridisegno
    OblanorDraw()

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessGridElevation() As Boolean

    Select Case m_nStep
      Case 0
        ' The elevation is typed in rather than picked, so point selection is switched off and the
        ' scene status is cleared before the length prompt opens with a default of 0.
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        m_Scene.SetStatusNull()
        RaiseEvent PrepareInputBox("GRID", "Insert Elevation", "", False, False)
        m_nInpType = IBT.TY_LENGTH
        m_dLast = 0
        SetInputBoxDouble(m_dLast, True)
      Case 1
        ' traslo frame griglia
        Dim f As New Frame3d(OblanorGetGridFrame())
        ' The grid is moved along its own normal by the entered length, so its orientation stays
        ' the same. With an elevation of 10 and normal (0,0,1), the origin moves from (0,0,0) to
        ' (0,0,10).
        f.Move(OblanorGetGridVersZ() * m_dLast)
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
        ' passo al punto successivo
        m_Scene.ResetStatus(True)
        m_nStep = 0
        ' aggiorno lista dei gruppi
        RaiseEvent UpdateUI(Me, False)
      ' An unexpected step resets the state machine so the next call starts over at step 0.
      Case Else
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessGridOrigin() As Boolean

    Select Case m_nStep
      Case 0
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("GRID", "Insert Origin", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 1
        ' traslo frame griglia
        Dim f As New Frame3d(OblanorGetGridFrame())
        ' The translation vector is picked point minus current origin, so the origin lands exactly
        ' on the pick and the axes are kept. An origin of (1,2,0) and a pick of (5,2,3) give a
        ' move of (4,0,3).
        f.Move(m_ptLast - f.Orig())
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
        ' passo al punto successivo
        m_Scene.ResetStatus(True)
        m_nStep = 0
        ' aggiorno lista dei gruppi
        RaiseEvent UpdateUI(Me, False)
      Case Else
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessGridRotate() As Boolean

    Select Case m_nStep
      Case 0
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("GRID ROTATE", "Insert Center", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 1
        m_ptP1 = m_ptLast
        ' P2 is seeded with the centre so it holds a defined value before the base point is
        ' entered.
        m_ptP2 = m_ptP1
        m_nStep = 2
        RaiseEvent PrepareInputBox("GRID ROTATE", "Insert Base Point", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 2
        m_ptP2 = m_ptLast
        m_nStep = 3
        RaiseEvent PrepareInputBox("GRID ROTATE", "Insert Angle or Rotation Point", "", False, False)
        ' The last input may be a number or a point, and m_bPnt3dVsDbl records which kind arrived.
        m_nInpType = IBT.TY_DOUBLE_OR_POINT3d
      Case 3
        ' se ricevuto punto, calcolo l'angolo
        If (m_bPnt3dVsDbl) Then
          Dim bDeg As Boolean = True
          ' When a point is given, the angle is measured around the grid normal from the
          ' centre→base vector to the centre→picked vector and written into m_dLast in degrees.
          ' The rotation below then uses it as if it had been typed.
          OblanorGetVectorRotation(m_ptP2 - m_ptP1, m_ptLast - m_ptP1, OblanorGetGridVersZ(), m_dLast, bDeg)
        End If
        ' ruoto frame griglia
        Dim f As New Frame3d(OblanorGetGridFrame())
        ' The grid turns about an axis through the chosen centre along its current normal, so its
        ' plane stays the same and only its in-plane axes and origin move.
        f.Rotate(m_ptP1, OblanorGetGridVersZ(), m_dLast)
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
        ' passo al punto successivo
        m_Scene.ResetStatus(True)
        m_nStep = 0
        ' aggiorno lista dei gruppi
        RaiseEvent UpdateUI(Me, False)
      Case Else
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragGridRotate()

    ' During both the base-point step and the angle step, a rubber line runs from the centre to
    ' the cursor. It is redrawn on each drag call.
    If (m_nStep = 2) Then
      OblanorSetGeoLine(m_ptP1, m_ptLast, True)
      OblanorDraw()
    ElseIf (m_nStep = 3) Then
      OblanorSetGeoLine(m_ptP1, m_ptLast, True)
      OblanorDraw()
    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessGridRotate3D() As Boolean

    Select Case m_nStep
      Case 0
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("GRID ROTATE 3D", "Insert First Point on Axis", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 1
        m_ptP1 = m_ptLast
        m_ptP2 = m_ptP1
        m_nStep = 2
        RaiseEvent PrepareInputBox("GRID ROTATE 3D", "Insert Second Point on Axis", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 2
        m_ptP2 = m_ptLast
        m_nStep = 3
        ' Status is cleared because the last input is a typed angle, not a picked point.
        m_Scene.SetStatusNull()
        RaiseEvent PrepareInputBox("GRID ROTATE 3D", "Insert angle", "", False, False)
        m_nInpType = IBT.TY_DOUBLE
      Case 3
        ' ruoto frame griglia
        Dim f As New Frame3d(OblanorGetGridFrame())
        ' The rotation axis passes through the first point, with its direction running from the
        ' first point to the second. The angle is m_dLast as entered.
        f.Rotate(m_ptP1, m_ptP2 - m_ptP1, m_dLast)
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
        ' passo al punto successivo
        m_Scene.ResetStatus(True)
        m_nStep = 0
        ' aggiorno lista dei gruppi
        RaiseEvent UpdateUI(Me, False)
      Case Else
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Sub DragGridRotate3D()

    ' At step 2 the line follows the cursor while the second axis point is being chosen. At step 3
    ' it shows the fixed axis P1–P2 while the angle is typed.
    If (m_nStep = 2) Then
      OblanorSetGeoLine(m_ptP1, m_ptLast, True)
      OblanorDraw()
    ElseIf (m_nStep = 3) Then
      OblanorSetGeoLine(m_ptP1, m_ptP2, True)
      OblanorDraw()
    End If

  End Sub

  '----------------------------------------------------------------------------
  Private Function ProcessGrid3P() As Boolean

    Select Case m_nStep
      Case 0
        m_Scene.SetStatusSelPoint(False)
        m_nStep = 1
        RaiseEvent PrepareInputBox("GRID 3 POINTS", "Insert Origin", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 1
        m_ptP1 = m_ptLast
        m_ptP2 = m_ptP1
        m_nStep = 2
        RaiseEvent PrepareInputBox("GRID 3 POINTS", "Insert Point on X Axis", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 2
        m_ptP2 = m_ptLast
        m_nStep = 3
        RaiseEvent PrepareInputBox("GRID 3 POINTS", "Insert Point Near Y Axis", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 3
        ' imposto frame
        Dim f As New Frame3d
        ' The frame is built from the origin, a point on X and a point near Y. If Setup rejects
        ' the three points, the command is cancelled and the grid is left unchanged.
        If Not f.Setup(m_ptP1, m_ptP2, m_ptLast) Then
          m_Scene.ResetStatus(True)
          m_nStep = 0
          Return False
        End If
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
        ' passo al punto successivo
        m_Scene.ResetStatus(True)
        m_nStep = 0
        ' aggiorno lista dei gruppi
        RaiseEvent UpdateUI(Me, False)
      Case Else
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessGridPerpObj() As Boolean

    Select Case m_nStep
      Case 0
        ' Unlike the other grid commands, point selection is turned on here with True, and the
        ' entered point is combined with m_vtCont to form the frame.
        m_Scene.SetStatusSelPoint(True)
        m_nStep = 1
        RaiseEvent PrepareInputBox("GRID PERP OBJECT", "Insert Origin", "", False, False)
        m_nInpType = IBT.TY_POINT3D
      Case 1
        Dim f As New Frame3d
        ' The frame is built from the picked origin and m_vtCont. If Setup fails, the grid is not
        ' changed and the state machine resets.
        If Not f.Setup(m_ptLast, m_vtCont) Then
          m_Scene.ResetStatus(True)
          m_nStep = 0
          Return False
        End If
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
        ' passo al punto successivo
        m_Scene.ResetStatus(True)
        m_nStep = 0
        ' aggiorno lista dei gruppi
        RaiseEvent UpdateUI(Me, False)
      Case Else
        m_nStep = 0
        Return False
    End Select

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessGridObj() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' The action depends on the type of the last selected object. Types not listed here change
    ' nothing but are still deselected, and the method returns True.
    Dim nGId As Integer = OblanorGetLastSelectedObj()
    Select Case OblanorGetType(nGId)
      Case GDB_TY.GROUP
        Dim f As New Frame3d
        ' A group or frame object hands over its own frame. If the frame cannot be read, the
        ' method returns False at once, skipping the deselection and the redraw.
        If Not OblanorFrame(nGId, 0, f) Then
          Return False
        End If
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
      Case GDB_TY.GEO_POINT
        Dim ptP As Point3d
        If Not OblanorStartPoint(nGId, 0, ptP) Then
          Return False
        End If
        ' For a point, only the origin moves to the point, and the current grid orientation is
        ' kept.
        Dim f As Frame3d = OblanorGetGridFrame()
        f.ChangeOrigin(ptP)
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
      Case GDB_TY.GEO_VECTOR
        Dim vtV As Vector3d
        If Not OblanorStartVector(nGId, 0, vtV) Then
          Return False
        End If
        Dim ptP As Point3d
        If Not OblanorStartPoint(nGId, 0, ptP) Then
          Return False
        End If
        Dim f As New Frame3d
        ' For a vector, the grid origin is the vector's start point and its normal is the vector's
        ' direction.
        f.Setup(ptP, vtV)
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
      Case GDB_TY.GEO_FRAME
        Dim f As New Frame3d
        If Not OblanorFrame(nGId, 0, f) Then
          Return False
        End If
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
      Case GDB_TY.CRV_LINE, GDB_TY.CRV_ARC, GDB_TY.CRV_BEZ, GDB_TY.CRV_COMPO
        ' elevazione curva
        Dim dThick As Double = 0
        OblanorCurveThickness(nGId, dThick)
        Dim vtN As Vector3d
        Dim dArea As Double = 0
        ' The flatness test uses a 0.01 tolerance, and a thickness above 0.001 in magnitude is
        ' passed as a flag. For a flat curve, vtN is the plane normal it returns. Otherwise the
        ' extrusion direction is used, and the global Z axis is the fallback when that is missing
        ' or near zero.
        If (Not OblanorCurveIsFlat(nGId, (Abs(dThick) > 0.001), 0.01, vtN, dArea)) Then
          If (Not OblanorCurveExtrusion(nGId, vtN) OrElse vtN.IsSmall()) Then
            vtN = Vector3d.Z_AX
          End If
        End If
        ' creo frame
        Dim ptCen As Point3d
        OblanorCentroid(nGId, ptCen)
        Dim f As New Frame3d
        ' The centroid and normal are in the curve's local coordinates, and Glob(nGId) converts
        ' them to global coordinates before the frame is built.
        f.Setup(ptCen.Glob(nGId), vtN.Glob(nGId))
        ' disabilitazione log comandi
        EnableCommandLog()
        ' imposto frame
        OblanorSetGridFrame(f)
        ' riabilitazione log comandi
        DisableCommandLog()
      Case GDB_TY.SRF_MESH
        Dim nTempGId, nTmTriaId, nTmFacetId As Integer
        Dim ptInt As Point3d
        OblanorGetLastSelInfo(nTempGId, nTmTriaId, ptInt)
        ' The triangle hit by the last pick is mapped to its facet, and a negative facet id means
        ' no facet was found, leaving the grid unchanged.
        nTmFacetId = OblanorSurfTmFacetFromTria(nGId, nTmTriaId)
        If (nTmFacetId >= 0) Then
          Dim ptCen As Point3d
          Dim vtNorm As Vector3d
          If (OblanorSurfTmFacetCenter(nGId, nTmFacetId, ptCen, vtNorm)) Then
            Dim f As New Frame3d
            f.Setup(ptCen.Glob(nGId), vtNorm.Glob(nGId))
            ' disabilitazione log comandi
            EnableCommandLog()
            ' imposto frame
            OblanorSetGridFrame(f)
            ' riabilitazione log comandi
            DisableCommandLog()
          End If
        End If
      Case GDB_TY.SRF_FRGN
        Dim ptCen As Point3d
        Dim vtNorm As Vector3d
        ' For a flat region, the grid is set only when both the centre and the normal are
        ' available.
        If OblanorCenterPoint(nGId, ptCen) AndAlso OblanorSurfFrNormVersor(nGId, vtNorm) Then
          Dim f As New Frame3d
          f.Setup(ptCen.Glob(nGId), vtNorm.Glob(nGId))
          ' disabilitazione log comandi
          EnableCommandLog()
          ' imposto frame
          OblanorSetGridFrame(f)
          ' riabilitazione log comandi
          DisableCommandLog()
        End If
      Case GDB_TY.EXT_TEXT
        Dim vtV As Vector3d
        Dim vtN As Vector3d
        Dim vtP As Vector3d
        If (OblanorStartVector(nGId, vtV) And OblanorTextNormVersor(nGId, vtN)) Then
          ' For text, X runs along the text direction and the normal is the text normal. Y is
          ' their cross product N ^ V, which gives a right-handed frame: with N=(0,0,1) and
          ' V=(1,0,0), Y=(0,1,0).
          vtP = vtN ^ vtV
          Dim ptP As Point3d
          OblanorStartPoint(nGId, ptP)
          Dim f As New Frame3d
          f.Setup(ptP.Glob(nGId), vtV.Glob(nGId), vtP.Glob(nGId), vtN.Glob(nGId))
          ' disabilitazione log comandi
          EnableCommandLog()
          ' imposto frame
          OblanorSetGridFrame(f)
          ' riabilitazione log comandi
          DisableCommandLog()
        End If
    End Select

    ' deseleziono
    OblanorDeselectAll()

    ' forzo ridisegno
    OblanorDraw()

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessGridInvert() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' ruoto frame griglia
    Dim f As New Frame3d(OblanorGetGridFrame())
    ' Turning 180° about the frame's own X axis through its origin keeps X and reverses Y and Z. A
    ' normal of (0,0,1) becomes (0,0,-1), so the grid is viewed from the other side.
    f.Rotate(f.Orig(), f.VersX(), 180)
    ' disabilitazione log comandi
    EnableCommandLog()
    ' imposto frame
    OblanorSetGridFrame(f)
    ' riabilitazione log comandi
    DisableCommandLog()

    ' forzo ridisegno
    OblanorDraw()

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessNewPart() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' disabilitazione log comandi
    EnableCommandLog()

    ' inserisco un gruppo Part e un gruppo Layer fittizio
    Dim nPartId As Integer = OblanorCreateGroup(0)
    Dim nLayerId As Integer = OblanorCreateGroup(nPartId, Frame3d.GLOB, GDB_RT.GRID)
    If (nPartId <> GDB_ID_NULL) And (nLayerId <> GDB_ID_NULL) Then
      OblanorSetCurrPartLayer(nPartId, nLayerId)
    End If

    ' riabilitazione log comandi
    DisableCommandLog()

    ' aggiorno lista dei gruppi
    RaiseEvent UpdateUI(Me, True)

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessNewLayer() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' disabilitazione log comandi
    EnableCommandLog()

    ' inserisco un gruppo fittizio come layer
    Dim nLayerId As Integer = OblanorCreateGroup(OblanorGetCurrPart(), Frame3d.GLOB, GDB_RT.GRID)
    If (nLayerId <> GDB_ID_NULL) Then
      OblanorSetCurrPartLayer(OblanorGetCurrPart(), nLayerId)
    End If

    ' riabilitazione log comandi
    DisableCommandLog()

    ' aggiorno lista dei gruppi
    RaiseEvent UpdateUI(Me, True)

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessSetCurrPartLayer() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' se gruppo DB o geometria devo risalire alla parte
    Dim nGId As Integer = m_nLast
    ' Starting from m_nLast, the loop climbs parents until it reaches a group. It fails if it
    ' reaches the top with no group found, so a geometry id resolves to its containing layer or
    ' part.
    Do While (OblanorGetType(nGId) <> GDB_TY.GROUP)
      nGId = OblanorGetParent(nGId)
      If (nGId = GDB_ID_NULL) Then
        Return False
      End If
    Loop

    ' disabilitazione log comandi
    OblanorEnableCommandLogger()

    ' se è parte o primo livello la imposto come corrente
    Dim nPid As Integer = OblanorGetParent(nGId)
    ' The group's position decides the result. A group directly under the database is a part and
    ' is set with no layer. A group one level lower is a layer and is set together with its parent
    ' part. Deeper groups change nothing, yet the method still returns True.
    If (nPid = GDB_ID_NULL) Then
      ' The logger is switched back on this early-return path too, so the two logger calls always
      ' stay paired.
      OblanorDisableCommandLogger()
      Return False
    ElseIf (nPid = GDB_ID_DB) Then
      OblanorSetCurrPartLayer(nGId, GDB_ID_NULL)
    ElseIf (OblanorGetParent(nPid) = GDB_ID_DB) Then
      OblanorSetCurrPartLayer(nPid, nGId)
    End If

    ' riabilitazione log comandi
    OblanorDisableCommandLogger()

    ' aggiorno lista dei gruppi
    RaiseEvent UpdateUI(Me, False)

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessResetCurrPartLayer() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' disabilitazione log comandi
    OblanorEnableCommandLogger()

    ' ripristino il layer corrente
    OblanorResetCurrPartLayer()

    ' riabilitazione log comandi
    OblanorDisableCommandLogger()

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessLayerColor() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' verifica di avere parte o layer corrente
    Dim nGId As Integer
    ' The current layer wins over the current part when both exist. With no current part, the
    ' command fails even if a layer id is set.
    If OblanorGetCurrPart() <> GDB_ID_NULL Then
      nGId = OblanorGetCurrPart()
      If OblanorGetCurrLayer() <> GDB_ID_NULL Then
        nGId = OblanorGetCurrLayer()
      End If
    Else
      Return False
    End If

    ' faccio scegliere colore
    Dim cCol As Color3d
    ' The dialog opens with the group's calculated colour, and cCol receives the user's choice.
    ' The colour is applied only when SelectColor returns True, and a cancelled dialog still
    ' returns True.
    OblanorGetCalcColor(nGId, cCol)
    If (SelectColor(cCol, cCol)) Then
      ' disabilitazione log comandi
      EnableCommandLog()
      ' cambio il colore
      OblanorSetColor(nGId, cCol, True)
      ' riabilitazione log comandi
      DisableCommandLog()
      ' aggiorno lista, se è un layer
      RaiseEvent UpdateUI(Me, False)
      ' forzo ridisegno
      OblanorDraw()
    End If

    Return True

  End Function

  '----------------------------------------------------------------------------
  Private Function ProcessSelectGroup() As Boolean

    If (m_nStep <> 0) Then
      Return False
    End If

    ' disabilitazione log comandi
    EnableCommandLog()

    ' seleziono il gruppo
    Dim bOK As Boolean = OblanorSelectObj(m_nLast)

    ' riabilitazione log comandi
    DisableCommandLog()

    If (Not bOK) Then
      Return False
    End If

    ' aggiorno interfaccia utente
    RaiseEvent UpdateUI(Me, False)

    ' forzo ridisegno
    OblanorDraw()

    Return True

  End Function

#End Region

End Class
