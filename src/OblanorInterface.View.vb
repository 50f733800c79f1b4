' Forwards each call for the graphics library to whichever of two native builds matches the
' running process. Every public wrapper tests IntPtr.Size and calls a private import with the
' suffix _32, bound to C_sDllEgn, or _64, bound to C_sDllEgn64. Both imports use the same
' EntryPoint name and the same parameter list. Wrappers pass their arguments through unchanged,
' except that Point values are split into separate X and Y integers. OblanorGetSceneInfo and
' OblanorGetPhotoPath instead receive a native string pointer, copy it into a managed string and
' hand the buffer to OblanorFreeMemory. Scene, selection, snap, camera, texture and photo state is
' held by the library, not by this module.
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Partial Public Module OblanorInterface
    ' ---------------------------------------------------------------------------
    ' Funzioni comuni dell'Interfaccia grafica delle librerie OblanorUI
    ' che usano la firma per SO 32bit e viceversa la firma per SO 64bit.
    ' ---------------------------------------------------------------------------
    ' Home
    ' OblanorGetAxisMin,                        Recupera il valore minimo per il range di movimento di un asse
    Public Function OblanorGetAxisMin(ByVal sAxis As String, ByRef dMin As Double) As Boolean
        ' IntPtr.Size is 4 only in a 32-bit process and 8 in a 64-bit one, so this test sends the
        ' call to the _32 import bound to C_sDllEgn or to the _64 import bound to C_sDllEgn64.
        ' Every wrapper below repeats the same test. P/Invoke resolves an import only when it is
        ' first called, so the library for the other bitness is never loaded.
        If (IntPtr.Size = 4) Then
            ' sAxis is marshalled as a UTF-16 string because the import sets CharSet.Unicode. dMin
            ' goes by reference, so the library writes the minimum straight into the caller's
            ' variable. The Boolean is returned as the library gave it. When it is False, dMin is
            ' not reset here and keeps whatever the library left in it.
            Return OblanorGetAxisMin_32(sAxis, dMin)
        Else
            ' Same arguments in the same order as the 32-bit branch. The two imports differ only
            ' in the library constant, so any change to this signature must be made to both
            ' declarations and to both branches here.
            Return OblanorGetAxisMin_64(sAxis, dMin)
        End If
    End Function
    ' OblanorGetAxisMax,                        Recupera il valore massimo per il range di movimento di un asse
    Public Function OblanorGetAxisMax(ByVal sAxis As String, ByRef dMax As Double) As Boolean
        ' Same shape as OblanorGetAxisMin, with dMax filled by reference. Nothing here checks that
        ' the maximum read for an axis is above the minimum read for the same sAxis.
        If (IntPtr.Size = 4) Then
            Return OblanorGetAxisMax_32(sAxis, dMax)
        Else
            Return OblanorGetAxisMax_64(sAxis, dMax)
        End If
    End Function
    ' OblanorGetAxisHomePos,                    Recupera il valore di home per un asse
    Public Function OblanorGetAxisHomePos(ByVal sAxis As String, ByRef dHome As Double) As Boolean
        ' dHome comes back by reference for the same kind of axis key as the min and max calls.
        ' This wrapper does not check that it lies inside that range.
        If (IntPtr.Size = 4) Then
            Return OblanorGetAxisHomePos_32(sAxis, dHome)
        Else
            Return OblanorGetAxisHomePos_64(sAxis, dHome)
        End If
    End Function

    ' ---------------------------------------------------------------------------
    ' Machinings
    ' OblanorLoadTool,                          Carica la geometria (vista) di un utensile
    Public Function OblanorLoadTool(ByVal sHead As String, ByVal nExit As Integer, ByVal sTool As String) As Boolean
        ' sHead, nExit and sTool reach the library in that order on both paths. Both strings are
        ' marshalled as UTF-16, and nExit is forwarded as a plain Integer with no range check.
        If (IntPtr.Size = 4) Then
            Return OblanorLoadTool_32(sHead, nExit, sTool)
        Else
            Return OblanorLoadTool_64(sHead, nExit, sTool)
        End If
    End Function
    ' OblanorResetHeadSet,                      Resetta i dati relativi ad un gruppo testa macchina
    Public Function OblanorResetHeadSet(ByVal sHead As String) As Boolean
        ' Takes only a head name, the same kind of string that OblanorLoadTool takes as its first
        ' argument. No tool or exit index is involved.
        If (IntPtr.Size = 4) Then
            Return OblanorResetHeadSet_32(sHead)
        Else
            Return OblanorResetHeadSet_64(sHead)
        End If
    End Function
    ' OblanorSetMachineLook,                    Setta il modo di visualizzazione della macchina
    Public Function OblanorSetMachineLook(ByVal nFlag As Integer) As Boolean
        ' nFlag is forwarded as a plain Integer. No bits or range are checked here, so its meaning
        ' rests entirely with the library.
        If (IntPtr.Size = 4) Then
            Return OblanorSetMachineLook_32(nFlag)
        Else
            Return OblanorSetMachineLook_64(nFlag)
        End If
    End Function

    ' ---------------------------------------------------------------------------
    ' Scene
    ' OblanorInitScene,                         Inizializza la scena della grafica da agganciare al controllo Windows
    Public Function OblanorInitScene(ByVal hWnd As IntPtr, ByVal nDriver As Integer, ByVal b2Buff As Boolean, ByVal nColorBits As Integer, ByVal nDepthBits As Integer) As Boolean
        ' hWnd is passed as an IntPtr, so it is 4 bytes on the 32-bit path and 8 on the 64-bit
        ' path, matching the native handle size in each. b2Buff goes as a 4-byte Win32 BOOL, the
        ' default marshalling for Boolean. None of the later wrappers takes a window handle, so
        ' any link to the window is kept by the library.
        If (IntPtr.Size = 4) Then
            Return OblanorInitScene_32(hWnd, nDriver, b2Buff, nColorBits, nDepthBits)
        Else
            Return OblanorInitScene_64(hWnd, nDriver, b2Buff, nColorBits, nDepthBits)
        End If
    End Function
    ' OblanorGetSceneInfo,                      Informazioni sulla scena
    Public Function OblanorGetSceneInfo(ByRef sInfo As String) As Boolean
        ' pt starts as IntPtr.Zero, the default for a Dim without an initializer. The import then
        ' fills it through its ByRef parameter.
        Dim pt As IntPtr
        Dim b As Boolean
        If (IntPtr.Size = 4) Then
            ' The import has no CharSet because it passes no string. The text behind pt is decoded
            ' here as UTF-16 with PtrToStringUni.
            b = OblanorGetSceneInfo_32(pt)
        Else
            b = OblanorGetSceneInfo_64(pt)
        End If
        ' Only a successful call produces a buffer to read and release. On failure pt is neither
        ' read nor passed to OblanorFreeMemory.
        If (b) Then
            ' PtrToStringUni copies the characters up to the first null into a new managed string.
            ' Because of that, sInfo stays valid after the native buffer is released on the next
            ' line.
            sInfo = Marshal.PtrToStringUni(pt)
            ' Release has to come after the copy. In the other order, the read would touch memory
            ' the library has already taken back.
            OblanorFreeMemory(pt)
        Else
            ' sInfo is assigned on the failure path too, so after any call the caller never holds
            ' text from an earlier call.
            sInfo = String.Empty
        End If
        Return b
    End Function
    ' OblanorSetBackground,                     Setta Background
    Public Function OblanorSetBackground(ByRef colTop As Color3d, ByRef colBottom As Color3d, Optional ByVal bRedraw As Boolean = True) As Boolean
        ' Both colours are ByRef here and in the imports, so the library receives references to
        ' the caller's Color3d variables. bRedraw defaults to True, so a call that omits it passes
        ' True.
        If (IntPtr.Size = 4) Then
            Return OblanorSetBackground_32(colTop, colBottom, bRedraw)
        Else
            Return OblanorSetBackground_64(colTop, colBottom, bRedraw)
        End If
    End Function
    ' OblanorSetLineAttribs,                    Setta spessore linee
    Public Function OblanorSetLineAttribs(ByVal nWidth As Integer) As Boolean
        ' nWidth is forwarded unchanged. A zero or negative width is not rejected here and is left
        ' to the library.
        If (IntPtr.Size = 4) Then
            Return OblanorSetLineAttribs_32(nWidth)
        Else
            Return OblanorSetLineAttribs_64(nWidth)
        End If
    End Function
    ' OblanorSetMarkAttribs,                    Setta colore i marcatori
    Public Function OblanorSetMarkAttribs(ByRef colMark As Color3d, ByRef colMark2 As Color3d) As Boolean
        ' Two colours are sent by reference in the order colMark, colMark2. The one-argument
        ' overload below relies on this pair.
        If (IntPtr.Size = 4) Then
            Return OblanorSetMarkAttribs_32(colMark, colMark2)
        Else
            Return OblanorSetMarkAttribs_64(colMark, colMark2)
        End If
    End Function
    ''' <summary>
    ''' The single-colour overload passes colMark as both arguments, so both marker colours end up
    ''' the same. Because both parameters are ByRef, the library receives two references to the same
    ''' caller variable.
    ''' </summary>
    Public Function OblanorSetMarkAttribs(ByRef colMark As Color3d) As Boolean
        Return OblanorSetMarkAttribs(colMark, colMark)
    End Function
    ' OblanorSetSelSurfAttribs,                 Setta il colore delle superfici selezionate
    Public Function OblanorSetSelSurfAttribs(ByRef colSelSurf As Color3d) As Boolean
        ' A single Color3d goes by reference. There is no redraw flag here, unlike
        ' OblanorSetBackground.
        If (IntPtr.Size = 4) Then
            Return OblanorSetSelSurfAttribs_32(colSelSurf)
        Else
            Return OblanorSetSelSurfAttribs_64(colSelSurf)
        End If
    End Function
    ' OblanorSetGeoLineAttribs,                 Setta attributi geocantuccio lineare
    Public Function OblanorSetGeoLineAttribs(ByRef colGl As Color3d) As Boolean
        ' Sets only the colour used for the linear geocantuccio. The points are set separately by
        ' OblanorSetGeoLine and cleared by OblanorResetGeoLine.
        If (IntPtr.Size = 4) Then
            Return OblanorSetGeoLineAttribs_32(colGl)
        Else
            Return OblanorSetGeoLineAttribs_64(colGl)
        End If
    End Function
    ' OblanorSetGeoTriaAttribs,                 Setta attributi geocantuccio triangolare
    Public Function OblanorSetGeoTriaAttribs(ByRef colGt As Color3d) As Boolean
        ' Colour counterpart for the triangular shape that OblanorSetGeoTria draws. Like the
        ' linear setter, it takes a single Color3d by reference and no redraw flag.
        If (IntPtr.Size = 4) Then
            Return OblanorSetGeoTriaAttribs_32(colGt)
        Else
            Return OblanorSetGeoTriaAttribs_64(colGt)
        End If
    End Function
    ' OblanorSetWinRectAttribs,                 Setta attributi rettangolo di selezione
    Public Function OblanorSetWinRectAttribs(ByVal bOutline As Boolean, ByRef colWr As Color3d) As Boolean
        ' bOutline comes before the colour here. The other attribute setters take only colours, so
        ' the argument order differs from theirs.
        If (IntPtr.Size = 4) Then
            Return OblanorSetWinRectAttribs_32(bOutline, colWr)
        Else
            Return OblanorSetWinRectAttribs_64(bOutline, colWr)
        End If
    End Function
    ' OblanorSetGlobFrameShow,                  Setta visualizzazione riferimento globale
    Public Function OblanorSetGlobFrameShow(ByVal bShow As Boolean) As Boolean
        ' One Boolean, marshalled as a 4-byte BOOL, with no redraw flag.
        If (IntPtr.Size = 4) Then
            Return OblanorSetGlobFrameShow_32(bShow)
        Else
            Return OblanorSetGlobFrameShow_64(bShow)
        End If
    End Function
    ' OblanorSetGridShow,                       Setta visualizzazione griglia e/o riferimento griglia
    Public Function OblanorSetGridShow(ByVal bShowGrid As Boolean, ByVal bShowFrame As Boolean) As Boolean
        ' The two flags are independent, so any of the four combinations can be sent. Because both
        ' are Booleans in a fixed order, swapping them still compiles but shows the grid frame in
        ' place of the grid.
        If (IntPtr.Size = 4) Then
            Return OblanorSetGridShow_32(bShowGrid, bShowFrame)
        Else
            Return OblanorSetGridShow_64(bShowGrid, bShowFrame)
        End If
    End Function
    ' OblanorSetGridGeo,                        Setta geography di griglia (Xmin=Ymin=-dSnap*nExtSstep, Xmax=Ymax=+dSnap*nExtSstep)
    Public Function OblanorSetGridGeo(ByVal dSnapStep As Double, ByVal nMinLineSstep As Integer, ByVal nMajLineSstep As Integer, ByVal nExtSstep As Integer) As Boolean
        ' Per the formula above, the grid is centred on the origin and is the same on X and Y. For
        ' example, dSnapStep = 5 and nExtSstep = 40 give a grid from -200 to +200 on both axes.
        ' Use OblanorSetGridGeoAdv for an off-centre or non-square extent.
        If (IntPtr.Size = 4) Then
            ' dSnapStep goes as a Double and the three step counts as Integers. Nothing is checked
            ' here, so a zero or negative step or count reaches the library as given. For example,
            ' dSnapStep = 10 with nExtSstep = 25 gives an extent of -250 to +250.
            Return OblanorSetGridGeo_32(dSnapStep, nMinLineSstep, nMajLineSstep, nExtSstep)
        Else
            Return OblanorSetGridGeo_64(dSnapStep, nMinLineSstep, nMajLineSstep, nExtSstep)
        End If
    End Function
    ' OblanorSetGridGeoAdv,                     Setta geography avanzata di griglia
    Public Function OblanorSetGridGeoAdv(ByVal dSnapStep As Double, ByVal nMinLineSstep As Integer, ByVal nMajLineSstep As Integer, ByVal dXmin As Double, ByVal dXmax As Double, ByVal dYmin As Double, ByVal dYmax As Double) As Boolean
        ' The extent is sent as four Doubles in the order Xmin, Xmax, Ymin, Ymax, which is not the
        ' x/y pairing a caller might expect. A swapped pair, with min above max, is not corrected
        ' here. For example, a square of -250 to 250 on both axes matches OblanorSetGridGeo with
        ' dSnapStep = 10 and nExtSstep = 25.
        If (IntPtr.Size = 4) Then
            Return OblanorSetGridGeoAdv_32(dSnapStep, nMinLineSstep, nMajLineSstep, dXmin, dXmax, dYmin, dYmax)
        Else
            Return OblanorSetGridGeoAdv_64(dSnapStep, nMinLineSstep, nMajLineSstep, dXmin, dXmax, dYmin, dYmax)
        End If
    End Function
    ' OblanorSetGridColor,                      Setta il colore delle linee secondarie e principali della griglia
    Public Function OblanorSetGridColor(ByRef colMinLine As Color3d, ByRef colMajLine As Color3d) As Boolean
        ' Minor-line colour first, then major-line colour, both by reference. The step counts that
        ' decide which lines are minor or major come from the grid geometry setters.
        If (IntPtr.Size = 4) Then
            Return OblanorSetGridColor_32(colMinLine, colMajLine)
        Else
            Return OblanorSetGridColor_64(colMinLine, colMajLine)
        End If
    End Function

    ' ---------------------------------------------------------------------------
    ' Draw
    ' OblanorResize,                            Imposta le dimensioni dello schermo
    Public Function OblanorResize(ByVal nW As Integer, ByVal nH As Integer) As Boolean
        ' nW and nH are forwarded as given. This module stores no size, so the library learns of a
        ' new size only through this call.
        If (IntPtr.Size = 4) Then
            Return OblanorResize_32(nW, nH)
        Else
            Return OblanorResize_64(nW, nH)
        End If
    End Function
    ' OblanorDraw,                              Disegna la scena a video
    Public Function OblanorDraw() As Boolean
        ' Takes no arguments. What appears on screen depends entirely on state built up by earlier
        ' calls to the library.
        If (IntPtr.Size = 4) Then
            Return OblanorDraw_32()
        Else
            Return OblanorDraw_64()
        End If
    End Function
    ' OblanorRedraw,                            Ridisegna la scena a video
    Public Function OblanorRedraw() As Boolean
        ' Also takes no arguments. Many setters here pass their own bRedraw flag to the library
        ' instead; this function has no such flag and only returns the library's Boolean.
        If (IntPtr.Size = 4) Then
            Return OblanorRedraw_32()
        Else
            Return OblanorRedraw_64()
        End If
    End Function

    ' ---------------------------------------------------------------------------
    ' Select
    ' OblanorSelect,                            Seleziona l'oggetto nel punto indicato
    Public Function OblanorSelect(ByVal Curr As Point, ByVal nSelW As Integer, ByVal nSelH As Integer, ByRef nSel As Integer) As Boolean
        ' The Point is split into its X and Y integers because the import takes separate
        ' coordinates. nSelW and nSelH follow in width-then-height order. The library writes nSel
        ' through its reference.
        If (IntPtr.Size = 4) Then
            Return OblanorSelect_32(Curr.X, Curr.Y, nSelW, nSelH, nSel)
        Else
            Return OblanorSelect_64(Curr.X, Curr.Y, nSelW, nSelH, nSel)
        End If
    End Function
    ' OblanorSetObjFilterForSelWin,             Setta filtro oggetto
    Public Function OblanorSetObjFilterForSelWin(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean) As Boolean
        ' Five Booleans in a fixed order: zero-dimensional, curve, surface, volume, extra. Each is
        ' marshalled as a 4-byte BOOL. Because they are positional, swapping two compiles cleanly
        ' but changes the filter.
        If (IntPtr.Size = 4) Then
            Return OblanorSetObjFilterForSelWin_32(bZeroDim, bCurve, bSurf, bVolume, bExtra)
        Else
            Return OblanorSetObjFilterForSelWin_64(bZeroDim, bCurve, bSurf, bVolume, bExtra)
        End If
    End Function
    ' OblanorUnselectableAdd,                   Aggiunge un oggetto alla lista degli oggetti non selezionabili
    Public Function OblanorUnselectableAdd(ByVal nId As Integer) As Boolean
        ' nId is forwarded as an Integer. No check is made here for an id already in the list, so
        ' how duplicates are handled is up to the library.
        If (IntPtr.Size = 4) Then
            Return OblanorUnselectableAdd_32(nId)
        Else
            Return OblanorUnselectableAdd_64(nId)
        End If
    End Function
    ' OblanorUnselectableRemove,                Rimuove un oggetto dalla lista degli oggetti non selezionabili
    Public Function OblanorUnselectableRemove(ByVal nId As Integer) As Boolean
        ' Removes by the same Integer id used with OblanorUnselectableAdd. Removing an id that was
        ' never added is not detected here; only the library's Boolean reports the outcome.
        If (IntPtr.Size = 4) Then
            Return OblanorUnselectableRemove_32(nId)
        Else
            Return OblanorUnselectableRemove_64(nId)
        End If
    End Function
    ' OblanorUnselectableClearAll,              Svuota la lista degli oggetti non selezionabili
    Public Function OblanorUnselectableClearAll() As Boolean
        ' Clears the whole list in one call, so there is no need to remove ids one by one with
        ' OblanorUnselectableRemove.
        If (IntPtr.Size = 4) Then
            Return OblanorUnselectableClearAll_32()
        Else
            Return OblanorUnselectableClearAll_64()
        End If
    End Function
    ' OblanorGetFirstObjInSelWin,               Recupera il primo oggetto selezionato nello spazio di selezione.
    Public Function OblanorGetFirstObjInSelWin() As Integer
        ' Neither this function nor OblanorGetNextObjInSelWin takes an argument, so the module
        ' holds no iteration position of its own. Any position is kept by the library, and two
        ' loops walking the selection at the same time share one sequence. The Integer is passed
        ' through unchanged; no end value is checked here.
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstObjInSelWin_32()
        Else
            Return OblanorGetFirstObjInSelWin_64()
        End If
    End Function
    ' OblanorGetNextObjInSelWin,                Recupera il successivo oggetto selezionato nella lista dello spazio di selezione.
    Public Function OblanorGetNextObjInSelWin() As Integer
        ' Continues the sequence started by OblanorGetFirstObjInSelWin. Calling it first, or
        ' after another First, depends on whatever state the library holds.
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextObjInSelWin_32()
        Else
            Return OblanorGetNextObjInSelWin_64()
        End If
    End Function
    ' ---------------------------------------------------------------------------
    ' OblanorGetPointFromSelect,                Selezione punto di un oggetto
    Public Function OblanorGetPointFromSelect(ByVal nSelId As Integer, ByVal PtWin As Point, ByRef ptP As Point3d, ByRef nAux As Integer) As Boolean
        ' nSelId comes first, then the window point split into X and Y. ptP and nAux are both
        ' written by the library through their references. When the call returns False, neither is
        ' reset here.
        If (IntPtr.Size = 4) Then
            Return OblanorGetPointFromSelect_32(nSelId, PtWin.X, PtWin.Y, ptP, nAux)
        Else
            Return OblanorGetPointFromSelect_64(nSelId, PtWin.X, PtWin.Y, ptP, nAux)
        End If
    End Function
    ' OblanorGetGraphicSnapPoint,               Selezione punto dello spazio grafico, usando lo snap grafico
    Public Function OblanorGetGraphicSnapPoint(ByVal nSnap As Integer, ByVal PtWin As Point, ByVal nSelW As Integer, ByVal nSelH As Integer, ByRef ptP As Point3d) As Boolean
        ' nSnap is forwarded as a plain Integer with no validation. The pick area is given by
        ' nSelW and nSelH, as in OblanorSelect, and the resulting point comes back in ptP.
        If (IntPtr.Size = 4) Then
            Return OblanorGetGraphicSnapPoint_32(nSnap, PtWin.X, PtWin.Y, nSelW, nSelH, ptP)
        Else
            Return OblanorGetGraphicSnapPoint_64(nSnap, PtWin.X, PtWin.Y, nSelW, nSelH, ptP)
        End If
    End Function
    ' OblanorGetGridSnapPointZ,                 Selezione punto dello spazio grafico, usando lo snap grafico e la griglia
    Public Function OblanorGetGridSnapPointZ(ByVal bSketch As Boolean, ByVal PtWin As Point, ByVal ptGrid As Point3d, ByRef ptP As Point3d) As Boolean
        ' ptGrid is ByVal in this wrapper but ByRef in the import. The library therefore receives
        ' a reference to the wrapper's own parameter, and the caller's variable is never
        ' reassigned by the call. ptP is ByRef on both sides and carries the result back.
        If (IntPtr.Size = 4) Then
            Return OblanorGetGridSnapPointZ_32(bSketch, PtWin.X, PtWin.Y, ptGrid, ptP)
        Else
            Return OblanorGetGridSnapPointZ_64(bSketch, PtWin.X, PtWin.Y, ptGrid, ptP)
        End If
    End Function
    ' OblanorGetLastSnapId,                     Id oggetto da cui è stato estratto l'ultimo punto di snap
    Public Function OblanorGetLastSnapId() As Integer
        ' Returns the library's Integer directly, with no Boolean status, so any value meaning
        ' that no object was snapped is defined by the library and not checked here.
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastSnapId_32()
        Else
            Return OblanorGetLastSnapId_64()
        End If
    End Function
    ' OblanorGetLastSnapDir,                    Direzione estratta dall'ultimo punto di snap
    Public Function OblanorGetLastSnapDir(ByRef VtDir As Vector3d) As Boolean
        ' Same rule as OblanorGetLastSnapId: VtDir reflects only the latest snap, so read both
        ' values together after one snap call.
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastSnapDir_32(VtDir)
        Else
            Return OblanorGetLastSnapDir_64(VtDir)
        End If
    End Function
    ' OblanorGetPlaneSnapPoint,                 Calcola punto su piano 3d
    Public Function OblanorGetPlaneSnapPoint(ByVal PtWin As Point, ByVal VtN As Vector3d, ByVal dDist As Double, ByRef ptP As Point3d) As Boolean
        If (IntPtr.Size = 4) Then
            ' VtN is ByVal here and ByRef in the import, the same arrangement as ptGrid in
            ' OblanorGetGridSnapPointZ, so the caller's vector variable is not reassigned. dDist
            ' follows the normal, and ptP receives the computed point.
            Return OblanorGetPlaneSnapPoint_32(PtWin.X, PtWin.Y, VtN, dDist, ptP)
        Else
            Return OblanorGetPlaneSnapPoint_64(PtWin.X, PtWin.Y, VtN, dDist, ptP)
        End If
    End Function

    ' ---------------------------------------------------------------------------
    ' Geom
    ' OblanorSetShowMode,                       Setta la modalità di visualizzazione
    Public Function OblanorSetShowMode(ByVal nShowMode As SM, Optional ByVal bRedraw As Boolean = True) As Boolean
        ' nShowMode is passed as an SM. OblanorGetShowMode returns the same setting as an
        ' Integer.
        If (IntPtr.Size = 4) Then
            Return OblanorSetShowMode_32(nShowMode, bRedraw)
        Else
            Return OblanorSetShowMode_64(nShowMode, bRedraw)
        End If
    End Function
    ' OblanorGetShowMode,                       Recupera la modalità di visualizzazione
    Public Function OblanorGetShowMode() As Integer
        ' The mode comes back as a plain Integer, while OblanorSetShowMode takes an SM. Convert
        ' it with CType before comparing it with SM members.
        If (IntPtr.Size = 4) Then
            Return OblanorGetShowMode_32()
        Else
            Return OblanorGetShowMode_64()
        End If
    End Function
    ' OblanorSetShowCurveDirection,             Setta la visualizzazione delle direzioni delle curve
    Public Function OblanorSetShowCurveDirection(ByVal bShow As Boolean, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' bShow and bRedraw are both Booleans. Passing them in the wrong order compiles, but
            ' then the redraw flag controls the display setting and the other way round.
            Return OblanorSetShowCurveDirection_32(bShow, bRedraw)
        Else
            Return OblanorSetShowCurveDirection_64(bShow, bRedraw)
        End If
    End Function
    ' OblanorGetShowCurveDirection,             Recupera la visualizzazione delle direzioni delle curve
    Public Function OblanorGetShowCurveDirection() As Boolean
        If (IntPtr.Size = 4) Then
            ' The setting comes back directly as a Boolean with no separate status. A failed call
            ' cannot be told apart from a False setting at this level.
            Return OblanorGetShowCurveDirection_32()
        Else
            Return OblanorGetShowCurveDirection_64()
        End If
    End Function
    ' OblanorSetShowTriaAdv,                    Setta la visualizzazione avanzata dei triangoli
    Public Function OblanorSetShowTriaAdv(ByVal bAdvanced As Boolean, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Same two-Boolean pattern as OblanorSetShowCurveDirection, with the display flag
            ' first and bRedraw second.
            Return OblanorSetShowTriaAdv_32(bAdvanced, bRedraw)
        Else
            Return OblanorSetShowTriaAdv_64(bAdvanced, bRedraw)
        End If
    End Function
    ' OblanorGetShowTriaAdv,                    Recupera la visualizzazione avanzata dei triangoli
    Public Function OblanorGetShowTriaAdv() As Boolean
        If (IntPtr.Size = 4) Then
            ' Returns the current flag straight from the library. Like
            ' OblanorGetShowCurveDirection, it carries no separate success flag.
            Return OblanorGetShowTriaAdv_32()
        Else
            Return OblanorGetShowTriaAdv_64()
        End If
    End Function
    ' OblanorSetShowSurfBezierTol,              Setta tolleranza lineare visualizzazione superfici Bezier
    Public Function OblanorSetShowSurfBezierTol(ByVal dLinTol As Double, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' dLinTol is forwarded as a Double. A zero or negative tolerance is not rejected here.
            Return OblanorSetShowSurfBezierTol_32(dLinTol, bRedraw)
        Else
            Return OblanorSetShowSurfBezierTol_64(dLinTol, bRedraw)
        End If
    End Function
    ' OblanorGetShowSurfBezierTol,              Recupera tolleranza lineare visualizzazione superfici Bezier
    Public Function OblanorGetShowSurfBezierTol() As Double
        If (IntPtr.Size = 4) Then
            ' The tolerance is returned directly as a Double, so it reads back what
            ' OblanorSetShowSurfBezierTol last stored in the library. No status accompanies it.
            Return OblanorGetShowSurfBezierTol_32()
        Else
            Return OblanorGetShowSurfBezierTol_64()
        End If
    End Function
    ' OblanorSetShowZmap,                       Setta la visualizzazione dello Zmap
    Public Function OblanorSetShowZmap(ByVal nShowMode As Integer, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' nShowMode here is an Integer for the Zmap display and is unrelated to the SM value
            ' that OblanorSetShowMode takes, despite the shared parameter name.
            Return OblanorSetShowZmap_32(nShowMode, bRedraw)
        Else
            Return OblanorSetShowZmap_64(nShowMode, bRedraw)
        End If
    End Function
    ' OblanorGetShowZmap,                       Recupera la visualizzazione dello Zmap
    Public Function OblanorGetShowZmap() As Integer
        ' The Zmap mode is an Integer both here and in OblanorSetShowZmap, so no conversion is
        ' needed between the two.
        If (IntPtr.Size = 4) Then
            Return OblanorGetShowZmap_32()
        Else
            Return OblanorGetShowZmap_64()
        End If
    End Function
    ' ---------------------------------------------------------------------------
    ' Camera
    ' OblanorZoom,                              Zoom
    Public Function OblanorZoom(ByVal nZoom As ZM, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' nZoom is typed as ZM in the wrapper and in both imports, so the value reaches the
            ' library without any Integer conversion in this module.
            Return OblanorZoom_32(nZoom, bRedraw)
        Else
            Return OblanorZoom_64(nZoom, bRedraw)
        End If
    End Function
    ' OblanorZoomRadius,                        Zoom con bounding sphere esplicita
    Public Function OblanorZoomRadius(ByVal dRad As Double, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' dRad is forwarded unchanged. A zero or negative radius is not checked here.
            Return OblanorZoomRadius_32(dRad, bRedraw)
        Else
            Return OblanorZoomRadius_64(dRad, bRedraw)
        End If
    End Function
    ' OblanorZoomObject,                        Zoom per oggetto
    Public Function OblanorZoomObject(ByVal nId As Integer, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Takes an object id of the same Integer kind used by the unselectable list and the
            ' photo functions. Whether the id exists is left to the library.
            Return OblanorZoomObject_32(nId, bRedraw)
        Else
            Return OblanorZoomObject_64(nId, bRedraw)
        End If
    End Function
    ' OblanorZoomOnPoint,                       Zoom con coefficiente generico
    Public Function OblanorZoomOnPoint(ByVal Curr As Point, ByVal dCoeff As Double, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' The point is split into X and Y, then dCoeff follows as a Double. No range is
            ' checked, so a coefficient such as 0 or a negative number reaches the library as
            ' given.
            Return OblanorZoomOnPoint_32(Curr.X, Curr.Y, dCoeff, bRedraw)
        Else
            Return OblanorZoomOnPoint_64(Curr.X, Curr.Y, dCoeff, bRedraw)
        End If
    End Function
    ' OblanorSetGeoLine,                        Setta geocantuccio lineare
    Public Function OblanorSetGeoLine(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Both end points go by reference. They are sent in the order given and are not
            ' reordered or checked for being equal here.
            Return OblanorSetGeoLine_32(ptP1, ptP2, bRedraw)
        Else
            Return OblanorSetGeoLine_64(ptP1, ptP2, bRedraw)
        End If
    End Function
    ' OblanorResetGeoLine,                      Cancella geocantuccio lineare
    Public Function OblanorResetGeoLine(Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Takes only the redraw flag. It clears whatever OblanorSetGeoLine set, and calling it
            ' when nothing was set is not detected here.
            Return OblanorResetGeoLine_32(bRedraw)
        Else
            Return OblanorResetGeoLine_64(bRedraw)
        End If
    End Function
    ' OblanorSetGeoTria,                        Setta geocantuccio triangolare
    Public Function OblanorSetGeoTria(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptP3 As Point3d, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Three points by reference, in the order given. Collinear or repeated points are not
            ' detected by this wrapper.
            Return OblanorSetGeoTria_32(ptP1, ptP2, ptP3, bRedraw)
        Else
            Return OblanorSetGeoTria_64(ptP1, ptP2, ptP3, bRedraw)
        End If
    End Function
    ' OblanorResetGeoTria,                      Cancella geocantuccio triangolare
    Public Function OblanorResetGeoTria(Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Clearing counterpart of OblanorSetGeoTria, with only the redraw flag.
            Return OblanorResetGeoTria_32(bRedraw)
        Else
            Return OblanorResetGeoTria_64(bRedraw)
        End If
    End Function
    ' OblanorSetWinRect,                        Setta rettangolo di selezione
    Public Function OblanorSetWinRect(ByVal Prev As Point, ByVal Curr As Point, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Sends Prev.X, Prev.Y, Curr.X, Curr.Y in that order with no normalising. For example,
            ' Prev (100, 50) and Curr (40, 200) go as 100, 50, 40, 200, so Prev may lie right of
            ' or below Curr.
            Return OblanorSetWinRect_32(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        Else
            Return OblanorSetWinRect_64(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        End If
    End Function
    ' OblanorResetWinRect,                      Cancella rettangolo di selezione
    Public Function OblanorResetWinRect(Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Removes the rectangle drawn by OblanorSetWinRect. Its colour and outline attributes
            ' stay as set by OblanorSetWinRectAttribs.
            Return OblanorResetWinRect_32(bRedraw)
        Else
            Return OblanorResetWinRect_64(bRedraw)
        End If
    End Function
    ' OblanorZoomWin,                           Zoom su finestra
    Public Function OblanorZoomWin(ByVal Prev As Point, ByVal Curr As Point, Optional ByVal bRedraw As Boolean = True) As Boolean
        ' Same four-integer order as OblanorSetWinRect: Prev first, then Curr.
        If (IntPtr.Size = 4) Then
            Return OblanorZoomWin_32(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        Else
            Return OblanorZoomWin_64(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        End If
    End Function
    ' OblanorSetView,                           Setta direzione di vista
    Public Function OblanorSetView(ByVal nView As VT, Optional ByVal bRedraw As Boolean = True) As Boolean
        ' nView is passed as a VT. OblanorGetView returns the direction as an Integer.
        If (IntPtr.Size = 4) Then
            Return OblanorSetView_32(nView, bRedraw)
        Else
            Return OblanorSetView_64(nView, bRedraw)
        End If
    End Function
    ' OblanorSetGenericView,                    Setta vista generica in gradi
    Public Function OblanorSetGenericView(ByVal dAngVertDeg As Double, ByVal dAngHorizDeg As Double, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Both angles are in degrees, vertical first. No conversion or wrapping is done here,
            ' so 370 is sent as 370 rather than 10.
            Return OblanorSetGenericView_32(dAngVertDeg, dAngHorizDeg, bRedraw)
        Else
            Return OblanorSetGenericView_64(dAngVertDeg, dAngHorizDeg, bRedraw)
        End If
    End Function
    ' OblanorPanView,                           Scorre vista
    Public Function OblanorPanView(ByVal Prev As Point, ByVal Curr As Point, Optional ByVal bRedraw As Boolean = True) As Boolean
        If (IntPtr.Size = 4) Then
            ' Prev and Curr are split and sent as four integers. For example, a drag from (10, 10)
            ' to (60, 30) goes as 10, 10, 60, 30, and any difference between the two points is
            ' worked out by the library.
            Return OblanorPanView_32(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        Else
            Return OblanorPanView_64(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        End If
    End Function
    ' OblanorRotateView,                        Ruota vista
    Public Function OblanorRotateView(ByVal Prev As Point, ByVal Curr As Point, Optional ByVal bRedraw As Boolean = True) As Boolean
        ' Same Prev-then-Curr order as OblanorPanView.
        If (IntPtr.Size = 4) Then
            Return OblanorRotateView_32(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        Else
            Return OblanorRotateView_64(Prev.X, Prev.Y, Curr.X, Curr.Y, bRedraw)
        End If
    End Function
    ' OblanorGetView,                           Recupera la direzione corrente
    Public Function OblanorGetView(ByRef nDir As Integer) As Boolean
        ' nDir comes back as an Integer, while OblanorSetView takes a VT. Convert it before
        ' passing it back or comparing it with VT members.
        If (IntPtr.Size = 4) Then
            Return OblanorGetView_32(nDir)
        Else
            Return OblanorGetView_64(nDir)
        End If
    End Function
    ' OblanorGetGenericView,                    Recupera la vista generica corrente
    Public Function OblanorGetGenericView(ByRef dAngVertDeg As Double, ByRef dAngHorizDeg As Double) As Boolean
        If (IntPtr.Size = 4) Then
            ' Reads back the same pair of angles, in degrees and in the same
            ' vertical-then-horizontal order that OblanorSetGenericView takes.
            Return OblanorGetGenericView_32(dAngVertDeg, dAngHorizDeg)
        Else
            Return OblanorGetGenericView_64(dAngVertDeg, dAngHorizDeg)
        End If
    End Function
    ' ---------------------------------------------------------------------------
    ' Projection to screen
    ' OblanorGetViewUp,                         Recupera vettore up della vista corrente
    Public Function OblanorGetViewUp(ByRef vtUp As Vector3d) As Boolean
        If (IntPtr.Size = 4) Then
            ' vtUp is written by reference. When the call returns False, the vector is not reset
            ' here.
            Return OblanorGetViewUp_32(vtUp)
        Else
            Return OblanorGetViewUp_64(vtUp)
        End If
    End Function
    ' OblanorProjectPoint, Proietta un punto 3D della scena sullo schermo e lo restituisce come punto 2D
    Public Function OblanorProjectPoint(ByRef ptP As Point3d, ByRef ptWin As Point3d) As Boolean
        If (IntPtr.Size = 4) Then
            ' Both points are Point3d and go by reference. The screen result comes back in ptWin
            ' as a Point3d rather than the Point that the other wrappers take, so its X and Y must
            ' be converted before being passed to them.
            Return OblanorProjectPoint_32(ptP, ptWin)
        Else
            Return OblanorProjectPoint_64(ptP, ptWin)
        End If
    End Function
    ' OblanorUnProjectPoint, Calcolo punto 3D dato dalle proiezioni su schermo
    Public Function OblanorUnProjectPoint(ByVal Curr As Point, ByRef ptP As Point3d) As Boolean
        ' This is the reverse direction of OblanorProjectPoint. It takes a 2D Point and fills a
        ' Point3d, so the two are not symmetric in their argument types.
        If (IntPtr.Size = 4) Then
            Return OblanorUnProjectPoint_32(Curr.X, Curr.Y, ptP)
        Else
            Return OblanorUnProjectPoint_64(Curr.X, Curr.Y, ptP)
        End If
    End Function
    ' ---------------------------------------------------------------------------
    ' Texture
    ' OblanorSetTextureMaxLinPixels             Setta le dimensioni massime di una texture su linked list (pixel)
    Public Function OblanorSetTextureMaxLinPixels(ByVal nMaxLinPix As Integer) As Boolean
        If (IntPtr.Size = 4) Then
            ' The pixel limit is forwarded as an Integer with no range check. It applies to
            ' textures loaded afterwards only if the library applies it that way; nothing here
            ' enforces that.
            Return OblanorSetTextureMaxLinPixels_32(nMaxLinPix)
        Else
            Return OblanorSetTextureMaxLinPixels_64(nMaxLinPix)
        End If
    End Function
    ' OblanorLoadTexture,                       Carica texture
    Public Function OblanorLoadTexture(ByVal sName As String, ByVal sFile As String, ByVal dMMxPix As Double, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nRepeat As Integer) As Boolean
        ' sName is the key that OblanorUnloadTexture, OblanorGetTexturePixels,
        ' OblanorGetTextureDimensions and OblanorChangeTextureDimensions take later. Use the
        ' same string in those calls.
        If (IntPtr.Size = 4) Then
            Return OblanorLoadTexture_32(sName, sFile, dMMxPix, dDimX, dDimY, nRepeat)
        Else
            Return OblanorLoadTexture_64(sName, sFile, dMMxPix, dDimX, dDimY, nRepeat)
        End If
    End Function
    ' OblanorUnloadTexture,                     Scarica texture
    Public Function OblanorUnloadTexture(ByVal sName As String) As Boolean
        ' The texture is found by the sName given to OblanorLoadTexture.
        If (IntPtr.Size = 4) Then
            Return OblanorUnloadTexture_32(sName)
        Else
            Return OblanorUnloadTexture_64(sName)
        End If
    End Function
    ' OblanorGetTexturePixels,                  Recupero numero di pixel di una texture
    Public Function OblanorGetTexturePixels(ByVal sName As String, ByRef nWidth As Integer, ByRef nHeight As Integer) As Boolean
        If (IntPtr.Size = 4) Then
            ' Returns the pixel size of a loaded texture through two Integer references, found by
            ' the same sName given to OblanorLoadTexture.
            Return OblanorGetTexturePixels_32(sName, nWidth, nHeight)
        Else
            Return OblanorGetTexturePixels_64(sName, nWidth, nHeight)
        End If
    End Function
    ' OblanorGetTextureDimensions,              Recupero le dimensioni in unità della scena di una texture
    Public Function OblanorGetTextureDimensions(ByVal sName As String, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
        If (IntPtr.Size = 4) Then
            ' Gives the size in scene units as Doubles. This differs from the pixel count returned
            ' by OblanorGetTexturePixels for the same name.
            Return OblanorGetTextureDimensions_32(sName, dDimX, dDimY)
        Else
            Return OblanorGetTextureDimensions_64(sName, dDimX, dDimY)
        End If
    End Function
    ' OblanorChangeTextureDimensions,           Cambia le dimensioni in unità della scena di una texture
    Public Function OblanorChangeTextureDimensions(ByVal sName As String, ByVal dDimX As Double, ByVal dDimY As Double) As Boolean
        If (IntPtr.Size = 4) Then
            ' dDimX and dDimY go ByVal here, while OblanorGetTextureDimensions returns the same
            ' pair by reference. Values read there can be changed and sent back through this call.
            Return OblanorChangeTextureDimensions_32(sName, dDimX, dDimY)
        Else
            Return OblanorChangeTextureDimensions_64(sName, dDimX, dDimY)
        End If
    End Function
    ' OblanorGetImage,                          Recupera immagine
    Public Function OblanorGetImage(ByVal nShowMode As SM, ByRef colTop As Color3d, ByRef colBottom As Color3d, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal sName As String) As Boolean
        If (IntPtr.Size = 4) Then
            ' Mixes an SM mode, two ByRef background colours, Integer width and height, and a
            ' UTF-16 string sName. The colour pair has the same top-then-bottom order as
            ' OblanorSetBackground.
            Return OblanorGetImage_32(nShowMode, colTop, colBottom, nWidth, nHeight, sName)
        Else
            Return OblanorGetImage_64(nShowMode, colTop, colBottom, nWidth, nHeight, sName)
        End If
    End Function
    ' OblanorSetCameraType,                     Setta il tipo di Camera
    Public Function OblanorSetCameraType(ByVal bOrthoOrPersp As Boolean, ByVal bRedraw As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            ' Unlike most setters in this module, bRedraw is not Optional here, so every caller
            ' must supply it. bOrthoOrPersp is a single Boolean that picks one of two camera
            ' types.
            Return OblanorSetCameraType_32(bOrthoOrPersp, bRedraw)
        Else
            Return OblanorSetCameraType_64(bOrthoOrPersp, bRedraw)
        End If
    End Function
    ' OblanorSetZoomType,                       Setta il tipo di Zoom
    Public Function OblanorSetZoomType(ByVal nZoomType As Integer, ByVal bRedraw As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            ' bRedraw is required here as well. nZoomType is a plain Integer, unlike the ZM value
            ' that OblanorZoom takes.
            Return OblanorSetZoomType_32(nZoomType, bRedraw)
        Else
            Return OblanorSetZoomType_64(nZoomType, bRedraw)
        End If
    End Function
    ' ---------------------------------------------------------------------------
    ' Image
    ' OblanorGetImagePixels,                    Recupera le dimensioni di un'immagine
    Public Function OblanorGetImagePixels(ByVal sFile As String, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
        ' Takes a file path, unlike OblanorGetTexturePixels, which takes a texture name, and
        ' OblanorGetPhotoImagePixels, which takes a photo id.
        If (IntPtr.Size = 4) Then
            Return OblanorGetImagePixels_32(sFile, nPixelX, nPixelY)
        Else
            Return OblanorGetImagePixels_64(sFile, nPixelX, nPixelY)
        End If
    End Function
    ' ---------------------------------------------------------------------------
    ' Photo
    ' OblanorAddPhoto,                          Aggiunge una foto alla scena
    Public Function OblanorAddPhoto(ByVal sName As String, ByVal sFile As String, ByRef ptOri As Point3d, ByRef ptCen As Point3d, ByVal dMMxPix As Double, ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Integer
        If (IntPtr.Size = 4) Then
            ' Returns the library's Integer rather than a Boolean, and no check is made on it
            ' here. ptMin and ptMax are filled by reference. The photo functions below identify a
            ' photo by an Integer nId.
            Return OblanorAddPhoto_32(sName, sFile, ptOri, ptCen, dMMxPix, nParentId, ptMin, ptMax)
        Else
            Return OblanorAddPhoto_64(sName, sFile, ptOri, ptCen, dMMxPix, nParentId, ptMin, ptMax)
        End If
    End Function
    ' OblanorAddPhoto2,                         Aggiunge una foto alla Scena (con una seconda versione)
    Public Function OblanorAddPhoto2(ByVal sName As String, ByVal sFile As String, ByRef ptOri As Point3d, ByRef ptCen As Point3d, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Integer
        ' Differs from OblanorAddPhoto only in taking dDimX and dDimY in place of dMMxPix. The
        ' rest of the arguments and the Integer result are the same.
        If (IntPtr.Size = 4) Then
            Return OblanorAddPhoto2_32(sName, sFile, ptOri, ptCen, dDimX, dDimY, nParentId, ptMin, ptMax)
        Else
            Return OblanorAddPhoto2_64(sName, sFile, ptOri, ptCen, dDimX, dDimY, nParentId, ptMin, ptMax)
        End If
    End Function
    ' OblanorMovePhoto,                         Movimento di una foto
    Public Function OblanorMovePhoto(ByVal nId As Integer, ByRef VtMove As Vector3d) As Boolean
        If (IntPtr.Size = 4) Then
            ' VtMove goes by reference. The photo is found only by nId, and an unknown id is
            ' reported only through the library's Boolean.
            Return OblanorMovePhoto_32(nId, VtMove)
        Else
            Return OblanorMovePhoto_64(nId, VtMove)
        End If
    End Function
    ' OblanorRotatePhoto,                       Rotazione di una foto
    Public Function OblanorRotatePhoto(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
        If (IntPtr.Size = 4) Then
            ' The axis is given by the point PtAx and the direction VtAx, both by reference, and
            ' dAngDeg is in degrees with no wrapping done here.
            Return OblanorRotatePhoto_32(nId, PtAx, VtAx, dAngDeg)
        Else
            Return OblanorRotatePhoto_64(nId, PtAx, VtAx, dAngDeg)
        End If
    End Function
    ' OblanorGetPhotoPath,                      Recupera il path dell'immagine della foto
    Public Function OblanorGetPhotoPath(ByVal nId As Integer, ByRef sFile As String) As Boolean
        Dim pt As IntPtr
        Dim b As Boolean
        ' Same ownership rule as OblanorGetSceneInfo. The path buffer comes from the library and
        ' is read and released only when the call reports success.
        If (IntPtr.Size = 4) Then
            ' As in OblanorGetSceneInfo, pt starts as IntPtr.Zero and is filled by the import,
            ' which has no CharSet because the path is decoded here as UTF-16.
            b = OblanorGetPhotoPath_32(nId, pt)
        Else
            b = OblanorGetPhotoPath_64(nId, pt)
        End If
        If (b) Then
            ' Copies the path up to its null terminator into a managed string before the buffer is
            ' released.
            sFile = Marshal.PtrToStringUni(pt)
            ' Releasing the buffer must follow the copy. Moving it before PtrToStringUni would
            ' read released memory.
            OblanorFreeMemory(pt)
        Else
            ' sFile is cleared on failure, so a caller that ignores the Boolean gets an empty path
            ' rather than the value from an earlier call.
            sFile = String.Empty
        End If
        Return b
    End Function
    ' OblanorChangePhotoPath,                   Cambia il path dell'immagine della foto
    Public Function OblanorChangePhotoPath(ByVal nId As Integer, ByVal sFile As String) As Boolean
        If (IntPtr.Size = 4) Then
            ' sFile is marshalled as UTF-16. It replaces the path that OblanorGetPhotoPath reads
            ' back for the same nId.
            Return OblanorChangePhotoPath_32(nId, sFile)
        Else
            Return OblanorChangePhotoPath_64(nId, sFile)
        End If
    End Function
    ' OblanorGetPhotoOrigin,                    Recupera il punto di origine della foto
    Public Function OblanorGetPhotoOrigin(ByVal nId As Integer, ByRef ptOri As Point3d) As Boolean
        If (IntPtr.Size = 4) Then
            ' ptOri is written by reference. It is the value that OblanorAddPhoto and
            ' OblanorAddPhoto2 took as their ptOri argument.
            Return OblanorGetPhotoOrigin_32(nId, ptOri)
        Else
            Return OblanorGetPhotoOrigin_64(nId, ptOri)
        End If
    End Function
    ' OblanorGetPhotoCenter,                    Recupera il punto centrale della foto
    Public Function OblanorGetPhotoCenter(ByVal nId As Integer, ByRef ptCen As Point3d) As Boolean
        If (IntPtr.Size = 4) Then
            ' Reads the centre counterpart of OblanorGetPhotoOrigin through a ByRef Point3d.
            Return OblanorGetPhotoCenter_32(nId, ptCen)
        Else
            Return OblanorGetPhotoCenter_64(nId, ptCen)
        End If
    End Function
    ' OblanorChangePhotoCenterAsFlatScan,       Setta il punto centrale della foto
    Public Function OblanorChangePhotoCenterAsFlatScan(ByVal nId As Integer) As Boolean
        If (IntPtr.Size = 4) Then
            ' Takes only the photo id. No centre point is supplied by the caller; the library
            ' works the new centre out itself.
            Return OblanorChangePhotoCenterAsFlatScan_32(nId)
        Else
            Return OblanorChangePhotoCenterAsFlatScan_64(nId)
        End If
    End Function
    ' OblanorGetPhotoDimensions,                Recupera le dimensioni della foto
    Public Function OblanorGetPhotoDimensions(ByVal nId As Integer, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
        If (IntPtr.Size = 4) Then
            ' Size in scene units as two Doubles. It may differ from the dDimX and dDimY given to
            ' OblanorAddPhoto2 if the photo was later changed.
            Return OblanorGetPhotoDimensions_32(nId, dDimX, dDimY)
        Else
            Return OblanorGetPhotoDimensions_64(nId, dDimX, dDimY)
        End If
    End Function
    ' OblanorGetPhotoPixels,                    Recupera le dimensioni in pixel della foto
    Public Function OblanorGetPhotoPixels(ByVal nId As Integer, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
        If (IntPtr.Size = 4) Then
            ' Pixel counts as Integers, in X-then-Y order like OblanorGetPhotoDimensions.
            Return OblanorGetPhotoPixels_32(nId, nPixelX, nPixelY)
        Else
            Return OblanorGetPhotoPixels_64(nId, nPixelX, nPixelY)
        End If
    End Function
    ' OblanorGetPhotoImagePixels,               Recupera le dimensioni pixel dell'immagine della foto
    Public Function OblanorGetPhotoImagePixels(ByVal nId As Integer, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
        If (IntPtr.Size = 4) Then
            ' Same pair of Integer references as OblanorGetPhotoPixels, but for the photo's image.
            ' The two calls are separate entry points in the library.
            Return OblanorGetPhotoImagePixels_32(nId, nPixelX, nPixelY)
        Else
            Return OblanorGetPhotoImagePixels_64(nId, nPixelX, nPixelY)
        End If
    End Function

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisMin", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisMin_32(ByVal sAxis As String, ByRef dMin As Double) As Boolean
    End Function
    ''' <summary>
    ''' Each import pairs a private _32 name with a bare EntryPoint, so the managed name carries the
    ''' suffix while the export name stays the same in both libraries. CharSet.Unicode appears only
    ''' where a String parameter is passed.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisMax", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisMax_32(ByVal sAxis As String, ByRef dMax As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisHomePos", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisHomePos_32(ByVal sAxis As String, ByRef dHome As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLoadTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLoadTool_32(ByVal sHead As String, ByVal nExit As Integer, ByVal sTool As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetHeadSet", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorResetHeadSet_32(ByVal sHead As String) As Boolean
    End Function
    ''' <summary>
    ''' No CharSet is set, since only an Integer is passed. If a String parameter were added here,
    ''' it would be marshalled with the default character set, unlike the Unicode declarations.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMachineLook", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachineLook_32(ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' hWnd is an IntPtr, so its width follows the process, 4 bytes in this 32-bit path.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInitScene", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitScene_32(ByVal hWnd As IntPtr, ByVal nDriver As Integer, ByVal b2Buff As Boolean, ByVal nColorBits As Integer, ByVal nDepthBits As Integer) As Boolean
    End Function
    ''' <summary>
    ''' ByRef IntPtr receives the address of a buffer owned by the library. The wrapper decodes and
    ''' releases it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetSceneInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetSceneInfo_32(ByRef pt As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetBackground", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetBackground_32(ByRef colTop As Color3d, ByRef colBottom As Color3d, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetLineAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetLineAttribs_32(ByVal nWidth As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMarkAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMarkAttribs_32(ByRef colMark As Color3d, ByRef colMark2 As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetSelSurfAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetSelSurfAttribs_32(ByRef colSelSurf As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGeoLineAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoLineAttribs_32(ByRef colGl As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGeoTriaAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoTriaAttribs_32(ByRef colGt As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetWinRectAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetWinRectAttribs_32(ByVal bOutline As Boolean, ByRef colWr As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGlobFrameShow", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGlobFrameShow_32(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGridShow", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridShow_32(ByVal bShowGrid As Boolean, ByVal bShowFrame As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Parameter types and order match OblanorSetGridGeo exactly. Changing one without the other
    ''' breaks the call at run time, not at compile time.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGridGeo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridGeo_32(ByVal dSnapStep As Double, ByVal nMinLineSstep As Integer, ByVal nMajLineSstep As Integer, ByVal nExtSstep As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGridGeoAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridGeoAdv_32(ByVal dSnapStep As Double, ByVal nMinLineSstep As Integer, ByVal nMajLineSstep As Integer, ByVal dXmin As Double, ByVal dXmax As Double, ByVal dYmin As Double, ByVal dYmax As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGridColor", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridColor_32(ByRef colMinLine As Color3d, ByRef colMajLine As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResize", CallingConvention:=C_nCallConv)>
    Private Function OblanorResize_32(ByVal nW As Integer, ByVal nH As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorDraw", CallingConvention:=C_nCallConv)>
    Private Function OblanorDraw_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRedraw", CallingConvention:=C_nCallConv)>
    Private Function OblanorRedraw_32() As Boolean
    End Function
    ''' <summary>
    ''' Separate nX and nY integers take the place of the Point used by the public wrapper.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSelect", CallingConvention:=C_nCallConv)>
    Private Function OblanorSelect_32(ByVal nX As Integer, ByVal nY As Integer, ByVal nSelW As Integer, ByVal nSelH As Integer, ByRef nSel As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetObjFilterForSelWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetObjFilterForSelWin_32(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUnselectableAdd", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnselectableAdd_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUnselectableRemove", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnselectableRemove_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUnselectableClearAll", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnselectableClearAll_32() As Boolean
    End Function
    ''' <summary>
    ''' Integer return with no parameters, so iteration state is kept entirely inside the library.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstObjInSelWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstObjInSelWin_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextObjInSelWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextObjInSelWin_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPointFromSelect", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPointFromSelect_32(ByVal nSelId As Integer, ByVal nX As Integer, ByVal nY As Integer, ByRef ptP As Point3d, ByRef nAux As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetGraphicSnapPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGraphicSnapPoint_32(ByVal nSnap As Integer, ByVal nX As Integer, ByVal nY As Integer, ByVal nSelW As Integer, ByVal nSelH As Integer, ByRef ptP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetGridSnapPointZ", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGridSnapPointZ_32(ByVal bSketch As Boolean, ByVal nX As Integer, ByVal nY As Integer, ByRef ptGrid As Point3d, ByRef ptP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastSnapId", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastSnapId_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastSnapDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastSnapDir_32(ByRef VtDir As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPlaneSnapPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPlaneSnapPoint_32(ByVal nX As Integer, ByVal nY As Integer, ByRef VtN As Vector3d, ByVal dDist As Double, ByRef ptP As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' The SM type is kept in the import signature, so the enum is marshalled by its underlying
    ''' value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetShowMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowMode_32(ByVal nShowMode As SM, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetShowMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowMode_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetShowCurveDirection", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowCurveDirection_32(ByVal bShow As Boolean, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetShowCurveDirection", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowCurveDirection_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetShowTriaAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowTriaAdv_32(ByVal bAdvanced As Boolean, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetShowTriaAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowTriaAdv_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetShowSurfBezierTol", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowSurfBezierTol_32(ByVal dLinTol As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Returns a Double directly. The return value is the only channel back from the library.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetShowSurfBezierTol", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowSurfBezierTol_32() As Double
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetShowZmap", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowZmap_32(ByVal nShowMode As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetShowZmap", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowZmap_32() As Integer
    End Function
    ''' <summary>
    ''' ZM is kept in the import signature, matching the public OblanorZoom.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorZoom", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoom_32(ByVal nZoom As ZM, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorZoomRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomRadius_32(ByVal dRad As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorZoomObject", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomObject_32(ByVal nId As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorZoomOnPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomOnPoint_32(ByVal nX As Integer, ByVal nY As Integer, ByVal dCoeff As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGeoLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoLine_32(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetGeoLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetGeoLine_32(ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGeoTria", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoTria_32(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptP3 As Point3d, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetGeoTria", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetGeoTria_32(ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetWinRect", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetWinRect_32(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetWinRect", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetWinRect_32(ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorZoomWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomWin_32(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetView", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetView_32(ByVal nView As VT, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGenericView", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGenericView_32(ByVal dAngVertDeg As Double, ByVal dAngHorizDeg As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPanView", CallingConvention:=C_nCallConv)>
    Private Function OblanorPanView_32(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRotateView", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotateView_32(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetView", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetView_32(ByRef nDir As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetGenericView", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGenericView_32(ByRef dAngVertDeg As Double, ByRef dAngHorizDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetViewUp", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetViewUp_32(ByRef vtUp As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' Both Point3d arguments go by reference, one as input and one as output.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorProjectPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorProjectPoint_32(ByRef ptP As Point3d, ByRef ptWin As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUnProjectPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnProjectPoint_32(ByVal nX As Integer, ByVal nY As Integer, ByRef ptP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetTextureMaxLinPixels", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetTextureMaxLinPixels_32(ByVal nMaxLinPix As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Two strings and four numbers. With CharSet.Unicode both strings are passed as UTF-16
    ''' pointers.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLoadTexture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLoadTexture_32(ByVal sName As String, ByVal sFile As String, ByVal dMMxPix As Double, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nRepeat As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUnloadTexture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorUnloadTexture_32(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTexturePixels", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetTexturePixels_32(ByVal sName As String, ByRef nWidth As Integer, ByRef nHeight As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTextureDimensions", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetTextureDimensions_32(ByVal sName As String, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeTextureDimensions", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeTextureDimensions_32(ByVal sName As String, ByVal dDimX As Double, ByVal dDimY As Double) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode covers the trailing sName string. The SM and Color3d arguments are
    ''' unaffected by it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetImage", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetImage_32(ByVal nShowMode As SM, ByRef colTop As Color3d, ByRef colBottom As Color3d, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCameraType", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCameraType_32(ByVal bOrthoOrPersp As Boolean, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetZoomType", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetZoomType_32(ByVal nZoomType As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetImagePixels", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetImagePixels_32(ByVal sFile As String, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Returns Integer, not Boolean, unlike most imports here.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddPhoto", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddPhoto_32(ByVal sName As String, ByVal sFile As String, ByRef ptOri As Point3d, ByRef ptCen As Point3d, ByVal dMMxPix As Double, ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddPhoto2", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddPhoto2_32(ByVal sName As String, ByVal sFile As String, ByRef ptOri As Point3d, ByRef ptCen As Point3d, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMovePhoto", CallingConvention:=C_nCallConv)>
    Private Function OblanorMovePhoto_32(ByVal nId As Integer, ByRef VtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRotatePhoto", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotatePhoto_32(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
    End Function
    ''' <summary>
    ''' No CharSet, because the string comes back as a raw IntPtr and is decoded by the wrapper.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhotoPath", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoPath_32(ByVal nId As Integer, ByRef pt As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Declared Unicode, since sFile is passed in as a managed String.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangePhotoPath", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangePhotoPath_32(ByVal nId As Integer, ByVal sFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhotoOrigin", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoOrigin_32(ByVal nId As Integer, ByRef ptOri As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhotoCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoCenter_32(ByVal nId As Integer, ByRef ptCen As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangePhotoCenterAsFlatScan", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangePhotoCenterAsFlatScan_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhotoDimensions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoDimensions_32(ByVal nId As Integer, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhotoPixels", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoPixels_32(ByVal nId As Integer, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Last of the 32-bit imports. The 64-bit block that follows mirrors this list entry for entry.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhotoImagePixels", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoImagePixels_32(ByVal nId As Integer, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisMin", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisMin_64(ByVal sAxis As String, ByRef dMin As Double) As Boolean
    End Function
    ''' <summary>
    ''' Each _64 import repeats its _32 counterpart with C_sDllEgn64 in place of C_sDllEgn. The
    ''' EntryPoint, calling convention, CharSet and parameter list are otherwise identical.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisMax", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisMax_64(ByVal sAxis As String, ByRef dMax As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisHomePos", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisHomePos_64(ByVal sAxis As String, ByRef dHome As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLoadTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLoadTool_64(ByVal sHead As String, ByVal nExit As Integer, ByVal sTool As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetHeadSet", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorResetHeadSet_64(ByVal sHead As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMachineLook", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachineLook_64(ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' hWnd is 8 bytes in this path because IntPtr follows the process width.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInitScene", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitScene_64(ByVal hWnd As IntPtr, ByVal nDriver As Integer, ByVal b2Buff As Boolean, ByVal nColorBits As Integer, ByVal nDepthBits As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The ByRef IntPtr here holds a 64-bit address, decoded and released by the same wrapper code
    ''' as on the 32-bit path.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetSceneInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetSceneInfo_64(ByRef pt As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetBackground", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetBackground_64(ByRef colTop As Color3d, ByRef colBottom As Color3d, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetLineAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetLineAttribs_64(ByVal nWidth As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMarkAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMarkAttribs_64(ByRef colMark As Color3d, ByRef colMark2 As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetSelSurfAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetSelSurfAttribs_64(ByRef colSelSurf As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGeoLineAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoLineAttribs_64(ByRef colGl As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGeoTriaAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoTriaAttribs_64(ByRef colGt As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetWinRectAttribs", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetWinRectAttribs_64(ByVal bOutline As Boolean, ByRef colWr As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGlobFrameShow", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGlobFrameShow_64(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGridShow", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridShow_64(ByVal bShowGrid As Boolean, ByVal bShowFrame As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGridGeo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridGeo_64(ByVal dSnapStep As Double, ByVal nMinLineSstep As Integer, ByVal nMajLineSstep As Integer, ByVal nExtSstep As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGridGeoAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridGeoAdv_64(ByVal dSnapStep As Double, ByVal nMinLineSstep As Integer, ByVal nMajLineSstep As Integer, ByVal dXmin As Double, ByVal dXmax As Double, ByVal dYmin As Double, ByVal dYmax As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGridColor", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridColor_64(ByRef colMinLine As Color3d, ByRef colMajLine As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResize", CallingConvention:=C_nCallConv)>
    Private Function OblanorResize_64(ByVal nW As Integer, ByVal nH As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorDraw", CallingConvention:=C_nCallConv)>
    Private Function OblanorDraw_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRedraw", CallingConvention:=C_nCallConv)>
    Private Function OblanorRedraw_64() As Boolean
    End Function
    ''' <summary>
    ''' Coordinates stay 32-bit Integers even in the 64-bit library, since only handles and pointers
    ''' change width.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSelect", CallingConvention:=C_nCallConv)>
    Private Function OblanorSelect_64(ByVal nX As Integer, ByVal nY As Integer, ByVal nSelW As Integer, ByVal nSelH As Integer, ByRef nSel As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetObjFilterForSelWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetObjFilterForSelWin_64(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUnselectableAdd", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnselectableAdd_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUnselectableRemove", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnselectableRemove_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUnselectableClearAll", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnselectableClearAll_64() As Boolean
    End Function
    ''' <summary>
    ''' Integer return, as on the 32-bit path. The selection sequence is kept by the 64-bit library
    ''' for this process.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstObjInSelWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstObjInSelWin_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextObjInSelWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextObjInSelWin_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPointFromSelect", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPointFromSelect_64(ByVal nSelId As Integer, ByVal nX As Integer, ByVal nY As Integer, ByRef ptP As Point3d, ByRef nAux As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetGraphicSnapPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGraphicSnapPoint_64(ByVal nSnap As Integer, ByVal nX As Integer, ByVal nY As Integer, ByVal nSelW As Integer, ByVal nSelH As Integer, ByRef ptP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetGridSnapPointZ", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGridSnapPointZ_64(ByVal bSketch As Boolean, ByVal nX As Integer, ByVal nY As Integer, ByRef ptGrid As Point3d, ByRef ptP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastSnapId", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastSnapId_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastSnapDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastSnapDir_64(ByRef VtDir As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPlaneSnapPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPlaneSnapPoint_64(ByVal nX As Integer, ByVal nY As Integer, ByRef VtN As Vector3d, ByVal dDist As Double, ByRef ptP As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' SM is marshalled the same way as on the 32-bit path.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetShowMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowMode_64(ByVal nShowMode As SM, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetShowMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowMode_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetShowCurveDirection", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowCurveDirection_64(ByVal bShow As Boolean, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetShowCurveDirection", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowCurveDirection_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetShowTriaAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowTriaAdv_64(ByVal bAdvanced As Boolean, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetShowTriaAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowTriaAdv_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetShowSurfBezierTol", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowSurfBezierTol_64(ByVal dLinTol As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Double return, mirroring the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetShowSurfBezierTol", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowSurfBezierTol_64() As Double
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetShowZmap", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetShowZmap_64(ByVal nShowMode As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetShowZmap", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetShowZmap_64() As Integer
    End Function
    ''' <summary>
    ''' ZM parameter, as on the 32-bit path.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorZoom", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoom_64(ByVal nZoom As ZM, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorZoomRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomRadius_64(ByVal dRad As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorZoomObject", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomObject_64(ByVal nId As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorZoomOnPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomOnPoint_64(ByVal nX As Integer, ByVal nY As Integer, ByVal dCoeff As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGeoLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoLine_64(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetGeoLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetGeoLine_64(ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGeoTria", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGeoTria_64(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptP3 As Point3d, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetGeoTria", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetGeoTria_64(ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetWinRect", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetWinRect_64(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetWinRect", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetWinRect_64(ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorZoomWin", CallingConvention:=C_nCallConv)>
    Private Function OblanorZoomWin_64(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetView", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetView_64(ByVal nView As VT, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGenericView", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGenericView_64(ByVal dAngVertDeg As Double, ByVal dAngHorizDeg As Double, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPanView", CallingConvention:=C_nCallConv)>
    Private Function OblanorPanView_64(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRotateView", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotateView_64(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetView", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetView_64(ByRef nDir As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetGenericView", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGenericView_64(ByRef dAngVertDeg As Double, ByRef dAngHorizDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetViewUp", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetViewUp_64(ByRef vtUp As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' Point3d by reference, for both input and output.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorProjectPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorProjectPoint_64(ByRef ptP As Point3d, ByRef ptWin As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUnProjectPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorUnProjectPoint_64(ByVal nX As Integer, ByVal nY As Integer, ByRef ptP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetTextureMaxLinPixels", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetTextureMaxLinPixels_64(ByVal nMaxLinPix As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Unicode string marshalling, the same as the 32-bit import.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLoadTexture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLoadTexture_64(ByVal sName As String, ByVal sFile As String, ByVal dMMxPix As Double, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nRepeat As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUnloadTexture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorUnloadTexture_64(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTexturePixels", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetTexturePixels_64(ByVal sName As String, ByRef nWidth As Integer, ByRef nHeight As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTextureDimensions", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetTextureDimensions_64(ByVal sName As String, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeTextureDimensions", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeTextureDimensions_64(ByVal sName As String, ByVal dDimX As Double, ByVal dDimY As Double) As Boolean
    End Function
    ''' <summary>
    ''' Same mixed argument list as OblanorGetImage_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetImage", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetImage_64(ByVal nShowMode As SM, ByRef colTop As Color3d, ByRef colBottom As Color3d, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCameraType", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCameraType_64(ByVal bOrthoOrPersp As Boolean, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetZoomType", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetZoomType_64(ByVal nZoomType As Integer, ByVal bRedraw As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetImagePixels", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetImagePixels_64(ByVal sFile As String, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Integer return, like the 32-bit import.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddPhoto", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddPhoto_64(ByVal sName As String, ByVal sFile As String, ByRef ptOri As Point3d, ByRef ptCen As Point3d, ByVal dMMxPix As Double, ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddPhoto2", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddPhoto2_64(ByVal sName As String, ByVal sFile As String, ByRef ptOri As Point3d, ByRef ptCen As Point3d, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nParentId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMovePhoto", CallingConvention:=C_nCallConv)>
    Private Function OblanorMovePhoto_64(ByVal nId As Integer, ByRef VtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRotatePhoto", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotatePhoto_64(ByVal nId As Integer, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
    End Function
    ''' <summary>
    ''' Receives a 64-bit buffer address for the photo path.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhotoPath", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoPath_64(ByVal nId As Integer, ByRef pt As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' sFile is passed as UTF-16.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangePhotoPath", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangePhotoPath_64(ByVal nId As Integer, ByVal sFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhotoOrigin", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoOrigin_64(ByVal nId As Integer, ByRef ptOri As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhotoCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoCenter_64(ByVal nId As Integer, ByRef ptCen As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangePhotoCenterAsFlatScan", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangePhotoCenterAsFlatScan_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhotoDimensions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoDimensions_64(ByVal nId As Integer, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhotoPixels", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoPixels_64(ByVal nId As Integer, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Final 64-bit import, matching OblanorGetPhotoImagePixels_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhotoImagePixels", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhotoImagePixels_64(ByVal nId As Integer, ByRef nPixelX As Integer, ByRef nPixelY As Integer) As Boolean
    End Function

End Module
