' Runs six interactive commands as step machines on shared Controller fields: rotation about the
' grid Z axis, rotation about a picked axis, mirroring across a line in the grid plane, mirroring
' across a plane through three points, uniform scaling and per-axis scaling. Each ProcessXxx call
' handles the step stored in m_nStep and reads the latest input from m_ptLast, m_dLast or
' m_d3Last. Middle steps store picked points in m_ptP1..m_ptP3 and set the next prompt and input
' type. The last step transforms the real objects between EnableCommandLog and DisableCommandLog
' and resets m_nStep to 0. The matching DragXxx routine uses the same step and input fields to
' preview the result on m_Scene's drag group.
#If OblanorEnv = "FW" Then
Imports OblanorInterface
#ElseIf OblanorEnv = "CMW" Then
#End If
Imports System.Windows.Forms

Partial Public Class Controller

#Region "Transform Process"

#Region "Until Rotate"

      ''' <summary>
      ''' Step 0 prepares the command, step 1 takes the rotation center, step 2 takes a reference
      ''' point, and step 3 takes either a typed angle or a target point and then rotates. Returning
      ''' False without changing m_nStep keeps the command at the same step, so the input can be
      ''' given again.
      ''' </summary>
      Private Function ProcessRotate() As Boolean

            Select Case m_nStep

                  Case 0 ' First step
                        ' If PrepareTransform fails, the command ends here with m_nStep still 0.
                        If Not PrepareTransform(True, False) Then
                              Return False
                        End If

                        m_Scene.SetStatusSelPoint(False)

                        m_nStep = 1
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2406), _
                                                   OblanorInterface.OblanorMsg(2407), _
OblanorInterface.OblanorMsg(2001), False, False)
                        m_nInpType = IBT.TY_POINT3D

                        ' Set inputboxcheck
                        RaiseEvent SetInputBoxCheck(m_bLastTransfCheck)
                  ' m_ptLast holds the point just given, and it becomes the rotation center.
                  Case 1 ' First point choosed
                        m_ptP1 = m_ptLast
                        m_nStep = 2
                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2406), _
                                                   OblanorInterface.OblanorMsg(2408), _
OblanorInterface.OblanorMsg(2001), False, False)
                        m_nInpType = IBT.TY_POINT3D

                  Case 2 ' Second point choosed

                        ' If first point = second point gives error
                        If OblanorInterface.Point3d.SameApprox(m_ptP1, m_ptLast) Then
                              ' If the center and the reference point coincide, there is no
                              ' direction to measure an angle from. The input is rejected and the
                              ' command stays at step 2.
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2051))
                              Return False
                        End If

                        ' Clears any earlier error text now that the input has been accepted.
                        RaiseEvent OutputInfo(Me, "")

                        m_ptP2 = m_ptLast

                        m_nStep = 3

                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()

                        ' Draws the center-to-reference line now, so it is visible before the
                        ' first drag at step 3.
                        OblanorInterface.OblanorSetGeoLine(m_ptP1, m_ptLast, True)
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2406), _
                                                   OblanorInterface.OblanorMsg(2409), _
