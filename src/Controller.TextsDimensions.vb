' Interactive drawing commands for a polygon built on one side, plain text, text with a direction
' and a font, and linear, aligned and angular dimensions, each run as a step machine over the
' shared m_nStep counter. Each Process function is called once per confirmed input. It copies the
' value just entered (m_ptLast, m_sLast, m_dLast, m_nLast or m_bLast) into a dedicated field and
' raises PrepareInputBox for the next prompt. On its last step it creates the entity on the
' current layer and resets m_nStep to 0. The matching Drag routine reads the same fields and step
' to rebuild a preview in the scene's drag group.
Option Strict Off
Option Explicit On

Imports OblanorInterface

Imports System.Windows.Forms
Imports OblanorBase

Partial Public Class Controller

#Region "    Interface Events"
    ' Richiesta di preparazione del pannello di Input
    ' Richiesta di settare il Check dell'input box
    ' Richiesta di aggiungere Stringa al combo box
    ' Comunicazione di eventuale aggiornamento dell'UI
#End Region


    ' gestione input

    ' gestione font disponibili

    ' Polygon Side
    Private Function ProcessPolygonSide() As Boolean

        ' m_nStep is both the prompt index and the value the Drag routine switches on; each Case
        ' consumes the input of the previous prompt, then advances the counter.
        Select Case m_nStep
            Case 0
                ' verifica corretta corrente
                If GetCurrLayer() = -1 Or Not (m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_nStep = 1
                ' inizializzazione
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("POLYGON SIDE", "Insert Side Nbr", "", False, False)
                ' m_nLast serves as the side count in this command; it is preset to 3, and step 3
                ' and the drag preview use whatever m_nLast holds by then.
                m_nInpType = IBT.TY_INTEGER
                m_nLast = 3
                SetInputBoxInteger(m_nLast)

            Case 1
                ' Point selection is switched on only after the side count, because step 0 runs
                ' with a null status for the integer prompt.
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 2
                ' prepara InputBox
                RaiseEvent PrepareInputBox("POLYGON SIDE", "Insert Side Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

            Case 2
                ' The start point is copied out of m_ptLast, because later steps and the preview
                ' reuse m_ptLast for the moving end point.
                m_ptP1 = m_ptLast
                m_nStep = 3
                ' prepara InputBox
                RaiseEvent PrepareInputBox("POLYGON SIDE", "Insert Side End Point", "", False, True)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptLast)

            Case 3
                ' Only the committing call below sits between EnableCommandLog and
                ' DisableCommandLog; the preview in DragPolygonSide creates its polygon without
                ' that bracket.
                m_Scene.ResetStatus(False)
                ' Abilita Print Log Comando
                EnableCommandLog()
                ' Both points are converted into the grid frame with Loc and passed with
                ' GDB_RT.GRID as the reference.
                OblanorCreatePolygonFromSide(GetCurrLayer(), m_nLast, m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
                ' Disabilita Print Log Comando
                DisableCommandLog()
                OblanorDraw()
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            ' Any other step value aborts: the counter is reset so the next call starts again from
            ' the layer check.
            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True

    End Function

    Private Sub DragPolygonSide()

        ' The preview exists only at step 3, once the start point is fixed; m_ptLast supplies the
        ' moving end point.
        If m_nStep = 3 Then
            ' The group's first entity is erased before recreating, so the drag group holds one
            ' preview polygon at a time instead of accumulating copies.
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            OblanorCreatePolygonFromSide(m_Scene.GetDragGroup(), m_nLast, m_ptP1.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
            OblanorDraw()
        End If

    End Sub

    ' Text
    Private Function ProcessText() As Boolean

        Select Case m_nStep
            Case 0
                ' verifica corretta corrente
                If GetCurrLayer() = -1 Or Not (m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                ' prepara InputBox
                RaiseEvent PrepareInputBox("TEXT", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

            Case 1
                m_ptP1 = m_ptLast
                m_nStep = 2
                ' Status goes null because the next input is a string, not a picked point.
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("TEXT", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                m_sLast = String.Empty

            Case 2
                ' DragText runs while m_nStep is still 2, so the preview is rebuilt with the typed
                ' text at the last used height. It must come before the step changes. Keep
                ' OblanorDisableModified and OblanorEnableModified paired around it.
                OblanorDisableModified()
                DragText()
                OblanorEnableModified()
                m_nStep = 3
                ' inizializzazione
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("TEXT", "Insert Height", "", False, True)
                m_nInpType = IBT.TY_LENGTH
                ' The height prompt is prefilled with m_dLastTextH, the height stored by the last
                ' committed text, so consecutive texts share a default.
                m_dLast = m_dLastTextH
                SetInputBoxDouble(m_dLast, True)

            Case 3
                m_Scene.ResetStatus(False)
                ' Abilita Print Log Comando
                EnableCommandLog()
                OblanorCreateText(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_sLast, m_dLast, GDB_RT.GRID)
                ' Disabilita Print Log Comando
                DisableCommandLog()
                OblanorDraw()
                ' m_dLastTextH is written only on commit, here and in ProcessTextPlus, so the
                ' stored default always comes from a created text.
                m_dLastTextH = m_dLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            Case Else
                m_nStep = 0
                Return False

        End Select
        Return True

    End Function

    Private Sub DragText()

        ' At step 2 the typed text is previewed at the remembered height m_dLastTextH; at step 3
        ' m_dLast, the height being entered, takes its place.
        If m_nStep = 2 Then
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            OblanorCreateText(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_sLast, m_dLastTextH, GDB_RT.GRID)
            OblanorDraw()
        ElseIf m_nStep = 3 Then
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            OblanorCreateText(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_sLast, m_dLast, GDB_RT.GRID)
            OblanorDraw()
        End If

    End Sub

    ' Text Plus
    Private Function ProcessTextPlus() As Boolean

        ' TEXT+ adds a direction point to the plain text sequence and, at the height prompt, a
        ' font combo and an italic check.
        Select Case m_nStep
            Case 0
                ' verifica corretta corrente
                If GetCurrLayer() = -1 Or Not (m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                ' inizializzazione
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                ' prepara InputBox
                RaiseEvent PrepareInputBox("TEXT+", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

            Case 1
                m_ptP1 = m_ptLast
                m_nStep = 2
                ' prepara InputBox
                RaiseEvent PrepareInputBox("TEXT+", "Insert Dir Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' The direction prompt is prefilled 10 units along +X from the start point, so
                ' accepting the default gives a nonzero direction.
                SetInputBoxPoint3d(m_ptP1 + New Vector3d(10, 0, 0))

            Case 2
                m_ptP2 = m_ptLast
                ' A direction point that coincides with the start would give a zero direction
                ' vector, so it is pushed 10 units along X; e.g. P1 = P2 = (2,3,0) becomes P2 =
                ' (12,3,0).
                If Point3d.SameApprox(m_ptP1, m_ptP2) Then m_ptP2.x += 10
                m_nStep = 3
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("TEXT+", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                m_sLast = String.Empty

            Case 3
                ' Unlike ProcessText, the height prompt here also carries an Italic check box,
                ' passed as its label and enabled flag.
                m_nStep = 4
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("TEXT+", "Insert Height", "Italic", True, True)
                m_nInpType = IBT.TY_LENGTH
                m_dLast = m_dLastTextH
                SetInputBoxDouble(m_dLast, True)
                ' m_bLast is reset to False and pushed to the check box, so each TEXT+ starts
                ' non-italic.
                m_bLast = False
                RaiseEvent SetInputBoxCheck(m_bLast)
                ' carico elenco dei Font disponibili
                LoadFonts()
                ' sDefFont is filled by reference by OblanorGetDefaultFont and picks which combo
                ' entry is preselected.
                Dim sDefFont As String = String.Empty
                OblanorGetDefaultFont(sDefFont)
                ' Each loaded font is offered in the combo, flagged as selected when its name
                ' equals the default font ignoring case; with no match, no entry is flagged.
                For i As Integer = 0 To m_sFonts.Count - 1
                    Dim bSel As Boolean = String.Compare(CStr(m_sFonts(i)), sDefFont, True) = 0
                    RaiseEvent AddInputBoxCombo(CStr(m_sFonts(i)), bSel)
                Next
            Case 4
                m_Scene.ResetStatus(False)
                ' verifica font corrente
                Dim sFont As String = String.Empty
                ' m_nLast is read as the chosen font's index into m_sFonts; an index outside the
                ' list leaves sFont empty, the same font argument the step 3 preview passes.
                If m_nLast >= 0 And m_nLast < m_sFonts.Count Then _
                    sFont = CStr(m_sFonts(m_nLast))
                ' Calcolo angoli
                Dim vtDir As Vector3d = (m_ptP2 - m_ptP1).Loc(GDB_ID.GRID)
                Dim dXAng As Double, dYAng As Double, dZAng As Double
                ' Only the third angle from ToSpherical is passed to OblanorCreateTextEx; the
                ' other two are not used.
                vtDir.ToSpherical(dXAng, dYAng, dZAng)
                ' Abilita Print Log Comando
                EnableCommandLog()
                ' Of the three angles from ToSpherical of the grid-local direction, dZAng is
                ' passed as the text's angle; start point, text, font, italic flag and height
                ' complete the call.
                OblanorCreateTextEx(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), dZAng, m_sLast, sFont, m_bLast, m_dLast, GDB_RT.GRID)
                ' Disabilita Print Log Comando
                DisableCommandLog()
                OblanorDraw()
                m_dLastTextH = m_dLast
                m_nStep = 0
                RaiseEvent UpdateUI(Me, True)

            Case Else
                m_nStep = 0
                Return False
        End Select
        Return True

    End Function

    Private Sub DragTextPlus()

        ' Step 2 draws only a rubber line to the moving point; the text preview starts at step 3,
        ' once the direction is fixed.
        If m_nStep = 2 Then
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
        ElseIf m_nStep = 3 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim vtDir As Vector3d = (m_ptP2 - m_ptP1).Loc(GDB_ID.GRID)
            Dim dXAng As Double, dYAng As Double, dZAng As Double
            vtDir.ToSpherical(dXAng, dYAng, dZAng)
            ' Until the height prompt, the preview uses an empty font, no italics and the
            ' remembered height m_dLastTextH.
            OblanorCreateTextEx(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), dZAng, m_sLast, "", False, m_dLastTextH, GDB_RT.GRID)
            OblanorDraw()
        ElseIf m_nStep = 4 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            ' verifica font corrente
            Dim sFont As String = String.Empty
            ' At step 4 the preview mirrors the commit in ProcessTextPlus, with the current font
            ' index, italic flag and typed height.
            If m_nLast >= 0 And m_nLast < m_sFonts.Count Then _
                sFont = CStr(m_sFonts(m_nLast))
            ' Calcolo angoli
            Dim vtDir As Vector3d = (m_ptP2 - m_ptP1).Loc(GDB_ID.GRID)
            Dim dXAng As Double, dYAng As Double, dZAng As Double
            vtDir.ToSpherical(dXAng, dYAng, dZAng)
            OblanorCreateTextEx(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), dZAng, m_sLast, sFont, m_bLast, m_dLast, GDB_RT.GRID)
            OblanorDraw()
        End If

    End Sub

    ' Linear Dimension
    Private Function ProcessLinearDimension() As Boolean

        ' Start, end and text point are collected, then the text; the dimension type is derived
        ' from the text point by CalcLinearDimensionType at commit.
        Select Case m_nStep
            Case 0
                ' verifica corretta corrente
                If GetCurrLayer() = -1 Or Not (m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                ' prepara InputBox
                RaiseEvent PrepareInputBox("LINEAR DIMENSION", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

            Case 1
                m_ptP1 = m_ptLast
                m_nStep = 2
                ' prepara InputBox
                RaiseEvent PrepareInputBox("LINEAR DIMENSION", "Insert End Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' The default end point lies 10 units along +X from the start, so the prompt opens
                ' on a distinct position.
                SetInputBoxPoint3d(m_ptP1 + New Vector3d(10, 0, 0))

            Case 2
                m_ptP2 = m_ptLast
                m_nStep = 3
                ' prepara InputBox
                RaiseEvent PrepareInputBox("LINEAR DIMENSION", "Insert Text Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' The text point default is offset 10 units along +X from the end point in the
                ' same way.
                SetInputBoxPoint3d(m_ptP2 + New Vector3d(10, 0, 0))

            Case 3
                m_ptP3 = m_ptLast
                m_nStep = 4
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("LINEAR DIMENSION", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                ' The text prompt is prefilled with "<>", the same text the step 3 preview uses
                ' before any text is entered.
                m_sLast = "<>"
                SetInputBoxString(m_sLast)

            Case 4
                m_Scene.ResetStatus(False)
                ' Abilita Print Log Comando
                EnableCommandLog()
                ' Adatto punto per dimensioni non verticali
                Dim ptP3 As Point3d = AdjustPointForDimension(m_ptP3)
                ' Calcolo tipo dimensione
                CalcLinearDimensionType(ptP3)

                ' The adjusted text point both sets m_nLinDimType and is passed as the text
                ' position; P1 and P2 are passed as entered.
                OblanorCreateLinearDimension(GetCurrLayer(), m_nLinDimType, m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), ptP3.Loc(GDB_ID.GRID), m_sLast, GDB_RT.GRID)
                ' Disabilita Print Log Comando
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

    Private Sub DragLinearDimension()
        ' Step 2 draws a rubber line from the start point; steps 3 and 4 keep that line fixed
        ' between P1 and P2 and rebuild the dimension in the drag group.
        If m_nStep = 2 Then
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
        ElseIf m_nStep = 3 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            ' Adatto punto per dimensioni non verticali
            Dim ptP3 As Point3d = AdjustPointForDimension(m_ptLast)
            ' Calcolo tipo dimensione
            CalcLinearDimensionType(m_ptLast)
            OblanorCreateLinearDimension(m_Scene.GetDragGroup(), m_nLinDimType, m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), ptP3.Loc(GDB_ID.GRID), "<>", GDB_RT.GRID)
            OblanorDraw()
        ElseIf m_nStep = 4 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            ' Adatto punto per dimensioni non verticali
            Dim ptP3 As Point3d = AdjustPointForDimension(m_ptP3)
            ' Calcolo tipo dimensione
            CalcLinearDimensionType(ptP3)
            ' At step 4 the text point is fixed in m_ptP3, so the preview matches what
            ' ProcessLinearDimension will create with the typed text.
            OblanorCreateLinearDimension(m_Scene.GetDragGroup(), m_nLinDimType, m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), ptP3.Loc(GDB_ID.GRID), m_sLast, GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub

    ''' <summary>
    ''' Sets m_nLinDimType from grid-local P1, P2 and the text point: 0 for coincident points, 1
    ''' when P1 and P2 share Y within 0.001, 2 when they share X within 0.001.
    ''' </summary>
    Private Sub CalcLinearDimensionType(ByVal ptText As Point3d)
        Dim ptP1 As Point3d = m_ptP1.Loc(GDB_ID.GRID)
        Dim ptP2 As Point3d = m_ptP2.Loc(GDB_ID.GRID)
        If Point3d.SameApprox(ptP1, ptP2) Then
            m_nLinDimType = 0
        ElseIf Math.Abs(ptP1.y - ptP2.y) < 0.001 Then
            m_nLinDimType = 1
        ElseIf Math.Abs(ptP1.x - ptP2.x) < 0.001 Then
            m_nLinDimType = 2
        Else
            ' For a slanted pair the text point decides; e.g. with P1 (0,0) and P2 (10,5), text
            ' (5,8) has X inside (0,10) and Y at or above 5, giving 1, while text (15,2) has Y
            ' inside (0,5), giving 2.
            Dim ptT As Point3d = ptText.Loc(GDB_ID.GRID)
            Dim dMinX As Double = Math.Min(ptP1.x, ptP2.x)
            Dim dMaxX As Double = Math.Max(ptP1.x, ptP2.x)
            Dim dMinY As Double = Math.Min(ptP1.y, ptP2.y)
            Dim dMaxY As Double = Math.Max(ptP1.y, ptP2.y)
            ' A text point matching neither test, e.g. (15,8) or (5,2) for the pair above, returns
            ' with m_nLinDimType unchanged, so the value from the previous call stays in effect.
            If ptT.x > dMinX And ptT.x < dMaxX Then
                If ptT.y <= dMinY Or ptT.y >= dMaxY Then
                    m_nLinDimType = 1
                    Return
                End If
            ElseIf ptT.y > dMinY And ptT.y < dMaxY Then
                m_nLinDimType = 2
                Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shifts a point by a vector along the current view direction whose grid-local Z equals P1's
    ''' Z; when P1 already lies on the grid plane (|z| &lt; 0.001) the point is returned as is.
    ''' </summary>
    Private Function AdjustPointForDimension(ByVal ptP As Point3d) As Point3d
        ' Adatto punto per dimensioni non verticali
        Dim ptP1 As Point3d = m_ptP1.Loc(GDB_ID.GRID)
        If Math.Abs(ptP1.z) < 0.001 Then
            Return ptP
        Else
            ' Calcolo vettore locale corrispondente al globale parallelo a Z
            Dim dAng1 As Double, dAng2 As Double
            ' The two view angles are turned into a unit view vector by FromSpherical and then
            ' expressed in the grid frame.
            OblanorGetGenericView(dAng1, dAng2)
            Dim vtV As Vector3d = Vector3d.FromSpherical(1, dAng1, dAng2)
            vtV = vtV.Loc(GDB_ID.GRID)
            ' Scaling by P1.z / vtV.z makes the vector's local Z equal P1.z; e.g. local view (0,
            ' 0.6, 0.8) with P1.z = 4 gives (0, 3, 4), which is converted back to global before
            ' being added.
            Dim vtN As Vector3d = (ptP1.z * vtV / vtV.z).Glob(GDB_ID.GRID)
            Return ptP + vtN
        End If
    End Function

    ' Aligned Dimension
    Private Function ProcessAlignedDimension() As Boolean

        ' Repeats the linear sequence without type selection or point adjustment; the three points
        ' go straight to OblanorCreateAlignedDimension.
        Select Case m_nStep
            Case 0
                ' verifica corretta corrente
                If GetCurrLayer() = -1 Or Not (m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ALIGNED DIMENSION", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

            Case 1
                m_ptP1 = m_ptLast
                m_nStep = 2
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ALIGNED DIMENSION", "Insert End Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptP1 + New Vector3d(10, 0, 0))

            Case 2
                m_ptP2 = m_ptLast
                m_nStep = 3
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ALIGNED DIMENSION", "Insert Text Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptP2 + New Vector3d(10, 0, 0))

            Case 3
                m_ptP3 = m_ptLast
                m_nStep = 4
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ALIGNED DIMENSION", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                m_sLast = "<>"
                SetInputBoxString(m_sLast)

            Case 4
                m_Scene.ResetStatus(False)
                ' Abilita Print Log Comando
                EnableCommandLog()
                OblanorCreateAlignedDimension(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_ptP3.Loc(GDB_ID.GRID), m_sLast, GDB_RT.GRID)
                ' Disabilita Print Log Comando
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

    Private Sub DragAlignedDimension()
        ' As in DragLinearDimension, step 3 previews with m_ptLast as the text point and "<>" as
        ' text, and step 4 switches to the stored m_ptP3 and typed text.
        If m_nStep = 2 Then
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
        ElseIf m_nStep = 3 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            OblanorCreateAlignedDimension(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_ptLast.Loc(GDB_ID.GRID), "<>", GDB_RT.GRID)
            OblanorDraw()
        ElseIf m_nStep = 4 Then
            OblanorSetGeoLine(m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            OblanorCreateAlignedDimension(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_ptP3.Loc(GDB_ID.GRID), m_sLast, GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub

    ' Angular Dimension
    Private Function ProcessAngularDimension() As Boolean

        ' The vertex comes first, kept in m_ptV, then the two side points, the text point and the
        ' text, so this command runs one step longer than the other dimensions.
        Select Case m_nStep
            Case 0
                ' verifica corretta corrente
                If GetCurrLayer() = -1 Or Not (m_Scene.CreateDragGroup()) Then
                    Return False
                End If
                ' inizializzazione
                m_Scene.SetStatusSelPoint(False)
                m_nStep = 1
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION", "Insert Vertex", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptCont)

            Case 1
                m_ptV = m_ptLast
                m_nStep = 2
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION", "Insert Start Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptV + New Vector3d(10, 0, 0))

            Case 2
                m_ptP1 = m_ptLast
                m_nStep = 3
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION", "Insert End Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                ' The end point default is built 10 units along +X from P1, not from the vertex.
                SetInputBoxPoint3d(m_ptP1 + New Vector3d(10, 0, 0))

            Case 3
                m_ptP2 = m_ptLast
                m_nStep = 4
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION", "Insert Text Point", "", False, False)
                m_nInpType = IBT.TY_POINT3D
                SetInputBoxPoint3d(m_ptP2 + New Vector3d(10, 0, 0))

            Case 4
                m_ptP3 = m_ptLast
                m_nStep = 5
                m_Scene.SetStatusNull()
                ' prepara InputBox
                RaiseEvent PrepareInputBox("ANGULAR DIMENSION", "Insert Text", "", False, True)
                m_nInpType = IBT.TY_STRING
                m_sLast = "<>"
                SetInputBoxString(m_sLast)

            Case 5
                m_Scene.ResetStatus(False)
                ' Abilita Print Log Comando
                EnableCommandLog()
                ' Here the text point is used as picked; only the step 4 drag preview substitutes
                ' a fallback for it.
                OblanorCreateAngularDimension(GetCurrLayer(), m_ptV.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_ptP3.Loc(GDB_ID.GRID), m_sLast, GDB_RT.GRID)
                ' Disabilita Print Log Comando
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

    Private Sub DragAngularDimension()
        ' Step 2 shows the vertex-to-start line; from step 3 the line is cleared and a triangle
        ' through the vertex, the start and the moving or fixed end point outlines the angle.
        If m_nStep = 2 Then
            OblanorSetGeoLine(m_ptV, m_ptLast, True)
        ElseIf m_nStep = 3 Then
            OblanorResetGeoLine(False)
            OblanorSetGeoTria(m_ptV, m_ptP1, m_ptLast, True)
        ElseIf m_nStep = 4 Then
            OblanorResetGeoLine(False)
            OblanorSetGeoTria(m_ptV, m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            Dim ptP3 As Point3d = m_ptLast
            ' While the text point sits on P1, P2 or the vertex, the preview uses Point3d.Media of
            ' P1 and P2 at 0.5 instead; m_ptLast itself is not changed, so ProcessAngularDimension
            ' still stores the picked point.
            If AreSamePointApprox(ptP3, m_ptP1) OrElse AreSamePointApprox(ptP3, m_ptP2) OrElse AreSamePointApprox(ptP3, m_ptV) Then
                ptP3 = Point3d.Media(m_ptP1, m_ptP2, 0.5)
            End If
            OblanorCreateAngularDimension(m_Scene.GetDragGroup(), m_ptV.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), ptP3.Loc(GDB_ID.GRID), "<>", GDB_RT.GRID)
            OblanorDraw()
        ElseIf m_nStep = 5 Then
            OblanorResetGeoLine(False)
            OblanorSetGeoTria(m_ptV, m_ptP1, m_ptP2, True)
            OblanorErase(OblanorGetFirstInGroup(m_Scene.GetDragGroup()))
            ' Step 5 previews with the stored m_ptP3 and the typed text, the same arguments the
            ' commit in ProcessAngularDimension uses.
            OblanorCreateAngularDimension(m_Scene.GetDragGroup(), m_ptV.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), m_ptP2.Loc(GDB_ID.GRID), m_ptP3.Loc(GDB_ID.GRID), m_sLast, GDB_RT.GRID)
            OblanorDraw()
        End If
    End Sub

End Class
