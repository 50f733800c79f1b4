' Implements the interactive Offset command as a step machine driven by m_nStep, plus shared
' helpers, enumerations, event delegates and file, font, color and command-log services of
' Controller. ProcessOffset step 0 checks the selection, makes sure a drag group exists and fills
' the input box; while m_nStep is 1, ExecuteSpecialDataOffset turns the current point m_ptLast
' into a signed distance in m_dLast and a base point m_ptP1, and DragOffset previews the offset
' curves in the drag group. ProcessOffset step 1 then applies the offset for real, stores m_dLast
' and m_bLast for the next run and resets m_nStep to 0.
Imports OblanorInterface
Imports BelriZo.Utilities
Imports System.Windows.Forms


Partial Class Controller

    ' Eventi verso l'interfaccia

    ' Step e tipo input box

    ' Punti di riferimento operazioni
    ' Ultimi valori usati, memorizzati come doppio e come intero
    ' Scena su cui si opera

    ' Ultimo valore OffsetType utilizzato

    ' Colori personalizzati

    ' Command Log


    '*******************************************************************
    ' comando Offset
    '*******************************************************************

    ' procedura di offset
    Private Function ProcessOffset() As Boolean

        ' Step 0 sets the command up and step 1 applies it; any other value resets the step and
        ' returns False.
        Select Case m_nStep
            ' Step 0 - richiesta della curva
            Case 0
                ' Se nessun oggetto selezionato -> uscita
                If Not PrepareTransform(False, True) Then
                    ' With bOnlyPrepare True, PrepareTransform only checks that something is
                    ' selected and that a drag group exists or can be created, so a False here
                    ' ends the command without changing the step.
                    Return False
                End If
                ' Next step
                m_nStep = 1
                ' Ultimi valori
                m_dLast = m_dLastOffset
                m_dPrev = m_dLast
                ' The offset type starts at 0 on every run, and the first of the three combo
                ' entries below is the one added as selected.
                m_nLast = 0
                ' Scena in attesa selezione punto
                m_Scene.SetStatusSelPoint(False)
                ' Chiedo input valore offset
                RaiseEvent PrepareInputBox(OblanorMsg(2436), OblanorMsg(2437), OblanorMsg(2001), True, True)
                m_nInpType = IBT.TY_SPECIALDOUBLE
                ' The input box opens with the distance used last time, which step 1 stores in
                ' m_dLastOffset.
                SetInputBoxDouble(m_dLast, True)
                ' Preparo combo offset, predefinito con close
                RaiseEvent SetInputBoxCheck(m_bLastOffsetCheck)
                RaiseEvent AddInputBoxCombo(OblanorMsg(2438), True)
                RaiseEvent AddInputBoxCombo(OblanorMsg(2439), False)
                RaiseEvent AddInputBoxCombo(OblanorMsg(2440), False)
                ' aggiorno la visualizzazione
                OblanorDraw()
                ' Step 1 - esecuzione offset di ultimo elemento selezionato
            Case 1
                ' Modifico lo status della pagina
                m_Scene.ResetStatus(False)
                ' Lancio il comando
                Dim nNewId As Integer
                ' After the offset call, nErr greater than 0 is taken as the number of curves
                ' created with consecutive ids starting at nNewId (DragOffset moves nNewId to
                ' nNewId + nErr - 1), and 0 or less as a failure.
                Dim nErr As Integer
                ' Only the offset call is logged: logging is switched on just before it and off
                ' right after.
                EnableCommandLog()
                ' When m_bLast is set, the returned id and count are ignored, so this code neither
                ' erases nor renumbers the selected curve.
                If m_bLast Then
                    ' Si lavora in place
                    OblanorOffsetCurveAdv(OblanorGetLastSelectedObj(), m_dLast, m_nLast, nErr)
                Else
                    Dim nId As Integer = OblanorGetLastSelectedObj()
                    nNewId = OblanorOffsetCurveAdv(nId, m_dLast, m_nLast, nErr)
                    ' On success the source curve is erased; when exactly one curve came out it
                    ' takes over the old id, so references to that id stay valid. With nErr = 3
                    ' the source is erased and the three new curves keep their own ids.
                    If nErr > 0 Then
                        OblanorErase(nId)
                        If nErr = 1 Then
                            OblanorChangeId(nNewId, nId)
                        End If
                    End If
                End If
                DisableCommandLog()
                ' redisegno
                OblanorDraw()
                ' ultimi valori
                m_bLastOffsetCheck = m_bLast
                ' Saved so the next Offset opens with the same distance and check state.
                m_dLastOffset = m_dLast
                ' reset step
                m_nStep = 0
                ' The step is already back to 0 here, so the UI is refreshed for a finished
                ' command.
                RaiseEvent UpdateUI(Me, True)
                ' In qualunque caso termina
            Case Else
                ' reset step
                m_nStep = 0
                ' termina
                Return False
        End Select

        ' True means the step was handled; only a failed setup or an unexpected step returns
        ' False.
        Return True
    End Function
    '----------------------------------------------------------------------------
    Private Sub DragOffset()
        ' Preview runs only after step 0 has prepared the command and before step 1 applies it.
        If m_nStep = 1 Then
            ' Linea dal punto base al punto corrente
            OblanorSetGeoLine(m_ptP1, m_ptLast, True)
            ' Cancello oggetti di temporanei
            m_Scene.EraseDragGroup()
            ' Caricamento oggetti da trattare
            PrepareTransform(False, True)
            ' Processo curve
            Dim nLastId As Integer = OblanorGetLastSelectedObj()
            Dim nNewId As Integer, nErr As Integer
            ' Same call and parameters as step 1 of ProcessOffset, so the preview shows what Enter
            ' would produce.
            nNewId = OblanorOffsetCurveAdv(nLastId, m_dLast, m_nLast, nErr)
            If nErr <= 0 Then
                ' Segnalo
                Dim vtNorm As Vector3d, dAngTol As Double
                ' The failure message depends on whether the selected curve lies in a plane.
                If OblanorCurveIsFlat(nLastId, vtNorm, dAngTol) Then
                    RaiseEvent OutputInfo(Me, OblanorMsg(2056))
                Else
                    RaiseEvent OutputInfo(Me, OblanorMsg(2057))
                End If
            Else
                ' Sposto le nErr nuove curve nel gruppo di Drag
                For i As Integer = 0 To nErr - 1
                    OblanorRelocateGlob(nNewId + i, m_Scene.GetDragGroup(), GDB_POS.LAST_SON)
                Next
                ' An empty text clears any earlier failure message.
                RaiseEvent OutputInfo(Me, "")
            End If
            ' Aggiorno vista
            OblanorDraw()
        End If
    End Sub
    '----------------------------------------------------------------------------
    Private Function ExecuteSpecialDataOffset() As Boolean
        ' se primo passo
        If m_nStep = 1 Then
            ' nome curva
            Dim nCurveId As Integer = OblanorGetLastSelectedObj()
            ' punto globale dell'ultimo punto in locale
            Dim ptTarget As Point3d
            ' The cursor point is expressed in the curve's own frame so the distance and side test
            ' are done there.
            ptTarget = m_ptLast.Loc(nCurveId)
            ' calcola se il punto è a sinistra o a destra della curva
            Dim vtUp As Vector3d
            ' The grid Z axis, in the curve's frame, is the up direction that decides which side
            ' is left and which is right.
            vtUp = OblanorGetGridVersZ().Loc(nCurveId)
            Dim bOk As Boolean
            Dim dDist As Double, nSide As Integer
            Dim ptNear As Point3d
            ' Finds the nearest point on the curve and the side of the target; nSide is used below
            ' only as the sign of the distance.
            bOk = OblanorPointCurveDistSide(ptTarget, nCurveId, vtUp, nCurveId, dDist, ptNear, nSide)
            If bOk Then
                ' set punto base
                m_ptP1 = ptNear.Glob(nCurveId)
                ' offset da applicare
                Dim vtOffs As Vector3d
                vtOffs = m_ptLast - m_ptP1
                ' Removes the component along grid Z (v minus (v·Z)Z), so only the in-plane
                ' distance counts: with vtOffs (3,4,5) and Z (0,0,1) this gives (3,4,0) and length
                ' 5, so nSide = -1 makes m_dLast -5.
                vtOffs = vtOffs - (vtOffs * OblanorGetGridVersZ() * OblanorGetGridVersZ())
                Dim dLen As Double
                dLen = vtOffs.Len()
                m_dLast = dLen * nSide
                ' verifico se è una curva di estrusione
                Dim vtExtr As Vector3d
                ' For a curve with a non-negligible extrusion direction, the side sign is tied to
                ' that direction rather than to the grid.
                If OblanorCurveExtrusion(nCurveId, vtExtr) And Not vtExtr.IsSmall() Then
                    vtUp = OblanorGetGridVersZ()
                    ' An extrusion pointing against grid Z flips left and right; the -0.001
                    ' tolerance leaves nearly perpendicular extrusions unchanged.
                    If vtExtr * vtUp.Loc(nCurveId) < -0.001 Then
                        ' Devo invertire l'offset (OFF_LEFT/OFF_RIGHT)
                        m_dLast = -m_dLast
                    End If
                End If
            End If
        End If
        ' Always False; the results are only m_ptP1 and m_dLast, and if the distance query fails
        ' both keep their previous values.
        Return False
    End Function