OblanorInterface.OblanorMsg(2001), False, True)
                        ' From here the input may be either a number or a point. m_bPnt3dVsDbl
                        ' tells case 3 and DragRotate which kind arrived.
                        m_nInpType = IBT.TY_DOUBLE_OR_POINT3d

                  Case 3 ' Rotation angle

                        m_Scene.ResetStatus(False)

                        ' For a point input, the angle is derived rather than typed.
                        ' OblanorGetVectorRotation measures from P1→P2 to P1→Last around the grid
                        ' Z and writes the result into m_dLast, so both kinds of input end as an
                        ' angle in m_dLast. Example: center (0,0,0), reference (1,0,0) and target
                        ' (0,1,0), in a grid aligned with the global frame, give a quarter turn.
                        If m_bPnt3dVsDbl = True Then
                              Dim bCcw As Boolean = True
                              OblanorInterface.OblanorGetVectorRotation(m_ptP2 - m_ptP1,
                                                                m_ptLast - m_ptP1,
                                                                OblanorInterface.OblanorGetGridVersZ(),
                                                                m_dLast,
                                                                bCcw)
                        End If

                        ' Only the transforms of the real objects are placed between
                        ' EnableCommandLog and DisableCommandLog.
                        EnableCommandLog()

                        ' m_bLast is the input-box check. When it is set, each selected object is
                        ' rotated on its own through the id that DoCopyPartLayerObj returns.
                        ' Otherwise the whole selection (GDB_ID.SEL) is rotated in one call. The
                        ' center is converted to grid coordinates because the rotation is given
                        ' with GDB_RT.GRID, where Z_AX is the grid's Z.
                        If m_bLast Then
                              ' Rotate each selected object.
                              Dim nObj As Integer = OblanorInterface.OblanorGetFirstSelectedObj()
                              ' Walks the selection until GDB_ID.NULL is returned. With an empty
                              ' selection the loop body never runs.
                              Do While nObj <> GDB_ID.NULL
                                    Dim nRotId As Integer = DoCopyPartLayerObj(nObj, True)
                                    OblanorInterface.OblanorRotate(nRotId, m_ptP1.Loc(OblanorInterface.GDB_ID.GRID), _
OblanorInterface.Vector3d.Z_AX(), m_dLast, GDB_RT.GRID)
                                    nObj = OblanorInterface.OblanorGetNextSelectedObj()
                              Loop
                        Else
                              ' Rotate the selected group.
                              OblanorInterface.OblanorRotate(OblanorInterface.GDB_ID.SEL, m_ptP1.Loc(OblanorInterface.GDB_ID.GRID), _
OblanorInterface.Vector3d.Z_AX(), m_dLast, GDB_RT.GRID)
                        End If

                        DisableCommandLog()

                        OblanorInterface.OblanorDraw()

                        ' Save check last state
                        m_bLastTransfCheck = m_bLast

                        ' Going back to step 0 means the next call starts a fresh rotate.
                        m_nStep = 0
                        RaiseEvent UpdateUI(Me, True)
                  Case Else

                        ' An unexpected step value resets the step machine and reports failure.
                        m_nStep = 0
                        Return False

            End Select

            Return True

      End Function

      ''' <summary>
      ''' Previews ProcessRotate using the same m_nStep. At step 2 it only makes the reference line
      ''' follow m_ptLast. At step 3 it turns m_Scene's drag group to the current angle. At any
      ''' other step it draws nothing.
      ''' </summary>
      Private Sub DragRotate()

            If m_nStep = 2 Then
                  ' Draw the line
                  OblanorInterface.OblanorSetGeoLine(m_ptP1, m_ptLast, True)
                  OblanorInterface.OblanorDraw()

                  Exit Sub
            End If

            If m_nStep = 3 Then

                  ' Puts the drag group's frame back to the global frame first. As a result, each
                  ' call rotates from the starting position by the whole of m_dLast, rather than
                  ' adding to the rotation applied by the previous call.
                  OblanorInterface.OblanorChangeGroupFrame(m_Scene.GetDragGroup, OblanorInterface.Frame3d.GLOB(), GDB_RT.LOC)

                  Dim bCcw As Boolean

                  ' For a point input, the angle is measured exactly as in ProcessRotate.
                  If m_bPnt3dVsDbl = True Then
                        bCcw = True
                        OblanorInterface.OblanorGetVectorRotation(m_ptP2 - m_ptP1, _
                                                          m_ptLast - m_ptP1, _
                                                          OblanorInterface.OblanorGetGridVersZ(),
                                                          m_dLast,
                                                          bCcw)

                  Else
                        ' For a typed angle, the reverse happens: m_ptLast is rebuilt by turning
                        ' the reference point P2 around P1 by m_dLast. The guide line drawn next
                        ' therefore shows the typed angle. The preview works in global coordinates
                        ' (GDB_RT.GLOB), unlike the grid coordinates used in ProcessRotate.
                        m_ptLast = m_ptP2
                        m_ptLast.Rotate(m_ptP1, OblanorInterface.OblanorGetGridVersZ(), m_dLast)
                  End If

                  ' redraw temp line for rotation
                  OblanorInterface.OblanorSetGeoLine(m_ptP1, m_ptLast, False)

                  ' Rotate the selected group.
                  OblanorInterface.OblanorRotate(m_Scene.GetDragGroup(), m_ptP1, OblanorInterface.OblanorGetGridVersZ(),
                            m_dLast, GDB_RT.GLOB)
                  OblanorInterface.OblanorDraw()
            End If

      End Sub

#End Region

#Region "Until Rotate3D"

      ''' <summary>
      ''' P1 and P2 define the rotation axis, and P3 is a reference point off that axis. Step 4
      ''' takes either an angle or a target point, measured around the axis. Rejected inputs return
      ''' False and leave m_nStep unchanged.
      ''' </summary>
      Private Function ProcessRotate3D() As Boolean

            Select Case m_nStep

                  Case 0 ' First step
                        If Not PrepareTransform(True, False) Then
                              Return False
                        End If

                        m_Scene.SetStatusSelPoint(False)
                        m_nStep = 1
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2411), _
                                                   OblanorInterface.OblanorMsg(2412), _
OblanorInterface.OblanorMsg(2001), False, False)
                        m_nInpType = IBT.TY_POINT3D

                        ' Set inputboxcheck
                        RaiseEvent SetInputBoxCheck(m_bLastTransfCheck)

                  Case 1 ' First point choosed

                        m_ptP1 = m_ptLast
                        ' P2 starts equal to P1 until step 2 stores the real second point.
                        m_ptP2 = m_ptP1
                        m_nStep = 2

                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()

                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2411), _
                                                   OblanorInterface.OblanorMsg(2413), _
