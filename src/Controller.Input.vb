Partial Public Class Controller

#Region "Public events"

   ' gestori eventi

#End Region

#Region "Private members"

    ' stato operativo della macchina e punto di trascinamento

    ' richiesta in corso

#End Region

#Region "Filtro e selezione"
    'setta il filtro oggetti renderli selezionabili con il mouse
    Public Sub MouseSetObjFilterForSelect(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean)
        ' Only the filter change sits between EnableCommandLog and DisableCommandLog.
        EnableCommandLog()
        OblanorSetObjFilterForSelect(bZeroDim, bCurve, bSurf, bVolume, bExtra)
        DisableCommandLog()
    End Sub

    ' seleziono tutto con click destro
    Public Sub MouseSelectedAll(Optional ByVal bOnlyVisible As Boolean = True)
        EnableCommandLog()
        OblanorSelectAll(bOnlyVisible)
        DisableCommandLog()
        ' The redraw stays outside the logged bracket.
        OblanorDraw()
    End Sub

    ' deseleziono tutto con click destro
    Public Sub MouseDeselectedAll(Optional ByVal bTestStatus As Boolean = False)
        ' With bTestStatus set, the deselection happens only while no command is in progress (step
        ' 0), so a right click during a command leaves its selection alone.
        If Not bTestStatus OrElse m_nStep = 0 Then
            EnableCommandLog()
            OblanorDeselectAll()
            DisableCommandLog()
            OblanorDraw()
        End If
    End Sub

    ' seleziono/deseleziono un oggetto cliccandoci sopra
    Public Sub MouseSelectedObj(ByVal nId As Integer, ByVal bLast As Boolean)
        ' ripristino comandi in log
        EnableCommandLog()
        ' se oggetto selezionato, lo deseleziono
        If OblanorIsSelectedObj(nId) Then
            OblanorDeselectObj(nId)
            ' altrimenti lo seleziono
        Else
            OblanorSelectObj(nId)
        End If
        ' ripristino comandi in log
        DisableCommandLog()
        ' bLast lets a caller toggle many objects and redraw once at the end.
        If bLast Then
            OblanorDraw()
        End If
    End Sub

    ' seleziono un oggetto per colore del suo colore 
    Public Sub MouseSelectedColor(ByVal nId As Integer)
        ' leggo lo stato dell'oggetto cliccato
        Dim nObjStatus As Integer = 1
        OblanorGetStatus(nId, nObjStatus)
        ' leggo il colore dell'oggetto cliccato
        Dim Color As Color3d
        OblanorGetCalcColor(nId, Color)

        ' ripristino comandi in log
        EnableCommandLog()

        ' seleziono/deseleziono gli oggetti per colore
        Dim nPartId As Integer = OblanorGetFirstPart(True)
        Dim nCurrPartId As Integer
        Dim nLayerId As Integer
        Dim nCurrId As Integer
        Dim ObjStatus As GDB_ST
        Dim ObjColor As Color3d
        While nPartId <> -1
            nCurrPartId = nPartId
            nLayerId = OblanorGetFirstLayer(nCurrPartId, True)
            While nLayerId <> -1
                nCurrId = OblanorGetFirstInGroup(nLayerId)
                While nCurrId <> -1
                    ' Reset before each call. Objects whose status cannot be read, or that are
                    ' OFF, are skipped.
                    ObjStatus = GDB_ST.ON_
                    If OblanorGetCalcStatus(nCurrId, ObjStatus) AndAlso (ObjStatus <> GDB_ST.OFF) Then
                        ' Matching uses Color3d.Similar with tolerance 10, so near colours are
                        ' included, not only identical ones.
                        If OblanorGetCalcColor(nCurrId, ObjColor) AndAlso Color3d.Similar(ObjColor, Color, 10) Then
                            If nObjStatus <> 2 Then
                                OblanorSelectObj(nCurrId)
                            Else
                                OblanorDeselectObj(nCurrId)
                            End If
                        End If
                    End If
                    ' OblanorGetNext returns -1 after the last object of the layer.
                    nCurrId = OblanorGetNext(nCurrId)
                End While
                nLayerId = OblanorGetNextLayer(nLayerId, True)
            End While
            ' Next part is found from the part just scanned.
            nPartId = OblanorGetNextPart(nCurrPartId, True)
        End While

        ' ripristino comandi in log
        DisableCommandLog()
        OblanorDraw()
    End Sub

    ' seleziono un pezzo da morsa
    Public Sub MouseSelectedPart(ByVal nId As Integer)
        Dim nCmnId As Integer
        ' Acts only when the grandparent of the clicked object has parent Id 0. Any other position
        ' in the tree is ignored.
        nCmnId = OblanorGetParent(OblanorGetParent(nId))
        If OblanorGetParent(nCmnId) = 0 Then
            Dim nPartStatus As Integer = 1 ' se non ha lo stato non include la data ON
            OblanorGetStatus(nId, nPartStatus)

            ' ripristino comandi in log
            EnableCommandLog()


            If nPartStatus <> 2 Then
                OblanorSelectPartObjs(nCmnId)
            Else
                OblanorDeselectPartObjs(nCmnId)
            End If

            ' ripristino comandi in log
            DisableCommandLog()
            OblanorDraw()
        End If
    End Sub

    ' seleziono le geometrie di un layer
    Public Sub MouseSelectedLayer(ByVal nId As Integer)
        Dim nCmnId As Integer
        nCmnId = OblanorGetParent(nId)
        ' Same tree test as for parts, shifted one level up: the layer's parent's grandparent must
        ' be 0.
        If OblanorGetParent(OblanorGetParent(nCmnId)) = 0 Then
            Dim nLayerStatus As Integer = 1 ' se non ha lo stato non include la data ON
            OblanorGetStatus(nId, nLayerStatus)

            ' ripristino comandi in log
            EnableCommandLog()


            If nLayerStatus <> 2 Then
                OblanorSelectLayerObjs(nCmnId)
            Else
                OblanorDeselectLayerObjs(nCmnId)
            End If

            ' ripristino comandi in log
            DisableCommandLog()
            OblanorDraw()
        End If
    End Sub

    ' seleziono un percorso
    Public Sub MouseSelectedPath(ByVal nId As Integer, ByVal bHaltOnFork As Boolean)
        ' Path selection runs only when the grandparent is a part, or a part that has a raw part.
        Dim nPartId As Integer = OblanorGetParent(OblanorGetParent(nId))
        ' se è pezzo o grezzo, esegue la selezione
        If OblanorIsPart(nPartId) OrElse OblanorGetRawPartFromPart(nPartId) <> -1 Then
            ' ripristino comandi in log
            EnableCommandLog()

            OblanorSelectPathObjs(nId, bHaltOnFork)

            ' ripristino comandi in log
            DisableCommandLog()
            OblanorDraw()
        End If
    End Sub

    ' gestione punti salienti (tasto sinistro singolo o doppio, da gestire)
    Public Sub MouseSelectedPoint(ByVal PtP As Point3d, ByVal nSep As SEP, ByVal nId As Integer, ByVal bDone As Boolean)
        SetDataFromSelPoint(PtP, nSep, nId)
        If bDone Then
            ProcessStatus()
        Else
            ' se finita la selezione di un punto, occorre leggere il nuovo
            m_Scene.DisableDrag()
            ExecuteDrag()
            ' se prevista richiesta di input, devo indicarlo
            Select Case m_nInpType
                Case IBT.TY_POINT3D
                    SetInputBoxPoint3d(m_ptLast)
                Case IBT.TY_VECTOR3D
                    SetInputBoxVector3d(m_vtLast)
                Case IBT.TY_DIRECTION
                    SetInputBoxDouble(m_dLast)
                ' Lengths are shown in UI units, whereas the direction above is an angle and is
                ' shown unscaled.
                Case IBT.TY_LENGTH
                    SetInputBoxDouble(m_dLast, True)
                Case IBT.TY_SPECIALDOUBLE
                    SetInputBoxDouble(m_dLast, True)
                Case IBT.TY_DOUBLE_OR_POINT3d
                    SetInputBoxDouble(m_dLast)
            End Select
        End If
    End Sub

    ' gestione scorrimento sui punti salienti
    Public Sub MouseMoveInSelectionPoint(ByVal PtP As Point3d)
        ' While hovering no object is involved, so the standard point type and Id -1 are used.
        SetDataFromSelPoint(PtP, SEP.PT_STD, -1)
        ExecuteDrag()
    End Sub