#Region "Functions"

    '----------------------------------------------------------------------------
    'procedura di preparazione per il comando
    Private Function PrepareTransform(Optional ByVal bAllSelected As Boolean = True, Optional ByVal bOnlyPrepare As Boolean = False) As Boolean

        'Se nessun oggetto selezionato -> uscita
        If OblanorGetFirstSelectedObj() = -1 Then Return False

        'se non era ancora stato creato un gruppo di DRAG
        If m_Scene.GetDragGroup() = -1 Then 'se la creazione non va a buon fine -> uscita
            ' The drag group is created once and reused until it is erased.
            If Not m_Scene.CreateDragGroup() Then Return False
        End If

        'se serve solo la preparazione -> uscita
        If bOnlyPrepare Then Return True

        'se va preparata solo l'ultima selezionata
        If Not bAllSelected Then
            'la metto come riferimento
            Dim nLastId As Integer
            ' Used when bAllSelected is False: only the last selected object goes into the drag
            ' group.
            nLastId = OblanorGetLastSelectedObj()

            'se fallisce va svuotato il gruppo e ritorno False
            If nLastId = -1 Or m_Scene.AddToDragGroup(nLastId) = -1 Then
                ' On any failure the group is erased, so it is never left partly filled.
                m_Scene.EraseDragGroup()
                Return False
            End If
        Else
            'altrimenti sposto tutte le selezionate
            Dim nEntId As Integer = OblanorGetFirstSelectedObj()
            ' Walks the selection with the first/next enumerator until it returns -1.
            While nEntId <> -1
                'se fallisce va svuotato il gruppo e ritorno False
                If m_Scene.AddToDragGroup(nEntId) = -1 Then
                    m_Scene.EraseDragGroup()
                    Return False
                End If
                nEntId = OblanorGetNextSelectedObj()
            End While
        End If

        'è andata
        Return True
    End Function
    '----------------------------------------------------------------------------
    Private Function GridLenFromGlobLen(ByVal vtLen As Vector3d) As Double
        Dim fGrid As Frame3d = OblanorGetGridFrame()
        vtLen.ToLoc(fGrid)
        ' Length of the vector projected onto the grid plane; its grid Z part is dropped, so
        ' (3,4,7) in grid coordinates gives 5.
        Return Math.Sqrt(vtLen.x * vtLen.x + vtLen.y * vtLen.y)
    End Function
    '----------------------------------------------------------------------------
    Private Function GridAngFromGlobDir(ByVal vtDir As Vector3d) As Double
        Dim dDist As Double, dTheta As Double, dPhi As Double
        Dim fGrid As Frame3d = OblanorGetGridFrame()
        vtDir.ToLoc(fGrid)
        ' dPhi is the in-plane angle measured from grid X.
        vtDir.ToSpherical(dDist, dTheta, dPhi)
        ' One correction of 360 brings values just outside ±180 back inside: 270 becomes -90.
        If (dPhi > 180) Then
            dPhi -= 360
        ElseIf (dPhi < -180) Then
            dPhi += 360
        End If
        Return dPhi
    End Function
    '----------------------------------------------------------------------------
    Private Function GlobDirFromGridAng(ByVal dGridAngDeg As Double) As Vector3d
        Dim vtDir As Vector3d, vtAx As Vector3d
        vtDir = Vector3d.X_AX
        vtAx = Vector3d.Z_AX
        ' Rotating grid X about grid Z by the given angle gives the in-plane direction; the grid
        ' frame then expresses it globally, as the reverse of GridAngFromGlobDir for directions in
        ' the grid plane.
        vtDir.Rotate(vtAx, dGridAngDeg)
        Dim fGrid As Frame3d = OblanorGetGridFrame()
        vtDir.ToGlob(fGrid)
        Return vtDir
    End Function