OblanorInterface.OblanorMsg(2001), False, True)
                        m_nInpType = IBT.TY_POINT3D

                  Case 2 ' Second point choosed

                        ' If first point = second point gives error
                        If OblanorInterface.Point3d.SameApprox(m_ptP1, m_ptLast) Then
                              ' Coincident points define no axis, so the command stays at step 2.
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2051))
                              Return False
                        End If

                        RaiseEvent OutputInfo(Me, "")

                        m_ptP2 = m_ptLast
                        m_nStep = 3

                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()

                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2411), _
                                                   OblanorInterface.OblanorMsg(2414), _
OblanorInterface.OblanorMsg(2001), False, True)

                        m_nInpType = IBT.TY_POINT3D

                  Case 3 ' Rotate

                        ' The cross product of P1→P3 and P1→P2 is near zero when the third point
                        ' lies on the axis line, and then no angle can be measured around the
                        ' axis. Example: P1 (0,0,0), P2 (0,0,1) and P3 (0,0,5) are rejected, and
                        ' the command stays at step 3.
                        Dim vtMidAx As Vector3d = (m_ptLast - m_ptP1) ^ (m_ptP2 - m_ptP1)
                        If vtMidAx.IsSmall Then
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2052))
                              Return False
                        End If

                        RaiseEvent OutputInfo(Me, "")

                        m_ptP3 = m_ptLast
                        m_nStep = 4

                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()

                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2411), _
                                                   OblanorInterface.OblanorMsg(2415), _
OblanorInterface.OblanorMsg(2001), False, True)

                        m_nInpType = IBT.TY_DOUBLE_OR_POINT3d

                  Case 4 ' RotAx

                        m_Scene.ResetStatus(False)
                        ' The axis runs from P1 to P2, so its orientation sets the sense of
                        ' positive angles, both in the measured angle and in the rotation itself.
                        Dim RotAx As Vector3d = m_ptP2 - m_ptP1

                        ' The two input kinds are handled as in ProcessRotate. A point gives an
                        ' angle measured around RotAx into m_dLast. A typed angle gives m_ptLast
                        ' as P3 turned about the axis by that angle, which keeps m_ptLast
                        ' consistent with the angle that is applied.
                        If m_bPnt3dVsDbl = True Then
                              Dim bCcw As Boolean = True
                              OblanorInterface.OblanorGetVectorRotation(m_ptP3 - m_ptP1,
                                                                m_ptLast - m_ptP1,
                                                                RotAx,
                                                                m_dLast,
                                                                bCcw)
                        Else

                              m_ptLast = m_ptP3
                              m_ptLast.Rotate(m_ptP1, RotAx, m_dLast)
                        End If

                        EnableCommandLog()

                        If m_bLast Then
                              ' Rotate each selected object.
                              Dim nObj As Integer = OblanorInterface.OblanorGetFirstSelectedObj()
                              Do While nObj <> GDB_ID.NULL
                                    Dim nRotId As Integer = DoCopyPartLayerObj(nObj, True)
                                    ' Both the center and the axis are converted to grid
                                    ' coordinates to match GDB_RT.GRID.
                                    OblanorInterface.OblanorRotate(nRotId, m_ptP1.Loc(OblanorInterface.GDB_ID.GRID), _
RotAx.Loc(OblanorInterface.GDB_ID.GRID), m_dLast, GDB_RT.GRID)
                                    nObj = OblanorInterface.OblanorGetNextSelectedObj()
                              Loop
                        Else
                              ' Rotate the selected group.
                              OblanorInterface.OblanorRotate(OblanorInterface.GDB_ID.SEL, m_ptP1.Loc(OblanorInterface.GDB_ID.GRID), _
        RotAx.Loc(OblanorInterface.GDB_ID.GRID), m_dLast, GDB_RT.GRID)
                        End If

                        DisableCommandLog()
                        OblanorInterface.OblanorDraw()

                        ' Save check last state
                        m_bLastTransfCheck = m_bLast

                        m_nStep = 0
                        RaiseEvent UpdateUI(Me, True)

                  Case Else

                        m_nStep = 0
                        Return False
            End Select

            Return True
      End Function

      ''' <summary>
      ''' Previews ProcessRotate3D using the same step. Step 2 draws the axis line. Step 3 replaces
      ''' it with the triangle P1–P2–cursor, which shows the plane of the reference point. Step 4
      ''' turns the drag group about the P1→P2 axis.
      ''' </summary>
      Private Sub DragRotate3D()

            If m_nStep = 2 Then

                  ' Draw the line
                  OblanorInterface.OblanorSetGeoLine(m_ptP1, m_ptLast, True)
                  OblanorInterface.OblanorDraw()

                  Exit Sub
            End If

            If m_nStep = 3 Then

                  ' Removes the axis line drawn at step 2 before the triangle takes its place.
                  OblanorInterface.OblanorResetGeoLine(False)

                  ' Draw the Tria
                  OblanorInterface.OblanorSetGeoTria(m_ptP1, m_ptP2, m_ptLast, True)

                  OblanorInterface.OblanorDraw()

                  Exit Sub
            End If

            If m_nStep = 4 Then

                  ' Resetting the frame makes each call rotate by the full m_dLast from the
                  ' starting position, as in DragRotate.
                  OblanorInterface.OblanorChangeGroupFrame(m_Scene.GetDragGroup, OblanorInterface.Frame3d.GLOB(), GDB_RT.LOC)
                  Dim vtMidAx As Vector3d = m_ptP2 - m_ptP1

                  If m_bPnt3dVsDbl = True Then
                        Dim bCcw As Boolean = True
                        OblanorInterface.OblanorGetVectorRotation(m_ptP3 - m_ptP1,
                                                          m_ptLast - m_ptP1,
                                                          vtMidAx, m_dLast, bCcw)
                  Else
                        ' For a typed angle, m_ptLast is rebuilt from P3 so that the preview
                        ' triangle shows the typed rotation.
                        m_ptLast = m_ptP3
                        m_ptLast.Rotate(m_ptP1, vtMidAx, m_dLast)
                  End If

                  ' redraw temp trianer for rotation
                  OblanorInterface.OblanorSetGeoTria(m_ptP1, m_ptP2, m_ptLast, False)

                  ' Rotate the selected group.
                  OblanorInterface.OblanorRotate(m_Scene.GetDragGroup(), m_ptP1, vtMidAx,
                            m_dLast, GDB_RT.GLOB)
                  OblanorInterface.OblanorDraw()
            End If

      End Sub

#End Region

#Region "Until Mirror"

      ''' <summary>
      ''' The mirror plane contains the line P1→P2 and the grid Z direction. Step 1 takes the first
      ''' point, and step 2 takes the second point and mirrors. A rejected point returns False and
      ''' keeps step 2.
      ''' </summary>
      Private Function ProcessMirror() As Boolean

            Select Case m_nStep

                  Case 0 ' First step
                        If Not PrepareTransform(True, False) Then
                              Return False
                        End If

                        m_Scene.SetStatusSelPoint(False)
                        m_nStep = 1

                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2416), OblanorInterface.OblanorMsg(2417), _