#End Region

#Region "Managing input"
    ' imposta i dati "al volo" da punto in selPoint mode
    Private Sub SetDataFromSelPoint(ByVal PtP As Point3d, ByVal nSep As SEP, ByVal nId As Integer)
        m_ptLast = PtP
        m_sepLast = nSep
        m_nIdLast = nId
        ' se prevista richiesta di input di vettore o punto o lunghezza, converto le coord
        Select Case m_nInpType
            Case IBT.TY_VECTOR3D
                ' calcolo il vettore da input
                m_vtLast = m_ptLast - m_ptP1
            Case IBT.TY_DIRECTION
                ' calcolo il vettore da input come angolo e distanza in griglia
                m_dLast = GridAngFromGlobDir(m_ptLast - m_ptP1)
                m_dAux = GridLenFromGlobLen(m_ptLast - m_ptP1)
            Case IBT.TY_LENGTH
                ' calcolo il vettore da input come valore scalare
                m_dLast = (m_ptLast - m_ptP1) * m_vtLast
            Case IBT.TY_SPECIALDOUBLE
                ' eseguo direttamente le azioni il comando che richiede
                ' un putno ma reagisce come un valore numerico (es. distanza)
                ExecuteSpecialData()
            Case IBT.TY_DOUBLE_OR_POINT3d
                ' faccio il trascinamento del punto. è annullata la possibilità di una posizione impostata
                ' dopo lo spostamento si tornerà da capo con il sistema di default
                m_bPnt3dVsDbl = True
        End Select
    End Sub

    Public Sub Done(ByVal sText As String)
        ' verifico il testo in input rispetto al tipo di dato richiesto: se non valido resto al passo
        If Not InputTextToLast(sText) AndAlso m_nInpType <> IBT.TY_NULL Then Return
        ' procedo
        ProcessStatus()
    End Sub

    Public Sub Show(ByVal sText As String)
        ' verifico il testo in input rispetto al tipo di dato richiesto
        InputTextToLast(sText)
        ' evidenzio lo stato successivo
        m_Scene.DisableDrag()
        ' Temporary lines and triangles are cleared so the preview shows only the new state.
        ' Unlike Done, the command step does not advance.
        OblanorResetGeoLine(True)
        OblanorResetGeoTria(True)
        ExecuteDrag()
    End Sub

    Private Sub SetInputBoxString(ByVal sText As String)
        RaiseEvent SetInputBoxText(sText)
    End Sub
    Private Sub SetInputBoxInteger(ByVal nVal As Integer)
        Dim sText As String = nVal.ToString()
        RaiseEvent SetInputBoxText(sText)
    End Sub
    Private Function DoubleToString(ByVal dVal As Double, ByVal nNumDec As UInt32) As String
        ' formatto il Double per la visualizzazione
        Dim sFormat As String = "F" + nNumDec.ToString()
        ' Invariant culture always gives a dot as decimal separator, which keeps it distinct from
        ' the comma used between coordinates.
        Dim sText As String = dVal.ToString(sFormat, Globalization.CultureInfo.InvariantCulture)
        ' se ci sono decimali, tolgo eventuali zeri e punto superflui
        If nNumDec > 0 Then
            ' Trailing zeros go first, then a dangling dot: 2.5 gives "2.5000" then "2.5", and 3
            ' gives "3.0000", "3." then "3". With 0 decimals there is no dot, so trimming is
            ' skipped, or "100" would become "1".
            Return sText.TrimEnd("0"c).TrimEnd("."c)
        End If
        ' ritorno il testo
        Return sText
    End Function
    Private Sub SetInputBoxDouble(ByVal dVal As Double, Optional ByVal bUiScale As Boolean = False)
        Dim dAux As Double = If(bUiScale, OblanorToUiUnits(dVal), dVal)
        ' Four decimals, rounded by the "F" format: 1.23456 shows as "1.2346".
        Dim sText As String = DoubleToString(dAux, 4)
        RaiseEvent SetInputBoxText(sText)
    End Sub
    Private Sub SetInputBox2Double(ByVal d2Val As Double())
        ' Arrays shorter than 2 raise no event, leaving the input box unchanged.
        If (d2Val.Length >= 2) Then
            ' 2 coordinate che preparo in stringa
            Dim sbAux As New System.Text.StringBuilder(128)
            sbAux.Append(DoubleToString(d2Val(0), 4))
            sbAux.Append(",")
            sbAux.Append(DoubleToString(d2Val(1), 4))
            ' invio dati ad inputBox
            RaiseEvent SetInputBoxText(sbAux.ToString())
        End If
    End Sub
    Private Sub SetInputBox3Double(ByVal d3Val As Double())
        If (d3Val.Length >= 3) Then
            ' 3 coordinate che preparo in stringa
            Dim sbAux As New System.Text.StringBuilder(128)
            sbAux.Append(DoubleToString(d3Val(0), 4))
            sbAux.Append(",")
            sbAux.Append(DoubleToString(d3Val(1), 4))
            sbAux.Append(",")
            sbAux.Append(DoubleToString(d3Val(2), 4))
            ' invio dati ad inputBox
            RaiseEvent SetInputBoxText(sbAux.ToString())
        End If
    End Sub
    ' il punto è impostato in globali, qui vado a scrivere nella coordinata locale
    Private Sub SetInputBoxPoint3d(ByVal ptVal As Point3d)
        ' Points are stored in global coordinates, so they are localised before display.
        ' InputTextToLast applies the inverse Glob(GDB_ID.GRID) when reading them back.
        ptVal = ptVal.Loc(GDB_ID.GRID) ' localizzo ptVal riferito al sistema corrente
        ' 3 coordinate che preparo in stringa
        Dim sbAux As New System.Text.StringBuilder(128)
        sbAux.Append(DoubleToString(OblanorToUiUnits(ptVal.x), 4))
        sbAux.Append(",")
        sbAux.Append(DoubleToString(OblanorToUiUnits(ptVal.y), 4))
        sbAux.Append(",")
        sbAux.Append(DoubleToString(OblanorToUiUnits(ptVal.z), 4))
        ' invio dati ad inputBox
        RaiseEvent SetInputBoxText(sbAux.ToString())
    End Sub
    ' il vettore è impostato in globali, qui vado a scrivere nella coordinata locale
    Private Sub SetInputBoxVector3d(ByVal vtVal As Vector3d)
        vtVal = vtVal.Loc(GDB_ID.GRID) ' localizzo vtVal riferito al sistema corrente
        ' 3 coordinate che preparo in stringa
        Dim sbAux As New System.Text.StringBuilder(128)
        ' Vector components get 6 decimals, points only 4.
        sbAux.Append(DoubleToString(OblanorToUiUnits(vtVal.x), 6))
        sbAux.Append(",")
        sbAux.Append(DoubleToString(OblanorToUiUnits(vtVal.y), 6))
        sbAux.Append(",")
        sbAux.Append(DoubleToString(OblanorToUiUnits(vtVal.z), 6))
        ' invio dati ad inputBox
        RaiseEvent SetInputBoxText(sbAux.ToString())
    End Sub

    ' verifico il testo in input rispetto al tipo di dato richiesto
    Private Function InputTextToLast(ByRef sText As String) As Boolean
        Select Case m_nInpType
            ' Text that does not evaluate as a Lua string expression is kept literally, so this
            ' case never fails.
            Case IBT.TY_STRING
                ' verifico se è una espressione della linguaggio Lua
                If Not OblanorLuaEvalStringExpr(sText, m_sLast) Then
                    m_sLast = sText
                End If
                Return True
            Case IBT.TY_INTEGER
                Return TextToInteger(sText, m_nLast)
            ' Angles and plain numbers are kept as typed; only lengths, points and vectors are
            ' converted from UI units.
            Case IBT.TY_DIRECTION, IBT.TY_DOUBLE
                Return TextToDouble(sText, m_dLast)
            Case IBT.TY_LENGTH, IBT.TY_SPECIALDOUBLE
                Dim dVal As Double
                If TextToDouble(sText, dVal) Then
                    m_dLast = OblanorFromUiUnits(dVal)
                    Return True
                Else
                    Return False
                End If
            Case IBT.TY_2DOUBLE
                ' m_d3Last must already hold at least 2 elements, 3 for TY_3DOUBLE, or parsing
                ' returns False.
                Return TextTo2Double(sText, m_d3Last)
            Case IBT.TY_3DOUBLE
                Return TextTo3Double(sText, m_d3Last)
            Case IBT.TY_POINT3D
                Dim d3Val(2) As Double
                If TextTo3Double(sText, d3Val) Then
                    d3Val(0) = OblanorFromUiUnits(d3Val(0))
                    d3Val(1) = OblanorFromUiUnits(d3Val(1))
                    d3Val(2) = OblanorFromUiUnits(d3Val(2))
                    ' Text is in UI units and local coordinates; it is converted back to internal
                    ' units and global coordinates.
                    m_ptLast = (New Point3d(d3Val(0), d3Val(1), d3Val(2))).Glob(GDB_ID.GRID)
                    Return True
                End If
            Case IBT.TY_VECTOR3D
                Dim d3Val(2) As Double
                If TextTo3Double(sText, d3Val) Then
                    d3Val(0) = OblanorFromUiUnits(d3Val(0))
                    d3Val(1) = OblanorFromUiUnits(d3Val(1))
                    d3Val(2) = OblanorFromUiUnits(d3Val(2))
                    m_vtLast = (New Vector3d(d3Val(0), d3Val(1), d3Val(2))).Glob(GDB_ID.GRID)
                    Return True
                End If
            Case IBT.TY_DOUBLE_OR_POINT3d
                Dim d3Val(2) As Double
                ' provo un punto 3d
                If TextTo3Double(sText, d3Val) Then
                    m_bPnt3dVsDbl = True
                    d3Val(0) = OblanorFromUiUnits(d3Val(0))
                    d3Val(1) = OblanorFromUiUnits(d3Val(1))
                    d3Val(2) = OblanorFromUiUnits(d3Val(2))
                    m_ptLast = (New Point3d(d3Val(0), d3Val(1), d3Val(2))).Glob(GDB_ID.GRID)
                    Return True
                ElseIf TextToDouble(sText, m_dLast) Then
                    ' oppure un double
                    m_bPnt3dVsDbl = False
                    Return True
                End If
        End Select
        ' Also reached when point or vector text fails to parse, leaving the previous value in
        ' place.
        Return False
    End Function
    Private Function TextToInteger(ByRef sText As String, ByRef nVal As Integer) As Boolean
        ' in sValue interpreto l'espressione aritmetica
        Dim dVal As Double
        If OblanorLuaEvalNumExpr(sText, dVal) Then
            ' CInt rounds to even, so 2.5 gives 2 and 3.5 gives 4. Values outside the Integer
            ' range raise OverflowException.
            nVal = CInt(dVal)
            Return True
        End If
        Return False
    End Function

    Private Function TextToDouble(ByRef sText As String, ByRef dVal As Double) As Boolean
        ' in sValue interpreto l'espressione aritmetica
        Return OblanorLuaEvalNumExpr(sText, dVal)
    End Function

    Private Function TextTo2Double(ByRef sText As String, ByRef d2Val As Double()) As Boolean
        ' Returns False without touching the array if it is too short.
        If (d2Val.Length < 2) Then : Return False : End If
        ' estraggo le due coordinate 
        Dim d2Str() As String = sText.Split(",".ToCharArray())
        ' faccio il parsing in m_d3Last
        Dim bOk As Boolean = True
        For i As Integer = 0 To 1
            ' Each slot is zeroed first, so a failed item leaves 0 rather than an older value.
            d2Val(i) = 0
            If d2Str.Length <= i OrElse Not OblanorLuaEvalNumExpr(d2Str(i), d2Val(i)) Then
                bOk = False
            End If
        Next
        Return bOk
    End Function

    Private Function TextTo3Double(ByRef sText As String, ByRef d3Val As Double()) As Boolean
        ' Same guard for three values.
        If (d3Val.Length < 3) Then : Return False : End If
        ' estraggo le tre coordinate 
        Dim d3Str() As String = sText.Split(",".ToCharArray())
        ' faccio il parsing in m_d3Last
        Dim bOk As Boolean = True
        For i As Integer = 0 To 2
            d3Val(i) = 0
            If d3Str.Length <= i Then
                ' mancano delle coordinate, se non z le metto a 0
                If i = 2 Then
                    d3Val(i) = 0
                Else
                    bOk = False
                End If
            ElseIf Not OblanorLuaEvalNumExpr(d3Str(i), d3Val(i)) Then
                bOk = False
            End If
        Next
        Return bOk
    End Function

