Imports OblanorGeomKernel
Imports OblanorInterface

Partial Public Class Controller

    ' Eventi

    ' Variabili generiche

    ' Variabili per i comandi

    ' Comando SURFACE: Boolean
    Private Function ProcessMergeSurf() As Boolean
        ' verifico nessun comando interattivo aggiuntivo in corso
        If m_nStep <> 0 Then
            ' A nonzero step means another interactive command is still running, so this command
            ' does not start.
            Return False
        End If
        ' ciclo sugli oggetti selezionati
        Dim nCount As Integer = 0
        ' The array is sized to every selected object, but only meshes are stored, so only the
        ' first nCount slots are filled and nCount is passed with it. With no mesh selected,
        ' nCount is 0.
        Dim nSurf(OblanorGetSelectedObjCount - 1) As Integer
        Dim nId As Integer = OblanorGetFirstSelectedObj()
        While nId <> GDB_ID.NULL
            Dim nType As GDB_TY = OblanorGetType(nId)
            If nType = GDB_TY.SRF_MESH Then
                nSurf(nCount) = nId
                nCount += 1
            End If
            nId = OblanorGetNextSelectedObj()
        End While
        EnableCommandLog()
        ' Up to 10 meshes are joined by sewing; more than 10 are joined from their triangles
        ' instead.
        If nCount <= 10 Then
            OblanorCreateSurfTmBySewing(GetCurrLayer, nCount, nSurf, True)
        Else
            OblanorCreateSurfTmByTriangles(GetCurrLayer, nCount, nSurf, True)
        End If
        DisableCommandLog()
        ' riporto la scena in stato normale
        m_Scene.ResetStatus(True)
        ' resetto step interno
        m_nStep = 0
        ' notifico le modifiche ai DataManager
        RaiseEvent UpdateUI(Me, True)
        Return True
    End Function

    ' Comando SURFACE: Explode
    Private Function ProcessExplodeSurf() As Boolean
        ' verifico nessun comando interattivo aggiuntivo in corso
        If m_nStep <> 0 Then
            Return False
        End If
        Dim nId As Integer
        Dim nPrev As Integer
        EnableCommandLog()
        nId = OblanorGetFirstSelectedObj()
        While nId <> GDB_ID.NULL
            ' The next selected id is read before the current object is exploded, and the walk
            ' advances from that saved value; keep this order, because the explode runs between
            ' the two reads.
            nPrev = OblanorGetNextSelectedObj()
            Dim nType As GDB_TY = OblanorGetType(nId)
            ' Meshes and SRF_FRGN surfaces are split into facets, and VOL_ZMAP volumes into
            ' chunks; other selected objects are skipped.
            If nType = GDB_TY.SRF_MESH OrElse nType = GDB_TY.SRF_FRGN Then
                Dim nFacets As Integer
                OblanorExplodeSurface(nId, nFacets)
            ElseIf nType = GDB_TY.VOL_ZMAP Then
                Dim nChunks As Integer
                ' The number of chunks returned is not used.
                OblanorExplodeVolume(nId, nChunks)
            End If
            nId = nPrev
        End While
        DisableCommandLog()
        ' riporto la scena in stato normale
        m_Scene.ResetStatus(True)
        ' resetto step interno
        m_nStep = 0
        ' notifico le modifiche ai DataManager
        RaiseEvent UpdateUI(Me, True)
        Return True
    End Function

    ' Comando SURFACE: Approx
    Private Function ProcessApproxSurf() As Boolean
        ' Step 0 checks the selection and asks for the tolerance, and step 1 commits it; any other
        ' step resets to 0 and fails.
        Select Case m_nStep
        Case 0
            ' verifico sia stata selezionata una superficie (sempre ultima selezionata)
            Dim nId As Integer = OblanorGetLastSelectedObj()
            Dim nType As Integer = OblanorGetType(nId)
            ' Only mesh, Bezier and SRF_FRGN surfaces can be approximated; the last selected
            ' object is the one used.
            If nType <> GDB_TY.SRF_MESH AndAlso nType <> GDB_TY.SRF_BEZ AndAlso nType <> GDB_TY.SRF_FRGN Then
                Return False
            End If
            ' verifico layer corrente
            If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                Return False
            End If
            ' incremento step interno
            m_nStep = 1
            ' preparo la scena
            m_Scene.SetStatusNull()
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("APPROX SURFACE", _
                                       "Insert Tolerance", _
                                       OblanorMsg(2001), _
                                       False, _
                                       True)
            m_nInpType = IBT.TY_DOUBLE
            ' imposto il dato visibile
            SetInputBoxDouble(m_dStmEps, False)

        Case 1
            ' recupero ID
            Dim nId As Integer = OblanorGetLastSelectedObj()
            ' genero nuova superficie
            EnableCommandLog()
            ' creo copia se richiesto
            If m_bLast Then
                nId = OblanorCopy(nId, nId, GDB_POS.AFTER)
            End If
            OblanorApproxSurface(nId, m_dLast)
            DisableCommandLog()
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(True)
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        ' An unexpected step resets the state machine so the next call starts from step 0.
        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    ' Drag Comando SURFACE: Approx
    Private Function DragApproxSurf() As Boolean
        ' The preview empties the drag group, then approximates a copy added to that group, so the
        ' selected surface is unchanged until step 1.
        If m_nStep = 1 Then
            ' svuoto gruppo temporaneo di drag
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            ' recupero l'oggetto selezionato
            Dim nId As Integer = OblanorGetLastSelectedObj()
            ' applico approx temporaneamente
            OblanorApproxSurface(m_Scene.AddToDragGroup(nId), m_dLast)
            ' rigenero la vista
            OblanorDraw()
        End If
        ' The drag handlers always return False.
        Return False
    End Function

    Private Function ProcessInvertSurf() As Boolean
        ' verifico nessun comando interattivo in corso
        If m_nStep <> 0 Then
            Return False
        End If
        ' invert della superfice
        EnableCommandLog()
        OblanorInvertSurface(GDB_ID.SEL)
        DisableCommandLog()
        ' riporto la scena in stato normale
        m_Scene.ResetStatus(True)
        ' resetto step interno
        m_nStep = 0
        ' notifico le modifiche ai DataManager
        RaiseEvent UpdateUI(Me, False)
        Return True
    End Function

    ' Comando SURFACE: MoveSurfVertex
    Private Function ProcessMoveSurfVertex() As Boolean
        Select Case m_nStep

        Case 0
            ' eseguo comando restituisce FALSE
            If Not PrepareTransform(True, False) Then
                Return False
            End If
            ' mostro il punto della selezione
            m_Scene.SetStatusSelPoint(False)
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("MOVE SURFACE VERTEX", OblanorMsg(2403), "", False, False)
            m_nInpType = IBT.TY_POINT3D

        Case 1
            ' memorizzo le coordinate appena ricevute
            m_ptP1 = m_ptLast
            ' incremento step interno
            m_nStep = 2
            ' attivo il drag
            m_Scene.EnableDrag()
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("MOVE SURFACE VERTEX", OblanorMsg(2404), "", False, True)
            SetInputBoxPoint3d(m_ptLast)
            m_nInpType = IBT.TY_POINT3D

        Case 2
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(False)
            EnableCommandLog()
            Dim nElem, nVert As Integer
            Dim ptP As Point3d
            Dim nVertAlt As Integer
            Dim ptPAlt As Point3d
            OblanorGetLastSelInfo(nElem, nVert, ptP)
            ' The vertex moved is the one nearest the picked point, looked up again here; the
            ' vertex index returned by the selection info is not used.
            OblanorSurfTmGetNearestVertex(nElem, ptP, 0, nVertAlt, ptPAlt)
            ' The new vertex position is the nearest vertex plus the displacement from the first
            ' to the last point; for example, a vertex at (10,0,0) with P1 (0,0,0) and last point
            ' (2,3,0) goes to (12,3,0).
            OblanorSurfTmMoveVertex(nElem, nVertAlt, (ptPAlt + (m_ptLast - m_ptP1)).Loc(GDB_ID.GRID), GDB_RT.GRID, True)
            DisableCommandLog()
            OblanorDraw()
            ' ultimo utilizzo di transformazione
            m_bLastTransfCheck = m_bLast
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    Private Function DragMoveSurfVertex() As Boolean
        If m_nStep = 2 Then
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nElem, nVert As Integer
            Dim ptP As Point3d
            OblanorGetLastSelInfo(nElem, nVert, ptP)
            Dim nVertAlt As Integer
            Dim ptPAlt As Point3d
            OblanorSurfTmGetNearestVertex(nElem, ptP, 0, nVertAlt, ptPAlt)
            ' The preview moves the vertex on a copy placed in the drag group, so the selected
            ' surface stays unchanged until step 2 commits; the line from P1 to the current point
            ' shows the displacement.
            OblanorSurfTmMoveVertex(OblanorCopyGlob(nElem, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nVertAlt, ptPAlt + (m_ptLast - m_ptP1), GDB_RT.GLOB, True)
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
            OblanorDraw()
        End If
        Return False
    End Function

    ' Comando GENERIC MODIFY: MoveSurfFacet
    Private Function ProcessMoveSurfFacet() As Boolean
        Select Case m_nStep

        Case 0
            ' eseguo comando restituisce FALSE
            If Not PrepareTransform(True, False) Then
                Return False
            End If
            ' mostro il punto della selezione
            m_Scene.SetStatusSelPoint(False)
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("MOVE SURFACE FACET", OblanorMsg(2403), "", False, False)
            m_nInpType = IBT.TY_POINT3D

        Case 1
            ' memorizzo le coordinate appena ricevute
            m_ptP1 = m_ptLast
            ' incremento step interno
            m_nStep = 2
            ' attivo il drag
            m_Scene.EnableDrag()
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("MOVE SURFACE FACET", OblanorMsg(2404), "", False, True)
            SetInputBoxPoint3d(m_ptLast)
            m_nInpType = IBT.TY_POINT3D

        Case 2
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(False)
            EnableCommandLog()
            Dim nElem, nTria As Integer
            Dim ptP As Point3d
            OblanorGetLastSelInfo(nElem, nTria, ptP)
            ' The selection reports a triangle index, and the facet that owns that triangle is the
            ' one moved.
            Dim nFacet As Integer = OblanorSurfTmFacetFromTria(nElem, nTria)
            ' Only the displacement from the first to the last point is passed, not a target
            ' position; P1 (1,1,0) and last point (4,1,0) shift the facet by (3,0,0).
            OblanorSurfTmMoveFacet(nElem, nFacet, (m_ptLast - m_ptP1).Loc(GDB_ID.GRID), GDB_RT.GRID, True)
            DisableCommandLog()
            OblanorDraw()
            ' ultimo utilizzo di transformazione
            m_bLastTransfCheck = m_bLast
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    Private Function DragMoveSurfFacet() As Boolean
        If m_nStep = 2 Then
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nElem, nTria As Integer
            Dim ptP As Point3d
            OblanorGetLastSelInfo(nElem, nTria, ptP)
            Dim nFacet As Integer = OblanorSurfTmFacetFromTria(nElem, nTria)
            ' The preview moves the facet on a copy in the drag group, and the line drawn from P1
            ' to the current point shows the displacement.
            OblanorSurfTmMoveFacet(OblanorCopyGlob(nElem, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nFacet, m_ptLast - m_ptP1, GDB_RT.GLOB, True)
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
            OblanorDraw()
        End If
        Return False
    End Function

    Private Function ProcessExtractSurfLoops() As Boolean
        ' verifico nessun comando interattivo in corso
        If m_nStep <> 0 Then
            Return False
        End If
        ' verifico layer corrente
        If GetCurrLayer() = -1 Then
            Return False
        End If
        ' eseguo il comando
        EnableCommandLog()
        Dim nId As Integer = OblanorGetLastSelectedObj()
        ' Types other than SRF_FRGN, mesh and Bezier are ignored, but the command still ends
        ' normally.
        If OblanorGetType(nId) = GDB_TY.SRF_FRGN Then
            ' Loops are extracted for every chunk; a surface with no chunks produces nothing.
            For i As Integer = 0 To OblanorSurfFrChunkCount(nId) - 1
                Dim n As Integer = 0
                OblanorExtractSurfFrChunkLoops(nId, i, GetCurrLayer(), n)
            Next
        ElseIf OblanorGetType(nId) = GDB_TY.SRF_MESH Then
            Dim n As Integer = 0
            OblanorExtractSurfTmLoops(nId, GetCurrLayer(), n)
        ElseIf OblanorGetType(nId) = GDB_TY.SRF_BEZ Then
            Dim n As Integer = 0
            OblanorExtractSurfBezierLoops(nId, GetCurrLayer(), n)
        End If
        DisableCommandLog()
        ' riporto la scena in stato normale
        m_Scene.ResetStatus(True)
        ' resetto step interno
        m_nStep = 0
        ' notifico le modifiche ai DataManager
        RaiseEvent UpdateUI(Me, True)
        ' fine comando
        Return True
    End Function

    Private Function ProcessExtractSurfFacetLoops() As Boolean
        ' verifico nessun comando interattivo in corso
        If m_nStep <> 0 Then
            Return False
        End If
        ' verifico layer corrente
        If GetCurrLayer() = -1 Then
            Return False
        End If
        ' eseguo il comando
        EnableCommandLog()
        Dim nElem, nPart As Integer
        Dim ptP As Point3d
        OblanorGetLastSelInfo(nElem, nPart, ptP)
        ' For SRF_FRGN the selected part index is used directly as the chunk index; for meshes it
        ' is converted to a facet first.
        If OblanorGetType(nElem) = GDB_TY.SRF_FRGN Then
            Dim n As Integer = 0
            OblanorExtractSurfFrChunkLoops(nElem, nPart, GetCurrLayer(), n)
        ElseIf OblanorGetType(nElem) = GDB_TY.SRF_MESH Then
            Dim nFacet As Integer = OblanorSurfTmFacetFromTria(nElem, nPart)
            ' A negative facet index means no facet was found for the picked triangle, so nothing
            ' is extracted.
            If nFacet >= 0 Then
                Dim n As Integer = 0
                OblanorExtractSurfTmFacetLoops(nElem, nFacet, GetCurrLayer(), n)
            End If
        End If
        DisableCommandLog()
        ' riporto la scena in stato normale
        m_Scene.ResetStatus(True)
        ' resetto step interno
        m_nStep = 0
        ' notifico le modifiche ai DataManager
        RaiseEvent UpdateUI(Me, True)
        ' fine comando
        Return True
    End Function

    ' Comando SURFACE: SurfTmToTriangles
    Private Function ProcessSurfTmToTriangles() As Boolean
        ' verifico nessun comando interattivo aggiuntivo in corso
        If m_nStep <> 0 Then
            Return False
        End If
        ' ciclo sugli oggetti selezionati
        Dim nPrev As Integer
        EnableCommandLog()
        Dim nId As Integer = OblanorGetFirstSelectedObj()
        While nId <> GDB_ID.NULL
            ' The next selected id is fetched before the mesh is split, and the loop advances from
            ' that saved value, the same pattern the explode command uses.
            nPrev = OblanorGetNextSelectedObj()
            If OblanorGetType(nId) = GDB_TY.SRF_MESH Then
                Dim nTriasMade As Integer
                OblanorSurfTmToTriangles(nId, nTriasMade)
            End If
            nId = nPrev
        End While
        DisableCommandLog()
        ' riporto la scena in stato normale
        m_Scene.ResetStatus(True)
        ' resetto step interno
        m_nStep = 0
        ' notifico le modifiche ai DataManager
        RaiseEvent UpdateUI(Me, True)
        Return True
    End Function

    ' Comando SURFACE: Extract Facet
    Private Function ProcessExtractSurfFacet() As Boolean
        ' verifico nessun comando interattivo in corso
        If m_nStep <> 0 Then
            Return False
        End If
        ' verifico layer corrente
        If GetCurrLayer() = -1 Then
            Return False
        End If
        ' eseguo il comando
        EnableCommandLog()
        Dim nElem, nPart As Integer
        Dim ptP As Point3d
        OblanorGetLastSelInfo(nElem, nPart, ptP)
        If OblanorGetType(nElem) = GDB_TY.SRF_MESH Then
            Dim nFacet As Integer = OblanorSurfTmFacetFromTria(nElem, nPart)
            ' A negative facet index skips the extraction.
            If nFacet >= 0 Then
                Dim nCopy As Integer = OblanorCopySurfTmFacet(nElem, nFacet, GetCurrLayer())
                ' The facet is removed only after its copy was created, so a failed copy leaves
                ' the surface whole rather than losing the facet.
                If nCopy <> GDB_ID.NULL Then
                    OblanorSurfTmRemoveFacet(nElem, nFacet)
                    ' The extracted facet copy is drawn with alpha 80.
                    OblanorSetAlpha(nCopy, 80)
                End If
            End If
        End If
        DisableCommandLog()
        ' riporto la scena in stato normale
        m_Scene.ResetStatus(True)
        ' resetto step interno
        m_nStep = 0
        ' notifico le modifiche ai DataManager
        RaiseEvent UpdateUI(Me, True)
        ' fine comando
        Return True
    End Function

    ' Comando SOLID: Add Surf
    Private Function ProcessSolidAddSurf() As Boolean
        Select Case m_nStep

        Case 0
            ' verifico layer corrente
            If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                Return False
            End If
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("SOLID ADD SURF", "", "", False, False)
            m_nInpType = IBT.TY_NULL
            ' mostro anteprima
            OblanorDisableModified()
            ' The first preview is drawn between DisableModified and EnableModified; keep the
            ' enable call after the preview so the two calls stay paired.
            DragSolidAddSurf()
            OblanorEnableModified()

        Case 1
            EnableCommandLog()
            ' The object selected before the last one is the surface that receives the result; the
            ' last one is the tool.
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            ' Only a pair of the same kind is combined; a mixed or unsupported pair leaves both
            ' objects untouched, although the command log, scene reset and UI update still run.
            If OblanorGetType(nPrev) = GDB_TY.SRF_FRGN And OblanorGetType(nLast) = GDB_TY.SRF_FRGN Then
                OblanorSurfFrAdd(nPrev, nLast)
                ' The tool surface is always erased after a union; subtract and intersect erase it
                ' only when the check is set.
                OblanorErase(nLast)
            ElseIf OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                OblanorSurfTmAdd(nPrev, nLast, False)
                OblanorErase(nLast)
            End If
            DisableCommandLog()
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(True)
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    Private Sub DragSolidAddSurf()
        If m_nStep = 1 Then
            ' svuoto gruppo temporaneo di drag
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_FRGN And OblanorGetType(nLast) = GDB_TY.SRF_FRGN Then
                ' The preview applies the union to a copy of the first surface in the drag group;
                ' the second surface is only read and is not erased here.
                OblanorSurfFrAdd(OblanorCopyGlob(nPrev, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nLast)
            ElseIf OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                OblanorSurfTmAdd(OblanorCopyGlob(nPrev, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nLast, False)
            End If
            ' rigenero la vista
            OblanorDraw()
        End If
    End Sub

    ' Comando SOLID: Subtract Surf
    Private Function ProcessSolidSubtractSurf() As Boolean
        Select Case m_nStep

        Case 0
            ' verifico layer corrente
            If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                Return False
            End If
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("SOLID SUBTRACT SURF", "", "Erase tool", False, True)
            ' The check is restored from the last boolean command so the choice carries over.
            RaiseEvent SetInputBoxCheck(m_bLastBooleanCheck)
            m_nInpType = IBT.TY_NULL
            ' mostro anteprima
            OblanorDisableModified()
            DragSolidSubtractSurf()
            OblanorEnableModified()

        Case 1
            EnableCommandLog()
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_FRGN And OblanorGetType(nLast) = GDB_TY.SRF_FRGN Then
                OblanorSurfFrSubtract(nPrev, nLast)
                ' The tool surface is erased only when the Erase tool check is set.
                If m_bLast Then
                    OblanorErase(nLast)
                End If
            ElseIf OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                OblanorSurfTmSubtract(nPrev, nLast, False)
                If m_bLast Then
                    OblanorErase(nLast)
                End If
            End If
            DisableCommandLog()
            ' ultimo utilizzo del check
            m_bLastBooleanCheck = m_bLast
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(True)
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    Private Sub DragSolidSubtractSurf()
        If m_nStep = 1 Then
            ' svuoto gruppo temporaneo di drag
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_FRGN And OblanorGetType(nLast) = GDB_TY.SRF_FRGN Then
                ' The preview subtracts from a copy of the first surface, so neither selected
                ' surface changes until step 1 commits.
                OblanorSurfFrSubtract(OblanorCopyGlob(nPrev, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nLast)
            ElseIf OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                OblanorSurfTmSubtract(OblanorCopyGlob(nPrev, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nLast, False)
            End If
            ' rigenero la vista
            OblanorDraw()
        End If
    End Sub

    ' Comando SOLID: Intersect Surf
    Private Function ProcessSolidIntersectSurf() As Boolean
        Select Case m_nStep

        Case 0
            ' verifico layer corrente
            If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                Return False
            End If
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("SOLID INTERSECT SURF", "", "Erase original", False, True)
            RaiseEvent SetInputBoxCheck(m_bLastBooleanCheck)
            m_nInpType = IBT.TY_NULL
            ' mostro anteprima
            OblanorDisableModified()
            DragSolidIntersectSurf()
            OblanorEnableModified()

        Case 1
            EnableCommandLog()
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_FRGN And OblanorGetType(nLast) = GDB_TY.SRF_FRGN Then
                OblanorSurfFrIntersect(nPrev, nLast)
                ' The second surface is erased only when the check is set.
                If m_bLast Then
                    OblanorErase(nLast)
                End If
            ElseIf OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                OblanorSurfTmIntersect(nPrev, nLast, False)
                If m_bLast Then
                    OblanorErase(nLast)
                End If
            End If
            DisableCommandLog()
            ' ultimo utilizzo del check
            m_bLastBooleanCheck = m_bLast
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(True)
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    Private Sub DragSolidIntersectSurf()
        If m_nStep = 1 Then
            ' svuoto gruppo temporaneo di drag
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_FRGN And OblanorGetType(nLast) = GDB_TY.SRF_FRGN Then
                ' The preview intersects a copy of the first surface; the erase option is not
                ' applied in the preview.
                OblanorSurfFrIntersect(OblanorCopyGlob(nPrev, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nLast)
            ElseIf OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                OblanorSurfTmIntersect(OblanorCopyGlob(nPrev, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nLast, False)
            End If
            ' rigenero la vista
            OblanorDraw()
        End If
    End Sub

    ' Comando SURFACE: Intersect Surf Surf
    Private Function ProcessIntersectSurfSurf() As Boolean
        ' These are output values for the intersection call; the command does not read them.
        Dim nFirstId, nCurves, nPoints As Integer
        Select Case m_nStep

        Case 0
            ' verifico layer corrente
            If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                Return False
            End If
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("INTERSECT SURF", "", "", False, True)
            ' mostro anteprima
            OblanorDisableModified()
            DragIntersectSurfSurf()
            OblanorEnableModified()

        Case 1
            EnableCommandLog()
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                ' The curves are created in the current layer; the first id and the curve and
                ' point counts that come back are not used.
                OblanorSurfTmSurfTmInters(nPrev, nLast, GetCurrLayer(), 0.02, nFirstId, nCurves, nPoints)
            End If
            DisableCommandLog()
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(True)
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    Private Sub DragIntersectSurfSurf()
        Dim nLast, nPrev, nFirstId, nCurves, nPoints As Integer
        If m_nStep = 1 Then
            ' svuoto gruppo temporaneo di drag
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            nLast = OblanorGetLastSelectedObj()
            nPrev = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                ' The preview creates the intersection curves in the drag group with the same 0.02
                ' value the commit uses, so the preview matches the committed result.
                OblanorSurfTmSurfTmInters(nPrev, nLast, m_Scene.GetDragGroup(), 0.02, nFirstId, nCurves, nPoints)
            End If
            ' rigenero la vista
            OblanorDraw()
        End If
    End Sub

    ' Comando SURFACE: Cut Surf Surf
    Private Function ProcessCutSurfSurf() As Boolean
        Select Case m_nStep

        Case 0
            ' verifico layer corrente
            If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                Return False
            End If
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("CUT SURF", "", "Accept On", False, True)
            ' The Accept On check is restored from the previous cut.
            RaiseEvent SetInputBoxCheck(m_bLastAcceptOnCheck)
            ' mostro anteprima
            OblanorDisableModified()
            DragCutSurfSurf()
            OblanorEnableModified()

        Case 1
            EnableCommandLog()
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                ' The cut result is kept according to m_bLast, the Accept On check.
                OblanorSurfTmCut(nPrev, nLast, True, m_bLast)
            End If
            DisableCommandLog()
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(True)
            ' ultimo utilizzo del check
            m_bLastAcceptOnCheck = m_bLast
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function

    Private Sub DragCutSurfSurf()
        If m_nStep = 1 Then
            ' svuoto gruppo temporaneo di drag
            OblanorEmptyGroup(m_Scene.GetDragGroup())
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            If OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                ' The preview cuts a copy of the first mesh, passing the same Accept On value that
                ' the commit uses.
                OblanorSurfTmCut(OblanorCopyGlob(nPrev, m_Scene.GetDragGroup, GDB_POS.LAST_SON), nLast, True, m_bLast)
            End If
            ' rigenero la vista
            OblanorDraw()
        End If
    End Sub

    ' Comando SURFACE: Trim Surf With Curve
    Private Function ProcessCutSurfTmWithCurve() As Boolean
        Select Case m_nStep

        Case 0
            ' verifico layer corrente
            If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then
                Return False
            End If
            ' incremento step interno
            m_nStep = 1
            ' preparo la richiesta dell'input
            RaiseEvent PrepareInputBox("TRIM SURF WITH CURVE", "", "Invert Curve", True, True)
            RaiseEvent SetInputBoxCheck(m_bLastBooleanCheck)
            ' The combo entries are added in this order: delete first, keep second.
            RaiseEvent AddInputBoxCombo("Delete trim curve", True)
            RaiseEvent AddInputBoxCombo("Keep trim curve", False)
            ' mostro anteprima
            OblanorDisableModified()
            DragTrimSurfTmWithCurve()
            OblanorEnableModified()

        Case 1
            EnableCommandLog()
            Dim nLast As Integer = OblanorGetLastSelectedObj()
            Dim nPrev As Integer = OblanorGetPrevSelectedObj()
            ' Either selection order is accepted; the mesh is always passed first and the curve
            ' second.
            If OblanorGetType(nPrev) = GDB_TY.SRF_MESH And OblanorGetType(nLast) = GDB_TY.CRV_COMPO Then
                OblanorCutSurfTmClosedCurve(nPrev, nLast, False)
                ' When m_nLast is 0 the curve is erased; the combo entries are added in
                ' delete-then-keep order, so keep that order aligned with this test.
                If m_nLast = 0 Then
                    OblanorErase(nLast)
                End If
            ElseIf OblanorGetType(nPrev) = GDB_TY.CRV_COMPO And OblanorGetType(nLast) = GDB_TY.SRF_MESH Then
                OblanorCutSurfTmClosedCurve(nLast, nPrev, False)
                If m_nLast = 0 Then
                    OblanorErase(nPrev)
                End If
            End If
            DisableCommandLog()
            ' ultimo utilizzo del check
            m_bLastBooleanCheck = m_bLast
            ' riporto la scena in stato normale
            m_Scene.ResetStatus(True)
            ' resetto step interno
            m_nStep = 0
            ' notifico le modifiche ai DataManager
            RaiseEvent UpdateUI(Me, True)

        Case Else
            ' resetto step interno
            m_nStep = 0
            Return False
        End Select

        Return True
    End Function
    End Class