#End Region

    ' Enumerazioni
    Public Enum CMD As Integer
        ''' <summary>
        ''' Each command has an explicit integer value; OnExecCmdEndEventHandler passes a value of
        ''' this type.
        ''' </summary>
        NULL = 0
        EXECLINE = 1
        GRID = 2
        GRID_ELEVATION = 3
        GRID_ORIGIN = 4
        GRID_ROTATE = 5
        GRID_ROTATE3D = 6
        GRID_3P = 7
        GRID_PERPCURVE = 8
        GRID_OBJ = 9
        NEWPART = 10
        NEWLAYER = 11
        SETCURRPARTLAYER = 12
        RESETCURRPARTLAYER = 13
        LAYERCOLOR = 14
        SELECTPARTLAYEROBJ = 15
        DESELECTPARTLAYEROBJ = 16
        RELOCATEPARTLAYEROBJ = 17
        COPYPARTLAYEROBJ = 18
        SHOW = 19
        HIDE = 20
        SETNAME = 21
        SETINFO = 22
        POINT = 23
        VECTOR = 24
        FRAME = 25
        LINE2P = 26
        LINEPDL = 27
        LINEPVL = 28
        CIRCLECP = 29
        CIRCLECD = 30
        ARCCSE = 31
        ARC3P = 32
        ARCPDP = 33
        ARCPVP = 34
        FILLET = 35
        CHAMFER = 36
        RECTANGLE2P = 37
        POLYGON = 38
        POLYGONSIDE = 39
        TEXT = 40
        TEXTPLUS = 41
        REGION = 42
        PLANE = 43
        EXTRUDE = 44
        REVOLVE = 45
        SCREW = 46
        SWEPT = 47
        RULED = 48
        MERGESURF = 49
        EXPLODESURF = 50
        INVERTSURF = 51
        DELETE = 52
        CHANGELAYER = 53
        CHANGELAYERGLOB = 54
        CHANGECOLOR = 55
        RESETCOLOR = 56
        CHANGEALPHA = 57
        INVERTCURVE = 58
        CHANGESTARTCURVE = 59
        TRIMEXTENDCURVE = 60
        BREAKCURVE = 61
        SPLITCURVE = 62
        JOINCURVE = 63
        EXPLODECURVE = 64
        SETCURVETHICKNESS = 65
        MOVE = 66
        ROTATE = 67
        ROTATE3D = 68
        MIRROR = 69
        MIRROR3D = 70
        SCALE = 71
        SCALE3D = 72
        OFFSET = 73
        SELECTGROUP = 74
        MODIFYTEXT = 75
        EXTRACTSURFLOOPS = 76
        EXTRACTSURFFACETLOOPS = 77
        SOLIDADDSURF = 78
        SOLIDSUBTRACTSURF = 79
        SOLIDINTERSECTSURF = 80
        INTERSECTSURFSURF = 81
        LINEARDIMENSION = 82
        ALIGNEDDIMENSION = 83
        EXTRACTSURFFACET = 84
        CUTSURFSURF = 85
        INVCUTSURFSURF = 86
        MERGECURVESINCOMPO = 87
        CIRCLE3P = 88
        MODIFYCURVE = 89
        ADDPOINTCURVE = 90
        REMOVEPOINTCURVE = 91
        ARCFLIP = 92
        ARCEXPLEMENTARY = 93
        CURVETOARC = 94
        CURVETOLINE = 95
        CLOSECOMPO = 96
        OPENCOMPO = 97
        APPROXCURVE = 98
        APPROXCURVEWITHLINES = 99
        MODIFYARCRADIUS = 100
        SURFTMTOTRIANGLES = 101
        APPROXSURF = 102
        MOVESURFVERTEX = 103
        MOVESURFFACET = 104
        ANGULARDIMENSION = 105
        ANGULARDIMENSIONPLUS = 106
        DIAMETRALDIMENSION = 107
        RADIALDIMENSION = 108
        CHANGESTATUS = 109
        ARC2PR = 110
        GRID_INVERT = 111
        BIARC = 112
        CURVEBEZIER = 113
        TRIMSURFTMWITHCURVE = 114
    End Enum

    Public Enum GRID_TYPE As Integer
        NONE = 0
        TOP = 1
        FRONT = 2
        RIGHT = 3
        BACK = 4
        LEFT = 5
        BOTTOM = 6
        VIEW = 7
    End Enum

    ''' <summary>
    ''' Kinds of value the input box asks for; Offset uses TY_SPECIALDOUBLE.
    ''' </summary>
    Private Enum IBT As Integer
        TY_NULL = 0
        TY_STRING = 1
        TY_INTEGER = 2
        TY_DOUBLE = 3
        TY_DIRECTION = 4
        TY_LENGTH = 5
        TY_SPECIALDOUBLE = 6
        TY_2DOUBLE = 7
        TY_3DOUBLE = 8
        TY_POINT3D = 9
        TY_VECTOR3D = 10
        TY_DOUBLE_OR_POINT3d = 11
    End Enum

    ' Delegati degli eventi
    Public Delegate Sub AddInputBoxComboEventHandler(ByVal sText As String, ByVal bSelected As Boolean)
    Public Delegate Sub OnExecCmdEndEventHandler(ByVal command As Controller.CMD)
    Public Delegate Sub OnExecutedScriptEventHandler(ByVal sender As Object, ByVal sFile As String, ByVal bOk As Boolean, ByVal sError As String)
    Public Delegate Sub OnExecutingScriptEventHandler(ByVal sender As Object)
    Public Delegate Sub OnExportedProjectEventHandler(ByVal sender As Object, ByVal sFile As String, ByVal bOk As Boolean)
    Public Delegate Sub OnExportingProjectEventHandler(ByVal sender As Object)
    Public Delegate Sub OnImportedProjectEventHandler(ByVal sender As Object, ByVal sFile As String, ByVal bOk As Boolean)
    ''' <summary>
    ''' nFlag is ByRef, so handlers can pass a value back to the caller.
    ''' </summary>
    Public Delegate Sub OnImportingProjectEventHandler(ByVal sender As Object, ByVal nType As Integer, ByRef nFlag As Integer)
    Public Delegate Sub OnInsertedProjectEventHandler(ByVal sender As Object, ByVal sFile As String, ByVal bOk As Boolean)
    Public Delegate Sub OnInsertingProjectEventHandler(ByVal sender As Object, ByVal nType As Integer, ByRef nFlag As Integer)
    Public Delegate Sub OnNewProjectEventHandler(ByVal sender As Object, ByVal bOk As Boolean)
    Public Delegate Sub OnOpenProjectEventHandler(ByVal sender As Object, ByVal sFile As String, ByVal bOk As Boolean)
    Public Delegate Sub OnOpeningProjectEventHandler(ByVal sender As Object)
    Public Delegate Sub OnSavedObjectEventHandler(ByVal sender As Object, ByVal sFile As String, ByVal bOk As Boolean)
    Public Delegate Sub OnSavedProjectEventHandler(ByVal sender As Object, ByVal sFile As String, ByVal bOk As Boolean)
    Public Delegate Sub OnSavingObjectEventHandler(ByVal sender As Object, ByVal sFile As String)
    Public Delegate Sub OnSavingProjectEventHandler(ByVal sender As Object, ByVal sFile As String)
    Public Delegate Sub OutputInfoEventHandler(ByVal sender As Object, ByVal sText As String)
    ''' <summary>
    ''' ProcessOffset raises this with the title, the label and the check label, showing both the
    ''' combo and the button.
    ''' </summary>
    Public Delegate Sub PrepareInputBoxEventHandler(ByVal sTitle As String, ByVal sLabel As String, ByVal sCheckLabel As String, ByVal bShowCombo As Boolean, ByVal bShowBtn As Boolean)
    Public Delegate Sub SetInputBoxCheckEventHandler(ByVal bCheck As Boolean)
    Public Delegate Sub SetInputBoxTextEventHandler(ByVal sText As String)
    Public Delegate Sub UpdateUIEventHandler(ByVal sender As Object, ByVal bReloadUI As Boolean)


    ' Gestione dei file correnti
    '----------------------------------------------------------------------------
    Public Function GetCurrPart() As Integer
        Return OblanorGetCurrPart()
    End Function
    '----------------------------------------------------------------------------
    Public Function GetCurrLayer() As Integer
        Return OblanorGetCurrLayer()
    End Function
    '----------------------------------------------------------------------------
    Public Function SetCurrFile(ByVal sFile As String) As Boolean
        Return OblanorSetCurrFilePath(sFile)
    End Function
    '----------------------------------------------------------------------------
    Public Function ResetCurrFile() As Boolean
        ' Passing an empty path clears the current file path.
        Return OblanorSetCurrFilePath("")
    End Function
    '----------------------------------------------------------------------------
    Public Function GetCurrFile() As String
        Dim sTmp As String
        sTmp = String.Empty
        ' The path is returned through the ByRef argument.
        OblanorGetCurrFilePath(sTmp)
        Return sTmp
    End Function
    '----------------------------------------------------------------------------
    Public Sub SetModified(Optional ByVal bReloadUI As Boolean = True)
        OblanorSetModified()
        ' Every change of the modified flag also raises UpdateUI so the interface can reflect it.
        RaiseEvent UpdateUI(Me, bReloadUI)
    End Sub
    '----------------------------------------------------------------------------
    Public Sub ResetModified(Optional ByVal bReloadUI As Boolean = True)
        OblanorResetModified()
        RaiseEvent UpdateUI(Me, bReloadUI)
    End Sub
    '----------------------------------------------------------------------------
    Public Function GetModified() As Boolean
        Return OblanorGetModified()
    End Function
    '----------------------------------------------------------------------------
    Public Function ManageModified() As Boolean
        ' Returns True when it is fine to go on (nothing modified, Yes after saving, or No) and
        ' False when the dialog is cancelled or closed.
        If Not GetModified() Then Return True
        Dim sActualMsg As String = "Save changes"
        Dim sActualFile As String = GetCurrFile()
        If Not String.IsNullOrEmpty(sActualFile) Then
            sActualMsg &= " to " & sActualFile
        End If
        sActualMsg &= " ?"
        Select Case MessageBox.Show(m_Scene, sActualMsg, "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                ' True is returned once SaveProject has been called; its result is not checked
                ' here.
                SaveProject(NGE.CMPTEXT)
                Return True
            Case DialogResult.No
                Return True
        End Select
        Return False
    End Function
    '-------------------------------------------------------------------------------
    ' gestione dei font
    Private Sub LoadFonts()
        ' The list is rebuilt from scratch on each call.
        m_sFonts.Clear()
        ' carico tutti i file ".nfe" presenti nella directory CAM\fonts 
        Dim sFCamDir As String
        sFCamDir = String.Empty
        OblanorGetNfeFontDir(sFCamDir)
        If Not String.IsNullOrWhiteSpace(sFCamDir) Then
            ' Only the file name with its extension is kept; the directory must exist when the
            ' path is not blank.
            Dim aFiles As String() = System.IO.Directory.GetFiles(sFCamDir, "*.nfe")
            For Each sFile As String In aFiles
                m_sFonts.Add(System.IO.Path.GetFileName(sFile))
            Next
        End If
        ' loading the default font families
        For Each ffTmp As System.Drawing.FontFamily In System.Drawing.FontFamily.Families
            ' System font family names follow the .nfe names, with no check for duplicates.
            m_sFonts.Add(ffTmp.Name)
        Next
    End Sub
    '-------------------------------------------------------------------------------
    Public Function SetUseCustomColors(ByVal bUse As Boolean, ByVal sCustColSect As String, ByVal sCustColKey As String) As Boolean
        m_bCustomColors = bUse
        ' Section and key are kept only while custom colors are on; otherwise they are cleared,
        ' and the function always returns True.
        If m_bCustomColors Then
            m_sCustColSect = sCustColSect
            m_sCustColKey = sCustColKey
        Else
            m_sCustColSect = ""
            m_sCustColKey = ""
        End If
        Return True
    End Function
    '-------------------------------------------------------------------------------
    Private Function SelectColor(ByVal Col As Color3d, ByRef NewCol As Color3d) As Boolean
        Dim sIniFile As String = ""
        OblanorGetIniFile(sIniFile)
        Dim lCustColors As New List(Of Integer)
        If m_bCustomColors Then
            'Ricavo dall'ini eventuali colori personalizzati
            Dim sNums As String = ""
            OblanorGetStringUtf8FromIni(m_sCustColSect, m_sCustColKey, "", sNums, sIniFile)
            ' The ini value is a comma-separated list of integers; entries that do not parse are
            ' skipped, so "12,x,34" loads 12 and 34.
            Dim sLitColors() As String = sNums.Split(New Char() {","c})
            For Each sColor As String In sLitColors
                Dim nNum As Integer
                If Integer.TryParse(sColor, nNum) Then lCustColors.Add(nNum)
            Next
        End If
        Dim cd As New ColorDialog()
        cd.FullOpen = True
        cd.CustomColors = lCustColors.ToArray()
        cd.Color = Col.ToColor()
        ' On cancel NewCol is left unchanged and the ini is not written.
        If cd.ShowDialog() <> DialogResult.OK Then Return False
        NewCol.FromColor(cd.Color)
        If m_bCustomColors Then
            'Salvo i colori modificati nell'ini
            Dim sNums As String = ""
            For Each cNum As Integer In cd.CustomColors
                ' Each value is written with a trailing comma, and the Trim below removes the last
                ' one, so 12 and 34 are saved as "12,34".
                sNums &= cNum.ToString() & ","
            Next
            sNums = sNums.Trim(New Char() {" "c, ","c})
            OblanorWriteStringUtf8toIni(m_sCustColSect, m_sCustColKey, sNums, sIniFile)
        End If
        Return True
    End Function
    '----------------------------------------------------------------------------
    Public Function SetCommandLog(ByVal bCmdLog As Boolean, ByVal sCmdLogDir As String, ByVal sCmdLogFile As String) As Boolean
        ' switch per Command Log
        m_bCommandLog = bCmdLog
        If m_bCommandLog Then
            ' The backup name has no directory, because RenameFile takes only the new file name
            ' and keeps the file in its folder.
            Dim sCmdLogBak As String = sCmdLogFile & ".bak"
            Dim sFullCmdLogFile As String = sCmdLogDir & "\" & sCmdLogFile
            Dim sFullCmdLogBak As String = sCmdLogDir & "\" & sCmdLogBak
            ' verifico se il file è occupato da altra istanza di INO
            If FileInUse(sFullCmdLogFile) Then
                m_bCommandLog = False
                Return False
            ElseIf My.Computer.FileSystem.FileExists(sFullCmdLogFile) Then
                ' se c'è già un file di log, lo salvo con estensione .bak e cancello l'eventuale esistente
                If My.Computer.FileSystem.FileExists(sFullCmdLogBak) Then
                    ' Only one backup is kept: an old .bak is deleted before the current log is
                    ' renamed to it.
                    My.Computer.FileSystem.DeleteFile(sFullCmdLogBak)
                End If
                My.Computer.FileSystem.RenameFile(sFullCmdLogFile, sCmdLogBak)
            End If
            ' The logger is only configured here; EnableCommandLog and DisableCommandLog switch it
            ' on and off around each operation.
            OblanorSetCommandLogger(sFullCmdLogFile)
        End If
        ' True is also returned when logging is switched off, and the logger is not touched then.
        Return True
    End Function
    '----------------------------------------------------------------------------
    Public Function GetCommandLog() As Boolean
        Return m_bCommandLog
    End Function
    '-------------------------------------------------------------------------------
    Private Sub EnableCommandLog()
        If m_bCommandLog Then
            ' Logging starts only when SetCommandLog turned it on.
            OblanorEnableCommandLogger()
        End If
    End Sub
    '-------------------------------------------------------------------------------
    Private Sub DisableCommandLog()
        ' Called whether or not logging was enabled, so the logger is always left off after an
        ' operation.
        OblanorDisableCommandLogger()
    End Sub

End Class