#End Region

#Region "Set lasts"
    Public Sub SetLastPoint3d(ByRef ptP As Point3d)
        m_ptLast = ptP
    End Sub
    Public Sub SetLastVector3d(ByRef vtV As Vector3d)
        m_vtLast = vtV
    End Sub
    Public Sub SetLastDouble(ByVal dVal As Double)
        m_dLast = dVal
    End Sub
    Public Sub SetLast3Double(ByVal d3Val() As Double)
        ' setto la locale
        If d3Val.Length >= 1 Then ' teoricamente qui devo avere almeno 1 valore
            m_d3Last(0) = d3Val(0)
            If d3Val.Length >= 2 Then
                m_d3Last(1) = d3Val(1)
                If d3Val.Length >= 3 Then
                    m_d3Last(2) = d3Val(2)
                End If
            End If
        End If
    End Sub
    Public Sub SetLastInteger(ByVal nVal As Integer)
        m_nLast = nVal
        ' aggiorno geometria temporanea se serve
        If m_nLastCmd = CMD.TEXTPLUS Or m_nLastCmd = CMD.OFFSET Then
            ExecuteDrag()
        End If
    End Sub
    Public Sub SetLastString(ByRef sVal As String)
        m_sLast = sVal
    End Sub
    Public Sub SetLastBoolean(ByVal bVal As Boolean)
        ' aggiorno geometria temporanea se serve
        If m_nLastCmd = CMD.TRIMSURFTMWITHCURVE And m_bLast <> bVal Then
            DragInvertCurve()
        End If
        ' memorizzo il nuovo valore
        m_bLast = bVal
        ' Commands whose preview depends on this flag redraw it immediately.
        If m_nLastCmd = CMD.TEXTPLUS Or m_nLastCmd = CMD.POLYGON Or m_nLastCmd = CMD.EXTRUDE _
            Or m_nLastCmd = CMD.REVOLVE Or m_nLastCmd = CMD.SETCURVETHICKNESS Or m_nLastCmd = CMD.TRIMSURFTMWITHCURVE Then
            ExecuteDrag()
        End If
    End Sub

    ' selezione punto di un oggetto
    Public Sub SetPointFromSelection(ByVal nId As Integer, ByVal PtP As Point3d, ByVal nAux As Integer)
        If ( _
            OblanorIsSelectedObj(nId) _
            ) Then
            ' Selection info is recorded only for objects that are currently selected.
            OblanorSetSelInfo(nId, nAux, PtP)
        End If
    End Sub