OblanorInterface.OblanorMsg(2001), False, False)
                        m_nInpType = IBT.TY_POINT3D

                        ' Set inputboxcheck
                        RaiseEvent SetInputBoxCheck(m_bLastTransfCheck)

                  Case 1 ' First point choosed
                        m_ptP1 = m_ptLast
                        ' With P2 equal to P1, the first DragMirror call computes a zero undo
                        ' vector and skips the undo, because nothing has been mirrored yet.
                        m_ptP2 = m_ptP1
                        m_nStep = 2

                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2416), OblanorInterface.OblanorMsg(2418), _
OblanorInterface.OblanorMsg(2001), False, True)
                        m_nInpType = IBT.TY_POINT3D

                  Case 2 ' Second point choosed

                        ' If first = second gives error
                        If OblanorInterface.Point3d.SameApprox(m_ptP1, m_ptLast) Then
                              ' Coincident points give no line to mirror across, so the command
                              ' stays at step 2.
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2051))
                              Return False
                        End If

                        RaiseEvent OutputInfo(Me, "")

                        m_Scene.ResetStatus(False)

                        Dim vtMir As Vector3d
                        ' The normal of the mirror plane is the cross product of P1→P2 with grid
                        ' Z, so the plane contains both the picked line and the grid Z direction.
                        vtMir = (m_ptLast - m_ptP1) ^ OblanorInterface.OblanorGetGridVersZ()

                        ' Two points that differ only along grid Z pass SameApprox but give a
                        ' near-zero normal. In that case nothing is mirrored or logged, yet the
                        ' command still redraws and resets to step 0.
                        If vtMir.Len > 0.001 Then
                              EnableCommandLog()
                              If m_bLast Then
                                    ' Mirror each selected object.
                                    Dim nObj As Integer = OblanorInterface.OblanorGetFirstSelectedObj()
                                    Do While nObj <> GDB_ID.NULL
                                          ' Each object is mirrored through the id
                                          ' DoCopyPartLayerObj returns, with the point and normal
                                          ' in grid coordinates to match GDB_RT.GRID.
                                          OblanorInterface.OblanorMirror(DoCopyPartLayerObj(nObj, True),
                                 m_ptP1.Loc(OblanorInterface.GDB_ID.GRID),
                                 vtMir.Loc(OblanorInterface.GDB_ID.GRID),
                                 OblanorInterface.GDB_RT.GRID)

                                          nObj = OblanorInterface.OblanorGetNextSelectedObj()
                                    Loop
                              Else
                                    ' Mirror the selected group.
                                    OblanorInterface.OblanorMirror(OblanorInterface.GDB_ID.SEL,
                                m_ptP1.Loc(OblanorInterface.GDB_ID.GRID),
                                vtMir.Loc(OblanorInterface.GDB_ID.GRID),
                                OblanorInterface.GDB_RT.GRID)
                              End If
                              DisableCommandLog()
                        End If
                        OblanorInterface.OblanorDraw()

                        ' Save check last state
                        m_bLastTransfCheck = m_bLast

                        m_nStep = 0
                        RaiseEvent UpdateUI(Me, True)
                  Case Else
                        m_nStep = 0
                        Return False
            End Select
            Return True
      End Function

      ''' <summary>
      ''' Mirroring twice across the same plane restores the original. Each call therefore first
      ''' re-applies the mirror stored in m_ptP2 to undo it, then applies the mirror for m_ptLast,
      ''' and stores m_ptLast in m_ptP2. Example: if the previous call mirrored across a plane
      ''' through P1 and A, and the cursor is now at B, the A plane is applied again and then the B
      ''' plane.
      ''' </summary>
      Private Sub DragMirror()

            If m_nStep = 2 Then
                  ' Draw the line
                  OblanorInterface.OblanorSetGeoLine(m_ptP1, m_ptLast, True)

                  Dim vtMir As Vector3d = (m_ptP2 - m_ptP1) ^ OblanorInterface.OblanorGetGridVersZ()
                  If vtMir.Len > 0.001 Then
                        OblanorInterface.OblanorMirror(m_Scene.GetDragGroup(), m_ptP1, vtMir, GDB_RT.GLOB)
                  End If

                  vtMir = (m_ptLast - m_ptP1) ^ OblanorInterface.OblanorGetGridVersZ()
                  ' If the cursor is on P1, or directly above it along grid Z, the group is left
                  ' unmirrored and message 2051 is shown until the cursor moves away.
                  If vtMir.Len > 0.001 Then
                        OblanorInterface.OblanorMirror(m_Scene.GetDragGroup(), m_ptP1, vtMir, GDB_RT.GLOB)
                        RaiseEvent OutputInfo(Me, "")
                  Else
                        RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2051))
                  End If

                  ' This must run after both mirrors, whether or not the new one was applied. When
                  ' the new normal was too small, the next call's undo is skipped too, which
                  ' matches the group being left unmirrored.
                  m_ptP2 = m_ptLast

                  OblanorInterface.OblanorDraw()
            End If

      End Sub

#End Region

#Region "Until Mirror3D"

      ''' <summary>
      ''' P1, P2 and a third point define the mirror plane. Step 1 and step 2 take the first two
      ''' points, and step 3 takes the third point and mirrors. Rejected points return False and
      ''' keep the current step.
      ''' </summary>
      Private Function ProcessMirror3D() As Boolean

            Select Case m_nStep

                  Case 0 ' First step
                        If Not PrepareTransform(True, False) Then
                              Return False
                        End If

                        m_Scene.SetStatusSelPoint(False)
                        m_nStep = 1
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2421), OblanorInterface.OblanorMsg(2422), _
OblanorInterface.OblanorMsg(2001), False, False)
                        m_nInpType = IBT.TY_POINT3D

                        ' Set inputboxcheck
                        RaiseEvent SetInputBoxCheck(m_bLastTransfCheck)

                  Case 1 ' First point choosed

                        m_ptP1 = m_ptLast
                        m_ptP2 = m_ptP1
                        m_nStep = 2

                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2421), OblanorInterface.OblanorMsg(2423), _
