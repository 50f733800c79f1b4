Imports OblanorInterface

Partial Public Class Controller

#Region " Private Events "
#End Region

	'----------------------------------------------------------------------------
	' riferimenti alla scena
	'----------------------------------------------------------------------------

	' comando nuovo da eseguire
	' stato di avanzamento
	' creazione di curve composite
	' dati per strings
	' punto 1
	' 1° dato
	' dato ausiliario
	' ultimo dato inserito
	' dati per inserzione linee
	' punto di continuazione
	' direzione di continuazione
	' distanza tra i punti di un LinePDL
	' tipo di dato atteso

	''' <summary>
	''' Top-level groups are parts and groups whose parent is top-level are layers. Deeper groups
	''' are rejected, and any non-group object is selected on its own.
	''' </summary>
	Private Function ProcessSelectPartLayerObj() As Boolean

		' solo al primo step
		If m_nStep <> 0 Then Return False
		' se parte
		If OblanorGetType(m_nLast) = GDB_TY.GROUP Then
			' se parte
			If OblanorGetParent(m_nLast) = 0 Then
				' Only the library call is logged as a command.
				EnableCommandLog()
				Dim bOk As Boolean = OblanorSelectPartObjs(m_nLast)
				DisableCommandLog()
				If bOk = False Then Return False
				' se layer
			ElseIf OblanorGetParent(OblanorGetParent(m_nLast)) = 0 Then
				EnableCommandLog()
				Dim bOk As Boolean = OblanorSelectLayerObjs(m_nLast)
				DisableCommandLog()
				If bOk = False Then Return False
				' se errore
			Else
				Return False
			End If
		Else
			EnableCommandLog()
			Dim bOk As Boolean = OblanorSelectObj(m_nLast)
			DisableCommandLog()
			If bOk = False Then Return False
		End If
		RaiseEvent UpdateUI(Me, False)
		OblanorDraw()
		Return True

	End Function

	Private Function ProcessDeselectPartLayerObj() As Boolean

		' solo al primo step
		If m_nStep <> 0 Then Return False
		' se parte
		If OblanorGetType(m_nLast) = GDB_TY.GROUP Then
			' se parte
			If OblanorGetParent(m_nLast) = 0 Then
				EnableCommandLog()
				Dim bOk As Boolean = OblanorDeselectPartObjs(m_nLast)
				DisableCommandLog()
				If bOk = False Then Return False
				' se layer
			ElseIf OblanorGetParent(OblanorGetParent(m_nLast)) = 0 Then
				EnableCommandLog()
				Dim bOk As Boolean = OblanorDeselectLayerObjs(m_nLast)
				DisableCommandLog()
				If bOk = False Then Return False
				' se errore
			Else
				Return False
			End If
		Else
			EnableCommandLog()
			Dim bOk As Boolean = OblanorDeselectObj(m_nLast)
			DisableCommandLog()
			If bOk = False Then Return False
		End If
		RaiseEvent UpdateUI(Me, False)
		OblanorDraw()
		Return True

	End Function

	Private Function ProcessRelocatePartLayerObj() As Boolean

		' solo al primo step
		If m_nStep <> 0 Then Return False
		' determino gruppo padre e posizione
		Dim nParentGrp As Integer = -1
		' An element already inside the target goes AFTER its last child. Otherwise it becomes
		' LAST_SON. Either way it ends up last in the target.
		Dim nPos As GDB_POS = GDB_POS.LAST_SON
		' se parte
		If OblanorGetType(m_nLast) = GDB_TY.GROUP Then
			' se parte
			If OblanorGetParent(m_nLast) = 0 Then
				' A part is relocated after the last item at the root.
				nParentGrp = OblanorGetLastInGroup(0)
				nPos = GDB_POS.AFTER
				' se layer
			ElseIf OblanorGetParent(OblanorGetParent(m_nLast)) = 0 Then
				nParentGrp = OblanorGetCurrPart()
				If OblanorGetParent(m_nLast) = nParentGrp Then
					nParentGrp = OblanorGetLastInGroup(nParentGrp)
					nPos = GDB_POS.AFTER
				End If
				' altrimenti
			Else
				Return False
			End If
			' altrimenti oggetto
		Else
			nParentGrp = OblanorGetCurrLayer()
			If OblanorGetParent(m_nLast) = nParentGrp Then
				nParentGrp = OblanorGetLastInGroup(nParentGrp)
				nPos = GDB_POS.AFTER
			End If
		End If
		EnableCommandLog()
		OblanorRelocateGlob(m_nLast, nParentGrp, nPos)
		DisableCommandLog()
		RaiseEvent UpdateUI(Me, True)
		OblanorDraw()
		Return True

	End Function

	''' <summary>
	''' Parts are copied to the root, layers to the current part and objects to the current layer. A
	''' group that is neither a part nor a layer is copied only when bEnabGroup is set; otherwise -1
	''' is returned.
	''' </summary>
	Private Function DoCopyPartLayerObj(ByVal nId As Integer, Optional ByVal bEnabGroup As Boolean = False) As Integer

		Dim nOutId As Integer = -1
		' se parte
		If OblanorIsPart(nId) Then
			nOutId = OblanorCopyGlob(nId, 0, GDB_POS.LAST_SON)
			' se layer
		ElseIf OblanorIsLayer(nId) Then
			nOutId = OblanorCopyGlob(nId, OblanorGetCurrPart(), GDB_POS.LAST_SON)
			' altrimenti oggetto
		ElseIf bEnabGroup OrElse OblanorGetType(nId) <> GDB_TY.GROUP Then
			nOutId = OblanorCopyGlob(nId, OblanorGetCurrLayer(), GDB_POS.LAST_SON)
		End If
		Return nOutId

	End Function

	Private Function ProcessCopyPartLayerObj() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				' seleziono l'elemento, o suo contenuto se gruppo o layer
				EnableCommandLog()
				OblanorDeselectAll()
				DisableCommandLog()
				Dim bRes As Boolean = True
				If OblanorIsPart(m_nLast) Then
					bRes = OblanorSelectPartObjs(m_nLast)
				ElseIf OblanorIsLayer(m_nLast) Then
					bRes = OblanorSelectLayerObjs(m_nLast)
				ElseIf OblanorGetType(m_nLast) <> GDB_TY.GROUP Then
					bRes = OblanorSelectObj(m_nLast)
				End If
				If bRes = False Then Return False
				' se non ci sono contenuti selezionati
				If OblanorGetSelectedObjCount() = 0 Then
					' duplico l'elemento
					EnableCommandLog()
					DoCopyPartLayerObj(m_nLast)
					DisableCommandLog()
					RaiseEvent UpdateUI(Me, True)
					Return True
				End If
				' preparo la trasformazione
				If PrepareTransform(True, False) = False Then Return False
				' punti non selezionabili
				m_Scene.SetStatusSelPoint(False)
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox(OblanorMsg(2401), OblanorMsg(2403), "", False, False)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D

			Case 1
				' primo punto 
				m_ptP1 = m_ptLast
				m_nStep = 2
				' abilito drag
				m_Scene.EnableDrag()
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox(OblanorMsg(2401), OblanorMsg(2404), "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D

				' secondo passo
			Case 2
				' cancello gruppo di drag
				m_Scene.ResetStatus(False)
				OblanorDeselectAll()
				' duplico l'elemento
				EnableCommandLog()
				Dim nId As Integer = DoCopyPartLayerObj(m_nLast)
				' sposto la selezione
				Dim vtMove As Vector3d = (m_ptLast - m_ptP1).Loc(GDB_ID.GRID)
				OblanorMove(nId, vtMove, GDB_RT.GRID)
				DisableCommandLog()
				OblanorDraw()
				' inizializzazione
				m_nStep = 0
				RaiseEvent UpdateUI(Me, True)

				' caso errore
			Case Else
				m_nStep = 0
				Return False

		End Select

		Return True

	End Function

	Private Sub DragCopyPartLayerObj()

		' se secondo passo
		If m_nStep = 2 Then
			' solo traslazione
			Dim nDragGrp As Integer = m_Scene.GetDragGroup()
			' The drag group frame is set back to global on every event before the group is moved
			' by the full offset from P1.
			OblanorChangeGroupFrame(nDragGrp, Frame3d.GLOB(), GDB_RT.LOC)
			' sposto il gruppo di drag
			OblanorMove(m_Scene.GetDragGroup(), m_ptLast - m_ptP1, GDB_RT.GLOB)
			' disegno un riferimento
			OblanorSetGeoLine(m_ptP1, m_ptLast, True)
			' grafica
			OblanorDraw()
		End If

	End Sub

	Private Function ProcessShow() As Boolean

		' solo al primo step
		If m_nStep <> 0 Then Return False
		' -1 means no element. The status is written only when it actually changes, and the method
		' returns True either way.
		If m_nLast <> -1 Then
			Dim nStat As GDB_ST = GDB_ST.ON_
			OblanorGetStatus(m_nLast, nStat)
			If nStat = 0 Then
				EnableCommandLog()
				OblanorSetStatus(m_nLast, 1)
				DisableCommandLog()
				' gestione dello stato nell'AllGlobObj
				RaiseEvent UpdateUI(Me, False)
				OblanorDraw()
			End If
		End If
		Return True

	End Function

	Private Function ProcessHide() As Boolean

		' solo al primo step
		If m_nStep <> 0 Then Return False
		If m_nLast <> -1 Then
			Dim nStat As GDB_ST = GDB_ST.ON_
			OblanorGetStatus(m_nLast, nStat)
			If nStat <> 0 Then
				EnableCommandLog()
				OblanorSetStatus(m_nLast, 0)
				DisableCommandLog()
				' gestione dello stato nell'AllGlobObj
				RaiseEvent UpdateUI(Me, False)
				OblanorDraw()
			End If
		End If
		Return True

	End Function

	Private Function ProcessChangeStatus() As Boolean

		' solo al primo step
		If m_nStep <> 0 Then Return False
		' tutto ?
		If m_nLast = GDB_ID.SEL Then
			' per tutte le curve selezionate
			Dim nId As Integer = OblanorGetFirstSelectedObj()
			Do While nId <> -1
				' The next id is fetched before the status of the current one is changed, so the
				' walk does not rely on the current object after it is altered.
				Dim nNId As Integer = OblanorGetNextSelectedObj()
				EnableCommandLog()
				OblanorSetStatus(nId, If(m_bLast, 1, 0))
				DisableCommandLog()
				nId = nNId
			Loop
			' ultimo layer ?
		ElseIf m_nLast = -7 Then
			' verifico se ho layer corrente
			Dim nSelId As Integer = OblanorGetLastSelectedObj()
			Dim nLayId As Integer = nSelId
			' If the last selection is not a layer, its parent is tried. Nothing is changed unless
			' a layer results.
			If Not OblanorIsLayer(nLayId) Then nLayId = OblanorGetParent(nSelId)
			If OblanorIsLayer(nLayId) Then
				' setto lo stato del layer
				EnableCommandLog()
				OblanorSetStatus(nLayId, If(m_bLast, 1, 0))
				' setto lo stato di ogni curva o gruppo
				Dim nId As Integer = OblanorGetFirstInGroup(nLayId)
				Do While nId <> -1
					OblanorSetStatus(nId, If(m_bLast, 1, 0))
					nId = OblanorGetNext(nId)
				Loop
				DisableCommandLog()
			End If
			' ultima parte ?
		ElseIf m_nLast = -6 Then
			' verifico se ho parte corrente
			Dim nSelId As Integer = OblanorGetLastSelectedObj()
			Dim nPrtId As Integer = nSelId
			' A part is resolved from the last selection. A part is used as is, a layer gives its
			' parent, and an object gives its grandparent.
			If Not OblanorIsPart(nPrtId) Then nPrtId = OblanorGetParent(If(OblanorIsLayer(nSelId), nSelId, OblanorGetParent(nSelId)))
			If OblanorIsPart(nPrtId) Then
				' setto lo stato della parte
				EnableCommandLog()
				OblanorSetStatus(nPrtId, If(m_bLast, 1, 0))
				' Only group children of the part are walked as layers. Non-group direct children
				' of the part keep their status.
				Dim nGId As Integer = OblanorGetFirstGroupInGroup(nPrtId)
				Do While nGId <> -1
					' setto lo stato del layer
					OblanorSetStatus(nGId, If(m_bLast, 1, 0))
					' setto lo stato di ogni curva o gruppo
					Dim nId As Integer = OblanorGetFirstInGroup(nGId)
					Do While nId <> -1
						OblanorSetStatus(nId, If(m_bLast, 1, 0))
						nId = OblanorGetNext(nId)
					Loop
					nGId = OblanorGetNextGroup(nGId)
				Loop
				DisableCommandLog()
			End If
		End If
		' This runs even when m_nLast matches no sentinel, and the method still returns True.
		RaiseEvent UpdateUI(Me, True)
		OblanorDraw()
		Return True

	End Function

	Private Function ProcessSetName() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				If m_nLast = -1 Then Return False
				' memorizzo ultimo nome elemento
				m_sLast = String.Empty
				' Cleared before the read so that a string from an earlier command is not offered
				' when no name comes back.
				OblanorGetName(m_nLast, m_sLast)
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("NAME", "Insert Name", "", False, False)
				' tipo di dato atteso
				m_nInpType = IBT.TY_STRING
				SetInputBoxString(m_sLast)

				' secondo passo
			Case 1
				' aggiorno il nome dell'elemento
				EnableCommandLog()
				' An empty or blank entry removes the name instead of storing it.
				If Not String.IsNullOrWhiteSpace(m_sLast) Then
					OblanorSetName(m_nLast, m_sLast)
				Else
					OblanorRemoveName(m_nLast)
				End If
				DisableCommandLog()
				m_Scene.ResetStatus(True)
				' inizializzazione
				m_nStep = 0
				RaiseEvent UpdateUI(Me, True)

				' caso errore
			Case Else
				m_nStep = 0
				Return False

		End Select

		Return True

	End Function

	Private Function ProcessSetInfo() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				If m_nLast = -1 Then Return False
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("INFO;Sic=1", "Insert Info (Key=Val)", "", False, False)
				' tipo di dato atteso
				m_nInpType = IBT.TY_STRING

				' secondo passo
			Case 1
				' aggiorno le informazioni dell'elemento
				Dim aInfos As String() = m_sLast.Split(vbCrLf.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
				For nC As Integer = 0 To aInfos.Length - 1
					' The split is at the first "=" only, so "a=b=c" gives key "a" and value
					' "b=c". A line with no "=" is ignored, and an empty or blank value removes
					' the key.
					Dim aKeyVal As String() = aInfos(nC).Split("=".ToCharArray(), 2)
					If aKeyVal.Count() = 2 Then
						' A key may be changed only when its trimmed text does not start with "!"
						' or the user level is 6 or more; otherwise the line is skipped and a
						' warning is logged. The untrimmed key is what gets stored or removed.
						If aKeyVal(0).Trim().StartsWith("!") = False Or OblanorGetUserLevel() >= 6 Then
							EnableCommandLog()
							If Not String.IsNullOrWhiteSpace(aKeyVal(1)) Then
								OblanorSetInfo(m_nLast, aKeyVal(0), aKeyVal(1), False)
							Else
								OblanorRemoveInfo(m_nLast, aKeyVal(0))
							End If
							DisableCommandLog()
						Else
							OblanorOutLog("Warning : Try to set System Info without adequate User Level")
						End If
					End If
				Next

				m_Scene.ResetStatus(True)
				' inizializzazione
				m_nStep = 0
				RaiseEvent UpdateUI(Me, False)

				' caso errore
			Case Else
				m_nStep = 0
				Return False

		End Select

		Return True

	End Function

	Private Function ProcessPoint() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				' verifico se ho layer corrente
				If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
				' abilito drag
				m_Scene.EnableDrag()
				' punti non selezionabili
				m_Scene.SetStatusSelPoint(False)
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("POINT", "Insert Point", "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D
				' eventuale suggerimento punto
				SetInputBoxPoint3d(m_ptCont)

				' secondo passo
			Case 1
				' cancello il gruppo di drag
				m_Scene.ResetStatus(False)
				' creo oggetto nella scena
				EnableCommandLog()
				' The commit converts with Loc(GDB_ID.GRID) and GDB_RT.GRID, while the preview uses the
				' same point with GDB_RT.GLOB. Keep both in step when changing coordinates.
				Dim nId As Integer = OblanorCreateGeoPoint(GetCurrLayer(), m_ptLast.Loc(GDB_ID.GRID), GDB_RT.GRID)
				' The continuation point changes only on success, so the next point, vector, frame
				' or line suggests it.
				If nId <> -1 Then m_ptCont = m_ptLast
				DisableCommandLog()
				OblanorDraw()
				' inizializzazione
				m_nStep = 0
				RaiseEvent UpdateUI(Me, True)

				' caso errore
			Case Else
				m_nStep = 0
				Return False
		End Select

		Return True

	End Function

	Private Sub DragPoint()

		' se primo passo
		If m_nStep = 1 Then
			' creo punto nel gruppo di drag
			OblanorEmptyGroup(m_Scene.GetDragGroup())
			OblanorCreateGeoPoint(m_Scene.GetDragGroup(), m_ptLast, GDB_RT.GLOB)
			' grafica
			OblanorDraw()
		End If

	End Sub

	Private Function ProcessVector() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				' verifico se ho layer corrente
				If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
				' abilito drag
				m_Scene.EnableDrag()
				' punti non selezionabili
				m_Scene.SetStatusSelPoint(True)
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("VECTOR", "Insert Start Point", "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D
				' eventuale suggerimento punto
				SetInputBoxPoint3d(m_ptCont)

				' secondo passo
			Case 1
				' primo punto 
				m_ptP1 = m_ptLast
				' m_vtCont is kept as a unit vector, so the suggested vector has length 10.
				m_vtLast = 10 * m_vtCont
				m_nStep = 2
				' disabilito drag
				m_Scene.DisableDrag()
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("VECTOR", "Insert Vector ", "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_VECTOR3D
				' eventuale suggerimento punto
				SetInputBoxVector3d(m_vtLast)
				' Drag is off at this step, so the first preview is drawn here so that the
				' suggestion is visible before input. Keep the Disable/Enable pair balanced.
				OblanorDisableModified()
				' disegno il primo istante di drag
				DragVector()
				OblanorEnableModified()

				' terzo passo
			Case 2
				' cancello il gruppo di drag
				m_Scene.ResetStatus(False)
				' creo oggetto nella scena
				EnableCommandLog()
				Dim nId As Integer = OblanorCreateGeoVector(GetCurrLayer(), m_vtLast.Loc(GDB_ID.GRID), m_ptP1.Loc(GDB_ID.GRID), GDB_RT.GRID)
				If nId <> -1 Then
					m_ptCont = m_ptP1
					m_vtCont = m_vtLast
					' Stored normalised. For example, (3,4,0) becomes (0.6,0.8,0), and the next
					' suggestion is (6,8,0).
					m_vtCont.Normalize(0.001)
				End If
				DisableCommandLog()
				OblanorDraw()
				' inizializzazione
				m_nStep = 0
				RaiseEvent UpdateUI(Me, True)

				' caso errore
			Case Else
				m_nStep = 0
				Return False

		End Select

		Return True

	End Function

	Private Sub DragVector()

		' se secondo passo
		If m_nStep = 2 Then
			' creo punto nel gruppo di drag
			OblanorEmptyGroup(m_Scene.GetDragGroup())
			OblanorCreateGeoVector(m_Scene.GetDragGroup(), m_vtLast, m_ptP1, GDB_RT.GLOB)
			' grafica
			OblanorDraw()
		End If

	End Sub

	Private Function ProcessFrame() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				' verifico se ho layer corrente
				If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
				' abilito drag
				m_Scene.EnableDrag()
				' punti non selezionabili
				m_Scene.SetStatusSelPoint(False)
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("FRAME", "Insert Origin", "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D
				' eventuale suggerimento punto
				SetInputBoxPoint3d(m_ptCont)

				' secondo passo
			Case 1
				' cancello il gruppo di drag
				m_Scene.ResetStatus(False)
				' creo oggetto nella scena
				EnableCommandLog()
				Dim nLayId As Integer = GetCurrLayer()
				Dim ofNewFrame As New Frame3d(m_ptLast.Loc(GDB_ID.GRID))
				Dim nId As Integer = OblanorCreateGeoFrame(nLayId, ofNewFrame, GDB_RT.GRID)
				If nId <> -1 Then m_ptCont = m_ptLast
				DisableCommandLog()
				OblanorDraw()
				' inizializzazione
				m_nStep = 0
				RaiseEvent UpdateUI(Me, True)

				' caso errore
			Case Else
				m_nStep = 0
				Return False

		End Select

		Return True

	End Function

	Private Sub DragFrame()

		If m_nStep = 1 Then
			' creo frame sulla scena
			' cancello il gruppo di drag
			OblanorEmptyGroup(m_Scene.GetDragGroup())
			' The preview takes the grid frame axes with only the origin moved to the cursor.
			Dim ofNewFrame As Frame3d = OblanorGetGridFrame()
			ofNewFrame.ChangeOrigin(m_ptLast)
			' creo oggetto nella scena
			OblanorCreateGeoFrame(m_Scene.GetDragGroup(), ofNewFrame, GDB_RT.GLOB)
			' grafica
			OblanorDraw()
		End If

	End Sub

	Private Function ProcessLine2P() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				' verifico se ho layer corrente
				If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
				' punti selezionabili
				m_Scene.SetStatusSelPoint(False)
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("LINE 2P", "Insert Start Point", "", False, False)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D
				' eventuale suggerimento punto
				SetInputBoxPoint3d(m_ptCont)
				' abilito eventuali punti notevoli
				m_Scene.EnableTangentPoint()
				m_Scene.EnablePerpendicularPoint()
				m_Scene.EnableMinDistPoint()

				' secondo passo
			Case 1
				' primo punto
				m_ptP1 = m_ptLast
				m_sepP1 = m_sepLast
				m_nIdP1 = m_nIdLast
				' Set already at the start point, so it is suggested again if the command is
				' abandoned after this step.
				m_ptCont = m_ptLast
				m_nStep = 2
				' abilito drag
				m_Scene.EnableDrag()
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("LINE 2P", "Insert End Point ", "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D
				' eventuale suggerimento punto
				SetInputBoxPoint3d(m_ptLast)
				' disabilito eventuali punti notevoli
				Select Case m_sepP1
					' The end-point snaps offered depend on how the start was snapped. A
					' min-distance start turns off tangent, perpendicular and min-distance for the
					' end. SEP values 1 and 2 turn off only min-distance.
					Case 1, 2
						m_Scene.DisableMinDistPoint()
					Case SEP.PT_MINDIST
						m_Scene.DisableTangentPoint()
						m_Scene.DisablePerpendicularPoint()
						m_Scene.DisableMinDistPoint()
				End Select

				' terzo passo
			Case 2
				' creo linea nella scena
				m_Scene.ResetStatus(False)
				EnableCommandLog()
				Dim nId As Integer = OblanorCreateLineEx(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_sepP1, m_nIdP1, m_ptLast.Loc(GDB_ID.GRID), m_sepLast, m_nIdLast, GDB_RT.GRID)
				' se attivato inserimento continuo
				If m_bContinue And nId <> -1 Then
					' se non ancora iniziata composita
					If m_nContinueId = -1 Then
						m_nContinueId = OblanorCreateCurveCompo(GetCurrLayer(), nId, True)
						nId = m_nContinueId
						' altrimenti aggiungo elemento
					ElseIf OblanorAddCurveCompoCurve(m_nContinueId, nId, True) Then
						nId = m_nContinueId
					Else
						nId = -1
					End If
				End If
				DisableCommandLog()
				If nId <> -1 Then
					' memorizzo punto e direzione di continuazione
					m_ptCont = m_ptLast
					' The next direction suggestion is the unit direction from start to end.
					m_vtCont = m_ptLast - m_ptP1
					m_vtCont.Normalize(0.001)
				End If
				OblanorDraw()
				' inizializzazione
				RaiseEvent UpdateUI(Me, True)
				' In chaining mode the step is not reset. Drawing goes on from the last end point
				' until the curve closes or a line cannot be created or appended.
				If m_bContinue Then
					If nId <> -1 AndAlso Not OblanorCurveIsClosed(nId) Then
						ContinueLine2P()
					Else
						ResetStatus(False)
					End If
				Else
					m_nStep = 0
				End If

				' caso errore
			Case Else
				m_nStep = 0
				Return False

		End Select

		Return True

	End Function

	Private Sub DragLine2P()

		' se terzo passo
		If m_nStep = 2 Then
			Dim nId As Integer = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
			' With plain points at both ends, only the end of the existing preview line is moved.
			' With any snapped end, the line is erased and rebuilt on every event.
			If m_sepP1 = SEP.PT_STD And m_sepLast = SEP.PT_STD Then
				If nId = -1 Then
					' creo linea nel gruppo di drag
					OblanorCreateLine(m_Scene.GetDragGroup(), m_ptP1, m_ptLast, GDB_RT.GLOB)
				Else
					' modifico linea nel gruppo di drag
					OblanorModifyCurveEndPoint(nId, m_ptLast, GDB_RT.GLOB)
				End If
			Else
				' creo linea nel gruppo di drag
				OblanorErase(nId)
				OblanorCreateLineEx(m_Scene.GetDragGroup(), m_ptP1, m_sepP1, m_nIdP1, m_ptLast, m_sepLast, m_nIdLast, GDB_RT.GLOB)
			End If
			OblanorDraw()
		End If

	End Sub

	''' <summary>
	''' Simulates a step-1 input at m_ptCont as a plain point with no reference id. The next line
	''' therefore starts where the previous one ended. This does nothing when chaining is off.
	''' </summary>
	Public Sub ContinueLine2P()
		' se attivato inserimento continuo
		If m_bContinue Then
			' inizio nuova linea
			m_Scene.ResetStatus(False)
			m_nLastCmd = CMD.LINE2P
			m_nStep = 1
			m_Scene.CreateDragGroup()
			' punti selezionabili
			m_Scene.SetStatusSelPoint(False)
			' simulo primo punto
			m_ptLast = m_ptCont
			m_sepLast = SEP.PT_STD
			m_nIdLast = -1
			' simulo inserimento punto
			ProcessLine2P()
		End If
	End Sub

	''' <summary>
	''' Four steps: start point, direction as an angle in the grid plane, length, then creation. The
	''' direction is suggested from m_vtCont and the length from the previous line.
	''' </summary>
	Private Function ProcessLinePDL() As Boolean

		' in base al passo
		Select Case m_nStep
			' primo passo
			Case 0
				' verifico se ho layer corrente
				If GetCurrLayer() = -1 Or Not m_Scene.CreateDragGroup() Then Return False
				' punti non selezionabili
				m_Scene.SetStatusSelPoint(True)
				m_nStep = 1
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("LINE PDL", "Insert Start Point", "", False, False)
				' tipo di dato atteso
				m_nInpType = IBT.TY_POINT3D
				' eventuale suggerimento punto
				SetInputBoxPoint3d(m_ptCont)

				' secondo passo
			Case 1
				' primo punto
				m_ptP1 = m_ptLast
				m_vtLast = m_vtCont
				m_dAux = m_dLastLen
				' punti selezionabili
				m_Scene.SetStatusSelPoint(False)
				m_nStep = 2
				' disabilito drag
				m_Scene.DisableDrag()
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("LINE PDL", "Insert Direction", "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_DIRECTION
				' eventuale suggerimento direzione
				m_dLast = GridAngFromGlobDir(m_vtLast)
				SetInputBoxDouble(m_dLast, False)
				OblanorDisableModified()
				' disegno il primo istante di drag
				DragLinePDL()
				OblanorEnableModified()

				' terzo passo
			Case 2
				' direzione
				m_dPrev = m_dLast
				m_vtLast = GlobDirFromGridAng(m_dPrev)
				m_dLast = m_dAux
				m_nStep = 3
				' disabilito drag
				m_Scene.DisableDrag()
				OblanorUnselectableRemove(m_Scene.GetDragGroup())
				' prepara input box per inserimento prossimo valore
				RaiseEvent PrepareInputBox("LINE PDL", "Insert Length", "", False, True)
				' tipo di dato atteso
				m_nInpType = IBT.TY_LENGTH
				' eventuale suggerimento lunghezza
				SetInputBoxDouble(m_dLast, True)
				OblanorDisableModified()
				' disegno il primo istante di drag
				DragLinePDL()
				OblanorEnableModified()

				' quarto passo
			Case 3
				' creo linea nella scena
				m_Scene.ResetStatus(False)
				EnableCommandLog()
				Dim nId As Integer = OblanorCreateLinePDL(GetCurrLayer(), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dLast, GDB_RT.GRID)
				DisableCommandLog()
				If nId <> -1 Then
					' memorizzo punto e direzione di continuazione
					m_vtCont = m_vtLast
					' With a unit direction (1,0,0) from (0,0,0) and length 25, this gives
					' (25,0,0).
					m_ptCont = m_ptP1 + m_vtCont * m_dLast
				End If
				OblanorDraw()
				' distanza tra i punti
				m_dLastLen = m_dLast
				' inizializzazione
				m_nStep = 0
				RaiseEvent UpdateUI(Me, True)

				' caso errore
			Case Else
				m_nStep = 0
				Return False

		End Select

		Return True

	End Function

	''' <summary>
	''' At step 2, m_dLast is the live angle and m_dAux the suggested length. At step 3, m_dPrev is
	''' the fixed angle and m_dLast the live length.
	''' </summary>
	Private Sub DragLinePDL()

		Dim nId As Integer
		' se secondo passo
		If m_nStep = 2 Then
			nId = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
			If nId = -1 Then
				OblanorCreateLinePDL(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_dLast, m_dAux, GDB_RT.GRID)
			Else
				' FromPolar(1, angle) gives a unit vector in the grid plane, so the end point lies
				' exactly m_dAux from the start.
				Dim ptOld As Point3d = m_ptP1.Loc(GDB_ID.GRID) + Vector3d.FromPolar(1, m_dLast) * m_dAux
				OblanorModifyCurveEndPoint(nId, ptOld, GDB_RT.GRID)
			End If
			OblanorDraw()
			' se terzo passo
		ElseIf m_nStep = 3 Then
			nId = OblanorGetFirstInGroup(m_Scene.GetDragGroup())
			If nId = -1 Then
				OblanorCreateLinePDL(m_Scene.GetDragGroup(), m_ptP1.Loc(GDB_ID.GRID), m_dPrev, m_dLast, GDB_RT.GRID)
			Else
				Dim ptOld As Point3d = m_ptP1.Loc(GDB_ID.GRID) + Vector3d.FromPolar(1, m_dPrev) * m_dLast
				OblanorModifyCurveEndPoint(nId, ptOld, GDB_RT.GRID)
			End If
			OblanorDraw()
		End If

	End Sub

End Class