#End Region

#Region "Commands Execute"
    ' situazione iniziale: fine di un comando o riparten
    Public Sub ResetStatus(Optional ByVal bRedraw As Boolean = True)
        m_nStep = 0
        ' Continue state is captured before it is cleared, so the end notification can still be
        ' raised after the scene reset. Commands without Continue get their end notification from
        ' ProcessStatus instead.
        Dim bNotifyContExi As Boolean = m_bContinue
        ' se comando con possibilità di Continue esco da uno stato di Continue
        If m_bContinue Then
            m_bContinue = False
            ' UpdateUI is raised only on leaving Continue, not on every reset.
            RaiseEvent UpdateUI(Me, False) ' proietto sull'UI lo stato Continue non valido
        End If
        ' resetto Id del comando Continue corrente
        m_nContinueId = -1
        ' resetto stato puntamento selezione punti 
        m_sepP1 = SEP.PT_STD
        m_sepP2 = SEP.PT_STD
        m_sepLast = SEP.PT_STD

        ' Scene status is reset before the end notification so listeners see the idle state.
        m_Scene.ResetStatus(bRedraw)

        ' se il comando aveva Continue, genero notifica di terminazione
        If bNotifyContExi Then
            ' The Continue command ends here, since its steps never returned to 0 through
            ' ProcessStatus.
            RaiseEvent OnExecCmdEnd(m_nLastCmd)
        End If
    End Sub

    Public Function GetStep() As Integer
        Return m_nStep
    End Function

    ' attivazione stato di Continue
    Public Sub SetContinue()
        m_bContinue = True
        ' Each activation starts with no current Continue Id.
        m_nContinueId = -1
    End Sub

    Public Function GetContinue() As Boolean
        Return m_bContinue
    End Function

    Public Function GetContinueId() As Integer
        Return m_nContinueId
    End Function

    ' ripetizione ultimo comando
    Public Function RepeatLastCommand() As Boolean
        ' se il comando utilizzava Continue, lo aggiorno per la ripetizione
        If m_bLastContinue Then
            ' Restores Continue mode if the repeated command was launched with it.
            SetContinue()
        End If
        ' procedo
        Return ExecuteCommand(m_nLastCmd)
    End Function


    Public Function ExecuteCommand(ByVal nCmd As CMD) As Boolean
        ' Returns False while a command is between steps, so neither a new command nor a repeat
        ' can interrupt it.
        If m_nStep <> 0 Then : Return False : End If      ' ExecuteCommand non può essere richiamata fra steps

        ' resetto status di vari comandi
        m_Scene.ResetStatusAnalyze()
        m_Scene.ResetStatusGetDistance()
        ' LINE2P keeps the tangent, perpendicular and minimum-distance point modes active; every
        ' other command clears them.
        If nCmd <> CMD.LINE2P Then
            m_Scene.DisableTangentPoint()
            m_Scene.DisablePerpendicularPoint()
            m_Scene.DisableMinDistPoint()
        End If

        m_nLastCmd = nCmd
        ' Captured at launch, so SetContinue must be called before ExecuteCommand for
        ' RepeatLastCommand to reuse it.
        m_bLastContinue = m_bContinue
        ' il primo step esegue la traslazione in update
        Return ProcessStatus()
    End Function

    ' determino lo stato operativo della macchina
    Private Function ProcessStatus() As Boolean
        Dim bCmd As Boolean = False
        ' An unlisted command leaves bCmd False.
        Select Case m_nLastCmd
            Case CMD.EXECLINE : bCmd = ProcessExecLine()
            Case CMD.GRID : bCmd = ProcessGrid()
            Case CMD.GRID_ELEVATION : bCmd = ProcessGridElevation()
            Case CMD.GRID_ORIGIN : bCmd = ProcessGridOrigin()
            Case CMD.GRID_ROTATE : bCmd = ProcessGridRotate()
            Case CMD.GRID_ROTATE3D : bCmd = ProcessGridRotate3D()
            Case CMD.GRID_3P : bCmd = ProcessGrid3P()
            Case CMD.GRID_PERPCURVE : bCmd = ProcessGridPerpObj()
            Case CMD.GRID_OBJ : bCmd = ProcessGridObj()
            Case CMD.GRID_INVERT : bCmd = ProcessGridInvert()
            Case CMD.NEWPART : bCmd = ProcessNewPart()
            Case CMD.NEWLAYER : bCmd = ProcessNewLayer()
            Case CMD.SETCURRPARTLAYER : bCmd = ProcessSetCurrPartLayer()
            Case CMD.RESETCURRPARTLAYER : bCmd = ProcessResetCurrPartLayer()
            Case CMD.LAYERCOLOR : bCmd = ProcessLayerColor()
            Case CMD.SELECTPARTLAYEROBJ : bCmd = ProcessSelectPartLayerObj()
            Case CMD.DESELECTPARTLAYEROBJ : bCmd = ProcessDeselectPartLayerObj()
            Case CMD.RELOCATEPARTLAYEROBJ : bCmd = ProcessRelocatePartLayerObj()
            Case CMD.COPYPARTLAYEROBJ : bCmd = ProcessCopyPartLayerObj()
            Case CMD.SHOW : bCmd = ProcessShow()
            Case CMD.HIDE : bCmd = ProcessHide()
            Case CMD.SETNAME : bCmd = ProcessSetName()
            Case CMD.SETINFO : bCmd = ProcessSetInfo()
            Case CMD.POINT : bCmd = ProcessPoint()
            Case CMD.VECTOR : bCmd = ProcessVector()
            Case CMD.FRAME : bCmd = ProcessFrame()
            Case CMD.LINE2P : bCmd = ProcessLine2P()
            Case CMD.LINEPDL : bCmd = ProcessLinePDL()
            Case CMD.LINEPVL : bCmd = ProcessLinePVL()
            Case CMD.CIRCLECP : bCmd = ProcessCircleCP()
            Case CMD.CIRCLECD : bCmd = ProcessCircleCD()
            Case CMD.CIRCLE3P : bCmd = ProcessCircle3P()
            Case CMD.ARCCSE : bCmd = ProcessArcCSE()
            Case CMD.ARC3P : bCmd = ProcessArc3P()
            Case CMD.ARC2PR : bCmd = ProcessArc2PR()
            Case CMD.ARCPDP : bCmd = ProcessArcPDP()
            Case CMD.ARCPVP : bCmd = ProcessArcPVP()
            Case CMD.BIARC : bCmd = ProcessBiArc()
            Case CMD.CURVEBEZIER : bCmd = ProcessCurveBezier()
            Case CMD.FILLET : bCmd = ProcessFillet()
            Case CMD.CHAMFER : bCmd = ProcessChamfer()
            Case CMD.RECTANGLE2P : bCmd = ProcessRectangle2P()
            Case CMD.POLYGON : bCmd = ProcessPolygon()
            Case CMD.POLYGONSIDE : bCmd = ProcessPolygonSide()
            Case CMD.TEXT : bCmd = ProcessText()
            Case CMD.TEXTPLUS : bCmd = ProcessTextPlus()
            Case CMD.LINEARDIMENSION : bCmd = ProcessLinearDimension()
            Case CMD.ALIGNEDDIMENSION : bCmd = ProcessAlignedDimension()
            Case CMD.ANGULARDIMENSION : bCmd = ProcessAngularDimension()
            Case CMD.ANGULARDIMENSIONPLUS : bCmd = ProcessAngularDimensionPlus()
            Case CMD.DIAMETRALDIMENSION : bCmd = ProcessDiametralDimension()
            Case CMD.RADIALDIMENSION : bCmd = ProcessRadialDimension()
            Case CMD.REGION : bCmd = ProcessRegion()
            Case CMD.PLANE : bCmd = ProcessPlane()
            Case CMD.EXTRUDE : bCmd = ProcessExtrude()
            Case CMD.REVOLVE : bCmd = ProcessRevolve()
            Case CMD.SCREW : bCmd = ProcessScrew()
            Case CMD.SWEPT : bCmd = ProcessSwept()
            Case CMD.RULED : bCmd = ProcessRuled()
            Case CMD.MERGESURF : bCmd = ProcessMergeSurf()
            Case CMD.EXPLODESURF : bCmd = ProcessExplodeSurf()
            Case CMD.APPROXSURF : bCmd = ProcessApproxSurf()
            Case CMD.INVERTSURF : bCmd = ProcessInvertSurf()
            Case CMD.MOVESURFVERTEX : bCmd = ProcessMoveSurfVertex()
            Case CMD.MOVESURFFACET : bCmd = ProcessMoveSurfFacet()
            Case CMD.EXTRACTSURFLOOPS : bCmd = ProcessExtractSurfLoops()
            Case CMD.EXTRACTSURFFACETLOOPS : bCmd = ProcessExtractSurfFacetLoops()
            Case CMD.SURFTMTOTRIANGLES : bCmd = ProcessSurfTmToTriangles()
            Case CMD.EXTRACTSURFFACET : bCmd = ProcessExtractSurfFacet()
            Case CMD.SOLIDADDSURF : bCmd = ProcessSolidAddSurf()
            Case CMD.SOLIDSUBTRACTSURF : bCmd = ProcessSolidSubtractSurf()
            Case CMD.SOLIDINTERSECTSURF : bCmd = ProcessSolidIntersectSurf()
            Case CMD.INTERSECTSURFSURF : bCmd = ProcessIntersectSurfSurf()
            Case CMD.CUTSURFSURF : bCmd = ProcessCutSurfSurf()
            Case CMD.TRIMSURFTMWITHCURVE : bCmd = ProcessCutSurfTmWithCurve()
            Case CMD.INVCUTSURFSURF : bCmd = ProcessInvCutSurfSurf()
            Case CMD.DELETE : bCmd = ProcessDelete()
            Case CMD.CHANGELAYER : bCmd = ProcessChangeLayer(False)
            Case CMD.CHANGELAYERGLOB : bCmd = ProcessChangeLayer(True)
            Case CMD.CHANGECOLOR : bCmd = ProcessChangeColor()
            Case CMD.RESETCOLOR : bCmd = ProcessResetColor()
            Case CMD.CHANGEALPHA : bCmd = ProcessChangeAlpha()
            Case CMD.INVERTCURVE : bCmd = ProcessInvertCurve()
            Case CMD.TRIMEXTENDCURVE : bCmd = ProcessExtendCurve()
            Case CMD.BREAKCURVE : bCmd = ProcessBreakCurve()
            Case CMD.SPLITCURVE : bCmd = ProcessSplitCurve()
            Case CMD.JOINCURVE : bCmd = ProcessJoinCurve()
            Case CMD.EXPLODECURVE : bCmd = ProcessExplodeCurve()
            Case CMD.MERGECURVESINCOMPO : bCmd = ProcessMergeCurvesInCompo()
            Case CMD.CHANGESTARTCURVE : bCmd = ProcessChangeStartCurve()
            Case CMD.SETCURVETHICKNESS : bCmd = ProcessSetCurveThickness()
            Case CMD.ARCFLIP : bCmd = ProcessArcFlip()
            Case CMD.ARCEXPLEMENTARY : bCmd = ProcessArcExplementary()
            Case CMD.MODIFYCURVE : bCmd = ModifyCurve()
            Case CMD.ADDPOINTCURVE : bCmd = AddPointCurve()
            Case CMD.REMOVEPOINTCURVE : bCmd = RemovePointCurve()
            Case CMD.CURVETOARC : bCmd = ProcessCurveToArc()
            Case CMD.CURVETOLINE : bCmd = ProcessCurveToLine()
            Case CMD.CLOSECOMPO : bCmd = ProcessCloseCompo()
            Case CMD.OPENCOMPO : bCmd = ProcessOpenCompo()
            Case CMD.APPROXCURVE : bCmd = ProcessApproxCurve(True)
            Case CMD.APPROXCURVEWITHLINES : bCmd = ProcessApproxCurve(False)
            Case CMD.MODIFYARCRADIUS : bCmd = ModifyArcRadius()
            Case CMD.MODIFYTEXT : bCmd = ModifyText()
            Case CMD.MOVE : bCmd = ProcessMove()
            Case CMD.ROTATE : bCmd = ProcessRotate()
            Case CMD.ROTATE3D : bCmd = ProcessRotate3D()
            Case CMD.MIRROR : bCmd = ProcessMirror()
            Case CMD.MIRROR3D : bCmd = ProcessMirror3D()
            Case CMD.SCALE : bCmd = ProcessScale()
            Case CMD.SCALE3D : bCmd = ProcessScale3D()
            Case CMD.OFFSET : bCmd = ProcessOffset()
            Case CMD.SELECTGROUP : bCmd = ProcessSelectGroup()
            Case CMD.CHANGESTATUS : bCmd = ProcessChangeStatus()
        End Select

        ' se finito
        If m_nStep = 0 Then
            ' notifico fine comando
            RaiseEvent OnExecCmdEnd(m_nLastCmd)
        End If

        Return bCmd
    End Function
#End Region

End Class