OblanorInterface.OblanorMsg(2001), False, True)
                        m_nInpType = IBT.TY_POINT3D

                  Case 2 ' Second point choosed

                        ' If first = second gives error
                        If OblanorInterface.Point3d.SameApprox(m_ptP1, m_ptLast) Then
                              ' Coincident first and second points are rejected, and the command
                              ' stays at step 2.
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2051))
                              Return False
                        End If

                        RaiseEvent OutputInfo(Me, "")

                        m_ptP2 = m_ptLast
                        ' Setting m_ptP3 to P2 makes the first step-3 drag compute
                        ' (P2−P1)×(P2−P1), which is zero, so its undo mirror is skipped.
                        m_ptP3 = m_ptP2
                        m_nStep = 3

                        ' Enable rotate by dragging.
                        m_Scene.EnableDrag()
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2421), OblanorInterface.OblanorMsg(2424), _
OblanorInterface.OblanorMsg(2001), False, True)
                        m_nInpType = IBT.TY_POINT3D

                  Case 3 ' Third point choosed

                        ' This is the normal of the plane through P1, P2 and the third point. It
                        ' is near zero when the three points are collinear; that case is rejected
                        ' and the command stays at step 3.
                        Dim vtMir As Vector3d = (m_ptLast - m_ptP1) ^ (m_ptP2 - m_ptP1)

                        If vtMir.IsSmall Then
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2052))
                              Return False
                        End If

                        RaiseEvent OutputInfo(Me, "")
                        m_Scene.ResetStatus(False)
                        If Not vtMir.IsSmall Then
                              EnableCommandLog()
                              If m_bLast Then
                                    ' Mirror each selected object.
                                    Dim nObj As Integer = OblanorInterface.OblanorGetFirstSelectedObj()
                                    Do While nObj <> GDB_ID.NULL
                                          ' Each object is mirrored through the id
                                          ' DoCopyPartLayerObj returns. The plane point and normal
                                          ' are in grid coordinates.
                                          OblanorInterface.OblanorMirror(DoCopyPartLayerObj(nObj, True),
m_ptP1.Loc(OblanorInterface.GDB_ID.GRID),
vtMir.Loc(OblanorInterface.GDB_ID.GRID), OblanorInterface.GDB_RT.GRID)

                                          nObj = OblanorInterface.OblanorGetNextSelectedObj()
                                    Loop
                              Else
                                    ' Mirror the selected group.
                                    OblanorInterface.OblanorMirror(OblanorInterface.GDB_ID.SEL,
m_ptP1.Loc(OblanorInterface.GDB_ID.GRID),
vtMir.Loc(OblanorInterface.GDB_ID.GRID), OblanorInterface.GDB_RT.GRID)
                              End If
                              DisableCommandLog()
                        End If

                        OblanorInterface.OblanorDraw()

                        ' Save check last state
                        m_bLastTransfCheck = m_bLast

                        m_nStep = 0
                        RaiseEvent UpdateUI(Me, True)

                  Case Else

                        m_nStep = 0
                        Return False
            End Select

            Return True
      End Function

      ''' <summary>
      ''' Previews ProcessMirror3D. Step 2 shows the line P1–cursor. Step 3 shows the triangle
      ''' P1–P2–cursor and uses the same undo-then-apply scheme as DragMirror, with m_ptP3 holding
      ''' the third point of the mirror currently shown.
      ''' </summary>
      Private Sub DragMirror3D()

            If m_nStep = 2 Then
                  ' Draw the line
                  OblanorInterface.OblanorSetGeoLine(m_ptP1, m_ptLast, True)
                  Exit Sub
            End If

            If m_nStep = 3 Then

                  OblanorInterface.OblanorResetGeoLine(True)
                  ' Draw the Tria
                  OblanorInterface.OblanorSetGeoTria(m_ptP1, m_ptP2, m_ptLast, True)

                  ' Mirror the old group.
                  Dim vtMir As Vector3d = (m_ptP3 - m_ptP1) ^ (m_ptP2 - m_ptP1)
                  If vtMir.Len > 0.001 Then
                        OblanorInterface.OblanorMirror(m_Scene.GetDragGroup(), m_ptP1, vtMir, GDB_RT.GLOB)

                  End If

                  ' A cursor collinear with P1 and P2 gives a near-zero normal, so the group is
                  ' left unmirrored. m_ptP3 is still updated, so the next undo is skipped too.
                  vtMir = (m_ptLast - m_ptP1) ^ (m_ptP2 - m_ptP1)
                  If vtMir.Len > 0.001 Then
                        ' Mirror the new group.
                        OblanorInterface.OblanorMirror(m_Scene.GetDragGroup(), m_ptP1, vtMir, GDB_RT.GLOB)
                  End If

                  m_ptP3 = m_ptLast

                  OblanorInterface.OblanorDraw()

                  Exit Sub
            End If

      End Sub

#End Region

#Region "Until Scale"


      ''' <summary>
      ''' Step 1 takes the scale center and switches to numeric input. Step 2 applies the same
      ''' factor on all three axes about that center. A factor below 0.001 returns False and keeps
      ''' step 2.
      ''' </summary>
      Private Function ProcessScale() As Boolean

            Select Case m_nStep

                  Case 0 ' First step
                        If Not PrepareTransform(True, False) Then
                              Return False
                        End If

                        m_Scene.SetStatusSelPoint(False)
                        m_nStep = 1
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2426), OblanorInterface.OblanorMsg(2427), _
OblanorInterface.OblanorMsg(2001), False, False)
                        m_nInpType = IBT.TY_POINT3D

                        ' Set inputboxcheck
                        RaiseEvent SetInputBoxCheck(m_bLastTransfCheck)

                  Case 1 ' First point choosed
                        m_ptP1 = m_ptLast

                        ' Both values restart at 1 on every command. The first preview ratio
                        ' m_dLast/m_dPrev is therefore taken against the unscaled group, and the
                        ' input box starts at 1.
                        m_dPrev = 1
                        m_dLast = 1

                        m_nStep = 2
                        m_Scene.SetStatusNull()
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2426), OblanorInterface.OblanorMsg(2428), _
OblanorInterface.OblanorMsg(2001), False, True)

                        m_nInpType = IBT.TY_DOUBLE
                        SetInputBoxDouble(m_dLast, False)
                  Case 2

                        ' Factors below 0.001, including negative ones, are refused, and the
                        ' command stays at step 2.
                        If m_dLast < 0.001 Then
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2053))
                              Return False
                        End If

                        RaiseEvent OutputInfo(Me, "")

                        m_Scene.ResetStatus(False)
                        EnableCommandLog()

                        If m_bLast Then
                              Dim nObj As Integer = OblanorInterface.OblanorGetFirstSelectedObj()
                              Do While nObj <> GDB_ID.NULL
                                    ' The scale frame is placed at P1 in grid coordinates, with
                                    ' the same factor on X, Y and Z.
                                    OblanorInterface.OblanorScale(DoCopyPartLayerObj(nObj, True),
                                                  New Frame3d(m_ptP1.Loc(OblanorInterface.GDB_ID.GRID)),
                    m_dLast, m_dLast, m_dLast, OblanorInterface.GDB_RT.GRID)

                                    nObj = OblanorInterface.OblanorGetNextSelectedObj()
                              Loop
                        Else
                              ' Scale the selected group.
                              OblanorInterface.OblanorScale(OblanorInterface.GDB_ID.SEL,
                     New Frame3d(m_ptP1.Loc(OblanorInterface.GDB_ID.GRID)),
                     m_dLast, m_dLast, m_dLast, OblanorInterface.GDB_RT.GRID)
                        End If

                        DisableCommandLog()
                        OblanorInterface.OblanorDraw()

                        ' Save check last state
                        m_bLastTransfCheck = m_bLast

                        m_nStep = 0
                        RaiseEvent UpdateUI(Me, True)

                  Case Else
                        m_nStep = 0
                        Return False
            End Select

            Return True
      End Function

      ''' <summary>
      ''' Scales the drag group by the ratio of the new factor to the last factor it applied.
      ''' Example: the preview is at 2× and the box now reads 3, so the coefficient is 1.5, which
      ''' brings the group to 3× of the original. m_dPrev then becomes 3.
      ''' </summary>
      Private Sub DragScale()

            If m_nStep = 2 Then

                  ' An invalid factor exits before m_dPrev changes, so the preview stays at the
                  ' last valid factor and the next ratio is still taken from it.
                  If m_dLast < 0.001 Then
                        RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2053))
                        Exit Sub
                  End If

                  RaiseEvent OutputInfo(Me, "")
                  ' The grid frame is moved to P1, so scaling follows the grid's axes about the
                  ' picked center.
                  Dim FrMod As New Frame3d(OblanorInterface.OblanorGetGridFrame())
                  FrMod.ChangeOrigin(m_ptP1)
                  Dim dCoeff As Double = (m_dLast / m_dPrev)
                  OblanorInterface.OblanorScale(m_Scene.GetDragGroup, FrMod, dCoeff, dCoeff, dCoeff, GDB_RT.GLOB)
                  m_dPrev = m_dLast
                  OblanorInterface.OblanorDraw()

            End If

      End Sub

#End Region

#Region "Until Scale3D"

      ''' <summary>
      ''' Scales about P1 with separate factors along the grid axes. Step 1 takes the center and
      ''' switches to a three-number input, and step 2 applies the factors. Invalid triples return
      ''' False and keep step 2.
      ''' </summary>
      Private Function ProcessScale3D() As Boolean

            Select Case m_nStep

                  Case 0 ' First step
                        If Not PrepareTransform(True, False) Then
                              Return False
                        End If

                        m_Scene.SetStatusSelPoint(False)
                        m_nStep = 1
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2431), OblanorInterface.OblanorMsg(2432), _
OblanorInterface.OblanorMsg(2001), False, False)
                        m_nInpType = IBT.TY_POINT3D

                        ' Set inputboxcheck
                        RaiseEvent SetInputBoxCheck(m_bLastTransfCheck)

                  Case 1 ' First point choosed

                        m_ptP1 = m_ptLast
                        m_d3Prev(0) = 1 ' si..resettano ad ogni comando
                        m_d3Prev(1) = 1 ' altrimenti se l'utente comanda andando in una maniera
                        m_d3Prev(2) = 1 ' e poi lo fa andare in un'altra (x>y diventa x<y) fallisce lo scale
                        ' valori iniziali dello double3
                        m_d3Last(0) = 1
                        m_d3Last(1) = 1
                        m_d3Last(2) = 1

                        m_nStep = 2
                        m_Scene.SetStatusNull()
                        ' Drag is turned off here; the preview is driven only by the typed triple.
                        m_Scene.DisableDrag()
                        RaiseEvent PrepareInputBox(OblanorInterface.OblanorMsg(2431), OblanorInterface.OblanorMsg(2433), _
OblanorInterface.OblanorMsg(2001), False, True)
                        m_nInpType = IBT.TY_3DOUBLE

                        ' Shows the starting triple (1,1,1) in the input box.
                        SetInputBox3Double(m_d3Last)

                  Case 2

                        ' No factor may be negative, and at most one may be below 0.001. Examples:
                        ' (0,1,1) is accepted and flattens along X; (0,0,1) is rejected; (2,−1,1)
                        ' is rejected.
                        If m_d3Last(0) < 0 Or m_d3Last(1) < 0 Or m_d3Last(2) < 0 _
                              Or ( ( m_d3Last(0) < 0.001 ) And ( m_d3Last(1) < 0.001 ) ) Or _
                                                 ( ( m_d3Last(0) < 0.001 ) And ( m_d3Last(2) < 0.001 ) ) Or _
                                                 ( ( m_d3Last(1) < 0.001 ) And ( m_d3Last(2) < 0.001 ) ) Then
                              RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2054))
                              Return False
                        End If

                        RaiseEvent OutputInfo(Me, "")

                        m_Scene.ResetStatus(False)
                        EnableCommandLog()

                        If m_bLast Then
                              Dim nObj As Integer = OblanorInterface.OblanorGetFirstSelectedObj()
                              Do While nObj <> GDB_ID.NULL
                                    OblanorInterface.OblanorScale(DoCopyPartLayerObj(nObj, True),
                                                New Frame3d(m_ptP1.Loc(OblanorInterface.GDB_ID.GRID)),
                    m_d3Last(0), m_d3Last(1), m_d3Last(2), OblanorInterface.GDB_RT.GRID)

                                    nObj = OblanorInterface.OblanorGetNextSelectedObj()
                              Loop
                        Else
                              ' Scale the selected group.
                              If Not OblanorInterface.OblanorScale(OblanorInterface.GDB_ID.SEL,
                     New Frame3d(m_ptP1.Loc(OblanorInterface.GDB_ID.GRID)),
                     m_d3Last(0), m_d3Last(1), m_d3Last(2), OblanorInterface.GDB_RT.GRID) Then
                                    MessageBox.Show(OblanorInterface.OblanorMsg(2055),
                                          OblanorInterface.OblanorMsg(2003), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                              End If
                        End If
                        DisableCommandLog()
                        OblanorInterface.OblanorDraw()

                        ' Save check last state
                        m_bLastTransfCheck = m_bLast


                        m_nStep = 0
                        RaiseEvent UpdateUI(Me, True)

                  Case Else
                        m_nStep = 0
                        Return False
            End Select

            Return True

      End Function

      ''' <summary>
      ''' Previews ProcessScale3D with per-axis ratios, as DragScale does. It can also recover a
      ''' drag group that has been flattened, or left invalid by a failed scale.
      ''' </summary>
      Private Sub DragScale3D()

            If m_nStep = 2 Then

                  If m_d3Last(0) < 0 Or m_d3Last(1) < 0 Or m_d3Last(2) < 0 _
                     Or ( ( m_d3Last(0) < 0.001 ) And ( m_d3Last(1) < 0.001 ) ) Or _
                                        ( ( m_d3Last(0) < 0.001 ) And ( m_d3Last(2) < 0.001 ) ) Or _
                                        ( ( m_d3Last(1) < 0.001 ) And ( m_d3Last(2) < 0.001 ) ) Then
                        RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2054))
                        Exit Sub
                  End If

                  RaiseEvent OutputInfo(Me, "")

                  ' A previous factor below 0.001 cannot be divided by to return to another size.
                  ' This covers an accepted near-zero axis, or the zeros set after a failed scale.
                  ' The drag group is therefore erased, rebuilt by PrepareTransform and the
                  ' previous factors reset to 1, so the next coefficients are taken from the
                  ' unscaled group. Example: previous (0,1,1), new (2,1,1) gives a rebuild and
                  ' then coefficients (2,1,1).
                  If m_d3Prev(0) < 0.001 Or m_d3Prev(1) < 0.001 Or m_d3Prev(2) < 0.001 Then
                        m_Scene.EraseDragGroup()
                        PrepareTransform( True, False )
                        ' Resetto a 1 il vettore m_d3Prev, cos' faccio scalare solo
                        ' la parte diversa (diventata minore di 0.001)
                        m_d3Prev(0) = 1
                        m_d3Prev(1) = 1
                        m_d3Prev(2) = 1
                  End If

                  Dim FrMod As New Frame3d(OblanorInterface.OblanorGetGridFrame())
                  FrMod.ChangeOrigin(m_ptP1)

                  ' Each axis gets new÷previous. Example: previous (1,2,1) and new (2,4,0.5) give
                  ' coefficients (2,2,0.5).
                  Dim d3ScaleCoeff() As Double = New Double(2) {}
                  d3ScaleCoeff(0) = m_d3Last(0) / m_d3Prev(0)
                  d3ScaleCoeff(1) = m_d3Last(1) / m_d3Prev(1)
                  d3ScaleCoeff(2) = m_d3Last(2) / m_d3Prev(2)

                  ' On success, the applied factors become the new baseline. On failure, the
                  ' baseline is set to zeros, which makes the next valid call rebuild the drag
                  ' group before scaling.
                  If OblanorInterface.OblanorScale(m_Scene.GetDragGroup, FrMod, d3ScaleCoeff(0),
                                               d3ScaleCoeff(1), d3ScaleCoeff(2), GDB_RT.GLOB) Then
                        m_d3Prev(0) = m_d3Last(0)
                        m_d3Prev(1) = m_d3Last(1)
                        m_d3Prev(2) = m_d3Last(2)
                  Else
                        RaiseEvent OutputInfo(Me, OblanorInterface.OblanorMsg(2055))
                        m_d3Prev(0) = 0
                        m_d3Prev(1) = 0
                        m_d3Prev(2) = 0
                  End If
                  OblanorInterface.OblanorDraw()

            End If

      End Sub

#End Region

#End Region

End Class
