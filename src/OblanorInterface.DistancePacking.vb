Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface


    ' Funzioni di comodo

    '-----------------------------------------------------------------------------
    Public Function OblanorTextNormVersor(ByVal nId As Integer,
                                      ByVal nRefId As Integer,
                                      ByRef VtNorm As Vector3d) As Boolean
        ' IntPtr.Size is 4 only in a 32-bit process. Every wrapper in this module checks it on
        ' each call and forwards to the matching _32 or _64 entry point, so one assembly can run
        ' in either process. The two variants of each entry point must therefore keep identical
        ' parameter lists.
        If IntPtr.Size = 4 Then
            ' The engine writes the result straight into the caller's variable, because VtNorm
            ' stays ByRef from the public wrapper down to the native call. Nothing here inspects
            ' or normalises the vector.
            Return OblanorTextNormVersor_32(nId, nRefId, VtNorm)
        Else
            ' The Boolean from the 64-bit library is returned untouched. When it is False, the
            ' caller should not rely on VtNorm.
            Return OblanorTextNormVersor_64(nId, nRefId, VtNorm)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorTextNormVersor(ByVal nId As Integer,
                                      ByRef VtNorm As Vector3d) As Boolean
        ' This overload passes nId as its own reference id, so callers that need no separate
        ' reference entity can omit it.
        Return OblanorTextNormVersor(nId, nId, VtNorm)
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorTextGetContent(ByVal nId As Integer,
                                      ByRef sText As String) As Boolean
        ' The engine returns a native buffer. It is read only when the call succeeds, and released
        ' only on that path.
        Dim pText As IntPtr
        ' bOk starts as False and pText as IntPtr.Zero. Whichever native call runs below
        ' overwrites both.
        Dim bOk As Boolean
        ' Only one of the two libraries is touched in a given process. P/Invoke binds a DllImport
        ' target on its first call, not when the module loads.
        If IntPtr.Size = 4 Then
            ' pText is ByRef, so the engine hands back the address of its own buffer. From here
            ' this method owns that buffer and must release it.
            bOk = OblanorTextGetContent_32(nId, pText)
        Else
            ' The 64-bit variant fills pText in the same way. The address is meaningful only until
            ' OblanorFreeMemory releases it.
            bOk = OblanorTextGetContent_64(nId, pText)
        End If
        ' Success is the sole signal that pText points at text. On False the pointer is neither
        ' read nor freed.
        If bOk Then
            ' The UTF-16 text is copied into a managed string before the native buffer is
            ' released. Reversing these two steps would read memory that has already been freed.
            sText = Marshal.PtrToStringUni(pText)
            ' After this call pText is a stale address. It is a local variable, so nothing outside
            ' this method can reach it.
            OblanorFreeMemory(pText)
        Else
            ' On failure the caller gets an empty string rather than Nothing, so callers can use
            ' the result without a null check.
            sText = String.Empty
        End If
        ' By this point sText has been assigned on both paths. The caller gets either the engine's
        ' text or an empty string, along with the flag.
        Return bOk
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorTextGetFont(ByVal nId As Integer,
                                      ByRef sFont As String) As Boolean
        ' pFont follows the same ownership pattern as pText in OblanorTextGetContent. The engine
        ' supplies a buffer address, which is read on success and then released here.
        Dim pFont As IntPtr
        ' bOk starts False, so the result reflects only what the native call reports.
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' The engine fills pFont by reference. On success this method has to free that buffer
            ' exactly once, further down.
            bOk = OblanorTextGetFont_32(nId, pFont)
        Else
            ' The 64-bit library uses the same out-pointer convention as the 32-bit one.
            bOk = OblanorTextGetFont_64(nId, pFont)
        End If
        ' Marshal.PtrToStringUni reads UTF-16 characters up to the first null. The engine's buffer
        ' must therefore hold a null-terminated string.
        If bOk Then
            ' The string is copied before OblanorFreeMemory for the same reason as in
            ' OblanorTextGetContent.
            sFont = Marshal.PtrToStringUni(pFont)
            ' Once this call returns, pFont must not be used again.
            OblanorFreeMemory(pFont)
        Else
            ' The same rule applies here: a failed call leaves an empty string, not Nothing.
            sFont = String.Empty
        End If
        ' The engine's flag is passed up unchanged. On the failure path sFont has already been set
        ' to an empty string.
        Return bOk
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorTextGetHeight(ByVal nId As Integer,
                                     ByRef dH As Double) As Boolean
        ' dH is an output filled through a ByRef Double. This wrapper does not reset it, so read
        ' it only after a True result.
        If IntPtr.Size = 4 Then
            ' The 32-bit call writes the height directly into the caller's variable.
            Return OblanorTextGetHeight_32(nId, dH)
        Else
            ' The 64-bit call behaves the same way for dH.
            Return OblanorTextGetHeight_64(nId, dH)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorTextGetItalic(ByVal nId As Integer,
                                     ByRef bItalic As Boolean) As Boolean
        ' No MarshalAs is given, so default marshaling carries both the returned flag and the
        ' ByRef bItalic as 4-byte Win32 BOOL values.
        If IntPtr.Size = 4 Then
            ' bItalic reaches the engine as the address of that BOOL slot.
            Return OblanorTextGetItalic_32(nId, bItalic)
        Else
            Return OblanorTextGetItalic_64(nId, bItalic)
        End If
    End Function
    ' wrapper delle funzioni di invio/lettura punto/versore dalla dll

    '-----------------------------------------------------------------------------
    Private Function OblanorPointToIdGlob(ByRef PtP As Point3d,
                                      ByVal nId As Integer) As Boolean
        ' PtP is ByRef end to end, so any point the engine writes back replaces the caller's value
        ' in place. nId selects the entity handed to the engine.
        If IntPtr.Size = 4 Then
            ' The engine's flag comes back untouched, and no managed state is kept between calls.
            Return OblanorPointToIdGlob_32(PtP, nId)
        Else
            Return OblanorPointToIdGlob_64(PtP, nId)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Private Function OblanorPointToIdLoc(ByRef PtP As Point3d,
                                     ByVal nId As Integer) As Boolean
        ' This has the same shape as OblanorPointToIdGlob and differs only in the native entry
        ' point, so the two must keep the same parameter order.
        If IntPtr.Size = 4 Then
            Return OblanorPointToIdLoc_32(PtP, nId)
        Else
            Return OblanorPointToIdLoc_64(PtP, nId)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Private Function OblanorVectorToIdGlob(ByRef VtV As Vector3d,
                                       ByVal nId As Integer) As Boolean
        ' This is the vector counterpart of OblanorPointToIdGlob. VtV is ByRef, so the engine's
        ' output lands in the caller's variable.
        If IntPtr.Size = 4 Then
            Return OblanorVectorToIdGlob_32(VtV, nId)
        Else
            Return OblanorVectorToIdGlob_64(VtV, nId)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Private Function OblanorVectorToIdLoc(ByRef VtV As Vector3d,
                                      ByVal nId As Integer) As Boolean
        ' This mirrors OblanorVectorToIdGlob with the Loc entry point. The wrapper does not
        ' restore VtV when False comes back.
        If IntPtr.Size = 4 Then
            Return OblanorVectorToIdLoc_32(VtV, nId)
        Else
            Return OblanorVectorToIdLoc_64(VtV, nId)
        End If
    End Function

    ' utilita' per distanze da curve e da superfici trimesh

    '-----------------------------------------------------------------------------
    Public Function OblanorPointCurveDist(ByRef ptP As Point3d, ByVal nId As Integer, ByVal nRefId As Integer, ByRef dDist As Double, ByRef dU As Double) As Boolean
        ' dDist and dU are outputs written by the engine. ptP also travels by reference to match
        ' the native signature, so the engine can reach the caller's point as well.
        If IntPtr.Size = 4 Then
            ' The returned Boolean is the only success signal. Read dDist and dU only after True.
            Return OblanorPointCurveDist_32(ptP, nId, nRefId, dDist, dU)
        Else
            Return OblanorPointCurveDist_64(ptP, nId, nRefId, dDist, dU)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorPointCurveDistSide(ByRef ptP As Point3d,
                                          ByVal nId As Integer,
                                          ByRef vtN As Vector3d,
                                          ByVal nRefId As Integer,
                                          ByRef dDist As Double,
                                          ByRef ptMin As Point3d,
                                          ByRef nSide As Integer) As Boolean
        ' vtN, dDist, ptMin and nSide are all passed by reference. This wrapper adds no logic, so
        ' each holds whatever the engine stored in it.
        If IntPtr.Size = 4 Then
            ' The argument order matches the native declaration exactly. Reordering either side
            ' would silently mix up the values.
            Return OblanorPointCurveDistSide_32(ptP, nId, vtN, nRefId, dDist, ptMin, nSide)
        Else
            Return OblanorPointCurveDistSide_64(ptP, nId, vtN, nRefId, dDist, ptMin, nSide)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorPointSurfTmDist(ByRef ptP As Point3d,
                                       ByVal nId As Integer,
                                       ByRef vtN As Vector3d,
                                       ByVal nRefId As Integer,
                                       ByRef dDist As Double,
                                       ByRef ptMin As Point3d,
                                       ByRef nTria As Integer) As Boolean
        ' nTria takes the slot that nSide has in OblanorPointCurveDistSide. Otherwise the argument
        ' order of the two routines is identical.
        If IntPtr.Size = 4 Then
            ' ptMin and nTria come back by reference together with dDist.
            Return OblanorPointSurfTmDist_32(ptP, nId, vtN, nRefId, dDist, ptMin, nTria)
        Else
            Return OblanorPointSurfTmDist_64(ptP, nId, vtN, nRefId, dDist, ptMin, nTria)
        End If
    End Function

    ' utilita' di intersezione basate su superfici trimesh

    '-----------------------------------------------------------------------------
    Public Function OblanorLineSurfTmInters(ByVal ptP As Point3d,
                                        ByVal vtDir As Vector3d,
                                        ByVal nId As Integer,
                                        ByVal nRefId As Integer,
                                        ByRef vInters As List(Of FlagPar)) As Boolean
        ' nFlagPtr starts at IntPtr.Zero. The engine sets it to an Integer array of nCount
        ' entries.
        Dim nFlagPtr As IntPtr
        ' dParPtr receives the matching Double array, also nCount entries long.
        Dim dParPtr As IntPtr
        ' nCount begins at 0. If the engine does not raise it, the copy block below is skipped.
        Dim nCount As Integer
        Dim bOk As Boolean
        ' The wrapper takes ptP and vtDir ByVal, but they are passed to the native call by
        ' reference, as its declaration requires.
        If IntPtr.Size = 4 Then
            bOk = OblanorLineSurfTmInters_32(ptP, vtDir, nId, nRefId, nFlagPtr, dParPtr, nCount)
        Else
            bOk = OblanorLineSurfTmInters_64(ptP, vtDir, nId, nRefId, nFlagPtr, dParPtr, nCount)
        End If
        ' The list is cleared even when the call fails, so a failed intersection never leaves
        ' stale results behind. vInters is not created here, so passing Nothing throws on this
        ' line.
        vInters.Clear()
        ' Both flags and parameters are read only when the engine reports success and at least one
        ' intersection. With nCount = 0 nothing is copied.
        If bOk And nCount > 0 Then
            ' recupero flags
            Dim vFlag(nCount) As Integer
            ' Marshal.Copy takes exactly nCount values from the native buffer into the start of
            ' the managed array. Element i of the flags pairs with element i of the parameters.
            Marshal.Copy(nFlagPtr, vFlag, 0, nCount)
            ' recupero parametri
            Dim vPar(nCount) As Double
            ' Setting the capacity in advance means the loop below adds nCount entries without the
            ' list regrowing.
            vInters.Capacity = nCount
            ' Both arrays must be copied before the OblanorFreeMemory calls below. After those
            ' calls the native buffers are no longer valid.
            Marshal.Copy(dParPtr, vPar, 0, nCount)
            ' For example, with nCount = 2, flags {f0, f1} and parameters {p0, p1} become
            ' FlagPar(f0, p0) then FlagPar(f1, p1), in the engine's order.
            For i As Integer = 0 To nCount - 1
                ' Each FlagPar is built from values already copied into managed arrays, so no
                ' entry refers to native memory.
                vInters.Add(New FlagPar(vFlag(i), vPar(i)))
            Next
            ' libero memoria
            OblanorFreeMemory(nFlagPtr)
            ' This branch releases the parameter buffer last, once the list is complete.
            OblanorFreeMemory(dParPtr)
        End If
        ' True with an empty list means the engine succeeded but reported no intersections. False
        ' always comes with an empty list, because of the Clear above.
        Return bOk
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorLineSurfTmInters(ByVal ptP As Point3d,
                                        ByVal vtDir As Vector3d,
                                        ByVal nId As Integer,
                                        ByRef vInters As List(Of FlagPar)) As Boolean
        ' As in the text overloads, nId also serves as the reference id.
        Return OblanorLineSurfTmInters(ptP, vtDir, nId, nId, vInters)
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorPlaneSurfTmInters(ByVal ptOn As Point3d,
                                         ByVal vtN As Vector3d,
                                         ByVal nId As Integer,
                                         ByVal nDestGrpId As Integer,
                                         ByVal nRefId As Integer,
                                         ByVal dToler As Double,
                                         ByRef nPntCount As Integer,
                                         ByRef nCrvCount As Integer,
                                         ByRef nSrfCount As Integer) As Integer
        ' This returns the engine's Integer result unchanged instead of a Boolean, so the caller
        ' interprets it. The three counts arrive through ByRef parameters.
        If IntPtr.Size = 4 Then
            ' ptOn and vtN are ByVal in this wrapper but go to the native call by reference. The
            ' three counts are written by the engine alongside the Integer result.
            Return OblanorPlaneSurfTmInters_32(ptOn, vtN, nId, nDestGrpId, nRefId, dToler, nPntCount, nCrvCount, nSrfCount)
        Else
            ' The 64-bit call uses the same argument order, including nDestGrpId before nRefId.
            Return OblanorPlaneSurfTmInters_64(ptOn, vtN, nId, nDestGrpId, nRefId, dToler, nPntCount, nCrvCount, nSrfCount)
        End If
    End Function


    '-----------------------------------------------------------------------------
    Public Function OblanorSurfTmSurfTmInters(ByVal nId1 As Integer,
                                          ByVal nId2 As Integer,
                                          ByVal nDestGrpId As Integer,
                                          ByVal dToler As Double,
                                          ByRef nPntCount As Integer,
                                          ByRef nCrvCount As Integer,
                                          ByRef nSrfCount As Integer) As Integer
        ' This returns the engine's Integer result unchanged, like OblanorPlaneSurfTmInters.
        If IntPtr.Size = 4 Then
            ' nId1 and nId2 are passed in the order given. The counts come back through ByRef
            ' exactly as in OblanorPlaneSurfTmInters.
            Return OblanorSurfTmSurfTmInters_32(nId1, nId2, nDestGrpId, dToler, nPntCount, nCrvCount, nSrfCount)
        Else
            ' The Integer result is returned as received, with no mapping.
            Return OblanorSurfTmSurfTmInters_64(nId1, nId2, nDestGrpId, dToler, nPntCount, nCrvCount, nSrfCount)
        End If
    End Function

    '=============================================================================
    ' Funzioni di raggruppamento ( replicato MaxFiller )
    '-----------------------------------------------------------------------------
    Public Function OblanorMaxFillerStart() As Boolean
        ' None of the MaxFiller calls take a handle. Start, AddPart, Compute and the result
        ' getters all act on a single filler state held inside the engine.
        If IntPtr.Size = 4 Then
            ' No managed state is kept here. Resetting and sequencing the filler depend entirely
            ' on the engine.
            Return OblanorMaxFillerStart_32()
        Else
            ' The 64-bit Start likewise takes no arguments.
            Return OblanorMaxFillerStart_64()
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorMaxFillerAddPart(ByVal PartId As Integer, ByVal dLen As Double, ByVal dDispLen As Double, ByVal nCount As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' Each call passes one part description to the engine unchecked: id, length, displayed
            ' length and piece count.
            Return OblanorMaxFillerAddPart_32(PartId, dLen, dDispLen, nCount)
        Else
            ' Negative or zero counts are forwarded as they are. Any handling of them happens in
            ' the engine.
            Return OblanorMaxFillerAddPart_64(PartId, dLen, dDispLen, nCount)
        End If
    End Function

    ''' <summary>
    ''' This overload treats the displayed length as equal to dLen and adds one piece. For example,
    ''' AddPart(7, 120.0) is the same as AddPart(7, 120.0, 120.0, 1).
    ''' </summary>
    Public Function OblanorMaxFillerAddPart(ByVal PartId As Integer, ByVal dLen As Double) As Boolean
        ' This overload calls the native entry points directly, with dDispLen = dLen and nCount =
        ' 1, instead of going through the four-argument wrapper.
        If IntPtr.Size = 4 Then
            Return OblanorMaxFillerAddPart_32(PartId, dLen, dLen, 1)
        Else
            ' Because this path bypasses the other overload, a change to the four-argument
            ' dispatch must be copied here too.
            Return OblanorMaxFillerAddPart_64(PartId, dLen, dLen, 1)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorMaxFillerCompute(ByVal dLenToFill As Double, ByVal dStartGap As Double,
                                        ByVal dMidGap As Double, ByVal dEndGap As Double, Optional ByVal nSortType As Integer = 0) As Boolean
        ' nSortType defaults to 0 when omitted. Its other values are passed through to the engine
        ' without checking.
        If IntPtr.Size = 4 Then
            ' Lengths and gaps are passed unchanged. For example, Compute(1000, 5, 3, 5) sends
            ' exactly those four Doubles plus sort type 0.
            Return OblanorMaxFillerCompute_32(dLenToFill, dStartGap, dMidGap, dEndGap, nSortType)
        Else
            ' The 64-bit variant takes the same five values in the same order.
            Return OblanorMaxFillerCompute_64(dLenToFill, dStartGap, dMidGap, dEndGap, nSortType)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorMaxFillerGetResults(ByRef nFilledParts As Integer, ByRef nDiffParts As Integer, ByRef dTotFillRatio As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' All three results come back by reference. nFilledParts and nDiffParts are Integers
            ' and dTotFillRatio is a Double.
            Return OblanorMaxFillerGetResults_32(nFilledParts, nDiffParts, dTotFillRatio)
        Else
            ' The wrapper does not check that Compute was called first. The engine decides what to
            ' report.
            Return OblanorMaxFillerGetResults_64(nFilledParts, nDiffParts, dTotFillRatio)
        End If
    End Function
    '-----------------------------------------------------------------------------
    Public Function OblanorMaxFillerGetOneResult(ByVal nInd As Integer, ByRef nPartId As Integer, ByRef nCount As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' nInd is forwarded without a range check. nPartId and nCount are outputs for that
            ' index.
            Return OblanorMaxFillerGetOneResult_32(nInd, nPartId, nCount)
        Else
            ' Read nPartId and nCount only when this returns True.
            Return OblanorMaxFillerGetOneResult_64(nInd, nPartId, nCount)
        End If
    End Function

    ' Funzioni per tentativo accoppiamento facce (>0 automatico, <0 manuale)
    '-----------------------------------------------------------------------------
    Public Function OblanorCreateAdjustFlatParts(ByVal nType As Integer, ByVal dToler As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' nType is not range-checked here, so zero or any sign reaches the engine as passed.
            Return OblanorCreateAdjustFlatParts_32(nType, dToler)
        Else
            ' dToler is forwarded unchanged.
            Return OblanorCreateAdjustFlatParts_64(nType, dToler)
        End If
    End Function

    ''' <summary>
    ''' This shorter overload reuses the two-argument wrapper, so the bitness switch for this
    ''' operation lives in one place.
    ''' </summary>
    Public Function OblanorCreateAdjustFlatParts(ByVal nType As Integer) As Boolean
        ' This overload fixes the tolerance at 0.1.
        Return OblanorCreateAdjustFlatParts(nType, 0.1)
    End Function

    '-----------------------------------------------------------------------------
    ' Funzioni per generazione pezzi da superfici chiuse planari e relative lavorazioni FresMachining
    '-----------------------------------------------------------------------------
    Public Function OblanorCreateFlatParts(ByVal nType As Integer, ByVal dToler As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' nType and dToler go to the engine with no validation on this side.
            Return OblanorCreateFlatParts_32(nType, dToler)
        Else
            ' The 64-bit entry point takes the same two arguments.
            Return OblanorCreateFlatParts_64(nType, dToler)
        End If
    End Function

    ''' <summary>
    ''' Because this overload delegates to the two-argument form, changes to that form's dispatch
    ''' also apply here.
    ''' </summary>
    Public Function OblanorCreateFlatParts(ByVal nType As Integer) As Boolean
        ' This overload fixes the tolerance at 0.1, the same default as
        ' OblanorCreateAdjustFlatParts.
        Return OblanorCreateFlatParts(nType, 0.1)
    End Function

    ' Funzioni per aggiustamento superfici trimesh piatte
    '-----------------------------------------------------------------------------
    Public Function OblanorAdjustFlatParts() As Boolean
        If IntPtr.Size = 4 Then
            ' No part id is passed, so which parts are adjusted is decided by the engine's own
            ' state.
            Return OblanorAdjustFlatParts_32()
        Else
            Return OblanorAdjustFlatParts_64()
        End If
    End Function
    '-----------------------------------------------------------------------------
    Public Function OblanorAdjustFlatPart(ByVal nPartId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' nPartId is the only input, and the result is the engine's flag.
            Return OblanorAdjustFlatPart_32(nPartId)
        Else
            Return OblanorAdjustFlatPart_64(nPartId)
        End If
    End Function
    '-----------------------------------------------------------------------------
    Public Function OblanorAdjustFlatPartLayer(ByVal nLayerId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' nLayerId is passed as given. This wrapper does not look into the layer's contents.
            Return OblanorAdjustFlatPartLayer_32(nLayerId)
        Else
            Return OblanorAdjustFlatPartLayer_64(nLayerId)
        End If
    End Function

    ' Funzioni per calcolo su pezzi piatti del profilo superiore che permette di sapere quale regione imbustare
    '-----------------------------------------------------------------------------
    Public Function OblanorCalcFlatPartUpRegion(ByVal nPartId As Integer, ByVal bCalc As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            ' bCalc is an input flag. With no MarshalAs it is marshaled as a 4-byte BOOL by
            ' default.
            Return OblanorCalcFlatPartUpRegion_32(nPartId, bCalc)
        Else
            Return OblanorCalcFlatPartUpRegion_64(nPartId, bCalc)
        End If
    End Function

    ' Funzioni per calcolo su pezzi piatti dei profili inferiori
    '-----------------------------------------------------------------------------
    Public Function OblanorCalcFlatPartDownRegion(ByVal nPartId As Integer, ByVal dH As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' dH is an input passed by value, unlike the ByRef dH of OblanorTextGetHeight.
            Return OblanorCalcFlatPartDownRegion_32(nPartId, dH)
        Else
            Return OblanorCalcFlatPartDownRegion_64(nPartId, dH)
        End If
    End Function

    ' Funzioni per posizionare pezzi
    '-----------------------------------------------------------------------------
    Public Function OblanorPackBoxCluster(vId() As Integer, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double, ByVal bBottomUp As Boolean) As Boolean
        ' The bounds dXmin to dYmax, the offset dOffs and bBottomUp are passed unchanged. Nothing
        ' here checks that the minimum values are below the maximum values.
        If IntPtr.Size = 4 Then
            ' The native side receives only a pointer to the array, so the element count is passed
            ' separately. For an array, Count equals Length. A Nothing array throws here, before
            ' the engine is called.
            Return OblanorPackBoxCluster_32(vId, vId.Count, dXmin, dYmin, dXmax, dYmax, dOffs, bBottomUp)
        Else
            ' The 64-bit call gets the caller's own array. This wrapper makes no copy of it first.
            Return OblanorPackBoxCluster_64(vId, vId.Count, dXmin, dYmin, dXmax, dYmax, dOffs, bBottomUp)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorPackBox(ByVal nPartId As Integer, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double, ByVal bBottomUp As Boolean) As Boolean
        ' A one-element array lets a single part reuse the cluster entry point. The count passed
        ' is the literal 1.
        Dim vId(0) As Integer
        ' Dim vId(0) creates one element at index 0. Storing nPartId there makes the array match
        ' the count of 1 passed below.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            ' The single-part form reaches the same native routine as the cluster form, so the two
            ' behave alike.
            Return OblanorPackBoxCluster_32(vId, 1, dXmin, dYmin, dXmax, dYmax, dOffs, bBottomUp)
        Else
            Return OblanorPackBoxCluster_64(vId, 1, dXmin, dYmin, dXmax, dYmax, dOffs, bBottomUp)
        End If
    End Function

    ' Funzioni per spostare pezzi
    '-----------------------------------------------------------------------------
    Public Function OblanorMoveBoxCluster(vId() As Integer, ByRef vtMove As Vector3d, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double) As Boolean
        ' vtMove is ByRef, so any value the engine writes back into it reaches the caller.
        If IntPtr.Size = 4 Then
            ' vtMove is the one ByRef argument here. The ids and the box limits go in as given.
            Return OblanorMoveBoxCluster_32(vId, vId.Count, vtMove, dXmin, dYmin, dXmax, dYmax, dOffs)
        Else
            ' The 64-bit call keeps the argument order, with vtMove after the count.
            Return OblanorMoveBoxCluster_64(vId, vId.Count, vtMove, dXmin, dYmin, dXmax, dYmax, dOffs)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorMoveBox(ByVal nPartId As Integer, ByRef vtMove As Vector3d, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double) As Boolean
        ' A single part is wrapped in a one-element array, as in OblanorPackBox.
        Dim vId(0) As Integer
        ' vId is a one-element array, and the count passed with it is 1.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            ' vtMove goes through by reference, so the caller sees any change the engine makes.
            Return OblanorMoveBoxCluster_32(vId, 1, vtMove, dXmin, dYmin, dXmax, dYmax, dOffs)
        Else
            Return OblanorMoveBoxCluster_64(vId, 1, vtMove, dXmin, dYmin, dXmax, dYmax, dOffs)
        End If
    End Function


    '-----------------------------------------------------------------------------
    Public Function OblanorGetClusterBBoxGlob(vId() As Integer, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            ' The engine writes PtMin and PtMax. This overload returns them as they are, without
            ' building a box.
            Return OblanorGetClusterBBoxGlob_32(vId, vId.Count, PtMin, PtMax)
        Else
            Return OblanorGetClusterBBoxGlob_64(vId, vId.Count, PtMin, PtMax)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorGetClusterBBoxGlob(vId() As Integer, ByRef b3Box As BBox3d) As Boolean
        ' The box is reset before the native call. On failure it is therefore left in its Setup
        ' state, not holding whatever the caller passed in.
        b3Box.Setup()
        ' The corners are held in locals until success is known, so a failed call never puts
        ' partial corners into b3Box.
        Dim PtMin As Point3d
        Dim PtMax As Point3d
        If IntPtr.Size = 4 Then
            ' Returning early skips the Add calls, so on failure b3Box stays as Setup left it.
            If Not OblanorGetClusterBBoxGlob_32(vId, vId.Count, PtMin, PtMax) Then
                Return False
            End If
        Else
            ' The 64-bit branch follows the same early-return rule.
            If Not OblanorGetClusterBBoxGlob_64(vId, vId.Count, PtMin, PtMax) Then
                Return False
            End If
        End If
        ' The box is built from the two global corners returned by the engine. Adding both makes
        ' it span the whole cluster.
        b3Box.Add(PtMin)
        b3Box.Add(PtMax)
        ' True is returned only after both corners have been added.
        Return True
    End Function

    ' funzioni di calcolo delle regioni di lavoro e danneggiamento sopra e sotto il pezzo
    '-----------------------------------------------------------------------------
    Public Function OblanorGetPartBBoxGlob(ByVal nPartId As Integer, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
        ' A single part is measured through the cluster call with a one-element array.
        Dim vId(0) As Integer
        ' vId(0) holds the single id, and the count of 1 passed below matches this one-element
        ' array.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            ' The corners go straight to the caller's PtMin and PtMax, as in the cluster overload
            ' that returns points.
            Return OblanorGetClusterBBoxGlob_32(vId, 1, PtMin, PtMax)
        Else
            ' The 64-bit call uses the same cluster entry point with count 1.
            Return OblanorGetClusterBBoxGlob_64(vId, 1, PtMin, PtMax)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorGetPartBBoxGlob(ByVal nPartId As Integer, ByRef b3Box As BBox3d) As Boolean
        ' The box is reset first, for the same reason as in the cluster overload.
        b3Box.Setup()
        ' The single id is wrapped in an array because only the cluster entry point is declared.
        Dim vId(0) As Integer
        vId(0) = nPartId
        Dim PtMin As Point3d
        Dim PtMax As Point3d
        If IntPtr.Size = 4 Then
            ' On failure the method leaves b3Box in its reset state and reports False.
            If Not OblanorGetClusterBBoxGlob_32(vId, 1, PtMin, PtMax) Then
                Return False
            End If
        Else
            ' The same rule holds for the 64-bit library.
            If Not OblanorGetClusterBBoxGlob_64(vId, 1, PtMin, PtMax) Then
                Return False
            End If
        End If
        ' Both corners are added only after the native call has succeeded.
        b3Box.Add(PtMin)
        b3Box.Add(PtMax)
        ' Reaching this line means both native corners were added.
        Return True
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorCreateOutRegionRectangle(ByVal nParentId As Integer, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dZ As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' All six numbers are forwarded unchanged. dZ accompanies the four planar bounds, and
            ' nParentId picks the parent entity.
            Return OblanorCreateOutRegionRectangle_32(nParentId, dXmin, dYmin, dXmax, dYmax, dZ)
        Else
            Return OblanorCreateOutRegionRectangle_64(nParentId, dXmin, dYmin, dXmax, dYmax, dZ)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorCreateOutRegion(ByVal nParentId As Integer, ByVal nOutCrvId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' Both ids are passed as given. The wrapper does not check that nOutCrvId refers to a
            ' curve.
            Return OblanorCreateOutRegion_32(nParentId, nOutCrvId)
        Else
            Return OblanorCreateOutRegion_64(nParentId, nOutCrvId)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorCreateReferenceRegion(ByVal nParentId As Integer, ByVal nOutCrvId As Integer, ByVal bBottomUp As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            ' This has the same shape as OblanorCreateOutRegion plus bBottomUp, which is marshaled
            ' as a 4-byte BOOL by default.
            Return OblanorCreateReferenceRegion_32(nParentId, nOutCrvId, bBottomUp)
        Else
            Return OblanorCreateReferenceRegion_64(nParentId, nOutCrvId, bBottomUp)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorCreateDamagedRegion(ByVal nParentId As Integer, ByVal nDmgCrvId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' nDmgCrvId is the curve id passed to the engine alongside the parent id.
            Return OblanorCreateDamagedRegion_32(nParentId, nDmgCrvId)
        Else
            Return OblanorCreateDamagedRegion_64(nParentId, nDmgCrvId)
        End If
    End Function

    '-----------------------------------------------------------------------------
    ' Funzioni per verifica se i pezzi sono posizionati nel rettangolo di lavoro e senza intersezione
    '-----------------------------------------------------------------------------
    Public Function OblanorVerifyPartCluster(vId() As Integer, ByVal bReducedCut As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            ' The result is one verdict for the whole array. This wrapper reports no per-part
            ' outcome.
            Return OblanorVerifyPartCluster_32(vId, vId.Count, bReducedCut)
        Else
            ' bReducedCut is forwarded unchanged to the 64-bit routine.
            Return OblanorVerifyPartCluster_64(vId, vId.Count, bReducedCut)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorVerifyPart(ByVal nPartId As Integer, ByVal bReducedCut As Boolean) As Boolean
        ' A single part is verified through the cluster entry point with count 1.
        Dim vId(0) As Integer
        ' A one-element array with count 1, matching the other single-part forms in this module.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            Return OblanorVerifyPartCluster_32(vId, 1, bReducedCut)
        Else
            Return OblanorVerifyPartCluster_64(vId, 1, bReducedCut)
        End If
    End Function


    ' Funzioni per posizionare pezzi tramite FresMachining e FresPathGen (piani di lavoro del piano padre dei pezzi)
    '-----------------------------------------------------------------------------
    Public Function OblanorPackPartClusterInRectangle(ByVal vId() As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            ' vId is marked ByVal explicitly here. The unmarked array parameters elsewhere in this
            ' module are ByVal too, since that is the Visual Basic default, so both spellings
            ' behave alike.
            Return OblanorPackPartClusterInRectangle_32(vId, vId.Count, bReducedCut, bBottomUp)
        Else
            ' The count comes from the array itself, so it cannot disagree with the ids passed.
            Return OblanorPackPartClusterInRectangle_64(vId, vId.Count, bReducedCut, bBottomUp)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorPackPartInRectangle(ByVal nPartId As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
        ' This is the single-part form of OblanorPackPartClusterInRectangle.
        Dim vId(0) As Integer
        ' The single id is wrapped in an array, and the count passed is the literal 1.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            Return OblanorPackPartClusterInRectangle_32(vId, 1, bReducedCut, bBottomUp)
        Else
            Return OblanorPackPartClusterInRectangle_64(vId, 1, bReducedCut, bBottomUp)
        End If
    End Function

    ' Funzioni per posizionare pezzi tramite FresMachining e FresPathGen (evitando intersezioni anche con le lavorazioni fresmachin)
    '-----------------------------------------------------------------------------
    Public Function OblanorPackPartCluster(vId() As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            ' This takes the same inputs as OblanorPackPartClusterInRectangle but calls a
            ' different native entry point. Keep the two distinct when editing.
            Return OblanorPackPartCluster_32(vId, vId.Count, bReducedCut, bBottomUp)
        Else
            ' bReducedCut and bBottomUp keep their order in the 64-bit call.
            Return OblanorPackPartCluster_64(vId, vId.Count, bReducedCut, bBottomUp)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorPackPart(ByVal nPartId As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
        ' This is the single-part form of OblanorPackPartCluster.
        Dim vId(0) As Integer
        ' A one-element array carries the single part into the cluster routine.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            Return OblanorPackPartCluster_32(vId, 1, bReducedCut, bBottomUp)
        Else
            Return OblanorPackPartCluster_64(vId, 1, bReducedCut, bBottomUp)
        End If
    End Function

    ' Funzioni per spostare pezzi tramite FresMachining e FresPathGen
    '-----------------------------------------------------------------------------
    Public Function OblanorMovePartCluster(ByVal vId() As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
        ' vtMove is ByRef, so the caller sees any vector the engine writes back.
        If IntPtr.Size = 4 Then
            ' vtMove is passed by reference for both bitnesses.
            Return OblanorMovePartCluster_32(vId, vId.Count, bReducedCut, vtMove)
        Else
            Return OblanorMovePartCluster_64(vId, vId.Count, bReducedCut, vtMove)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorMovePart(ByVal nPartId As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
        ' This is the single-part form of OblanorMovePartCluster.
        Dim vId(0) As Integer
        ' nPartId becomes the sole element of a one-element array, with count 1.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            ' vtMove is forwarded by reference, as in the cluster form.
            Return OblanorMovePartCluster_32(vId, 1, bReducedCut, vtMove)
        Else
            Return OblanorMovePartCluster_64(vId, 1, bReducedCut, vtMove)
        End If
    End Function

    ' Funzioni per ruotare pezzi tramite FresMachining e FresPathGen
    '-----------------------------------------------------------------------------
    Public Function OblanorRotatePartCluster(ByVal vId() As Integer, ByVal bReducedCut As Boolean, ByVal ptCen As Point3d, ByRef dRotAngDeg As Double) As Boolean
        ' dRotAngDeg is ByRef, so any angle the engine writes back replaces the caller's value.
        ' ptCen is passed by value and is not updated.
        If IntPtr.Size = 4 Then
            ' dRotAngDeg reaches the native routine by reference, and ptCen follows it in the same
            ' call.
            Return OblanorRotatePartCluster_32(vId, vId.Count, bReducedCut, ptCen, dRotAngDeg)
        Else
            Return OblanorRotatePartCluster_64(vId, vId.Count, bReducedCut, ptCen, dRotAngDeg)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorRotatePart(ByVal nPartId As Integer, ByVal bReducedCut As Boolean, ByVal ptCen As Point3d, ByRef dRotAngDeg As Double) As Boolean
        ' This is the single-part form of OblanorRotatePartCluster.
        Dim vId(0) As Integer
        ' The single part is wrapped in an array and passed with count 1.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            Return OblanorRotatePartCluster_32(vId, 1, bReducedCut, ptCen, dRotAngDeg)
        Else
            Return OblanorRotatePartCluster_64(vId, 1, bReducedCut, ptCen, dRotAngDeg)
        End If
    End Function

    ' Funzioni per posizionare pezzi tramite FresMachining e FresPathGen (movimenti progressivi secondo indici passati)
    '----------------------------------------------------------------------------
    Public Function OblanorTgMovePartClusterOnCollision(ByVal vId() As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
        ' vtMove is ByRef, so the caller sees any vector the engine writes back.
        If IntPtr.Size = 4 Then
            ' vtMove is forwarded by reference, and the flag comes back from the engine unchanged.
            Return OblanorTgMovePartClusterOnCollision_32(vId, vId.Count, bReducedCut, vtMove)
        Else
            Return OblanorTgMovePartClusterOnCollision_64(vId, vId.Count, bReducedCut, vtMove)
        End If
    End Function

    '----------------------------------------------------------------------------
    Public Function OblanorTgMovePartOnCollision(ByVal nPartId As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
        ' This is the single-part form of OblanorTgMovePartClusterOnCollision.
        Dim vId(0) As Integer
        ' nPartId becomes a one-element array, matching the cluster call's count of 1.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            Return OblanorTgMovePartClusterOnCollision_32(vId, 1, bReducedCut, vtMove)
        Else
            Return OblanorTgMovePartClusterOnCollision_64(vId, 1, bReducedCut, vtMove)
        End If
    End Function

    ' funzioni per riposizionare ed allienare pezzi in collisione
    '----------------------------------------------------------------------------
    Public Function OblanorAlignPartClusterOnCollision(vId() As Integer, ByVal bReducedCut As Boolean, ByRef bMoved As Boolean) As Boolean
        ' bMoved is written by the engine. The Boolean result and bMoved are separate outcomes.
        If IntPtr.Size = 4 Then
            ' By default marshaling, bMoved travels as the address of a 4-byte BOOL that the
            ' engine fills.
            Return OblanorAlignPartClusterOnCollision_32(vId, vId.Count, bReducedCut, bMoved)
        Else
            ' The 64-bit routine receives the same four arguments in order.
            Return OblanorAlignPartClusterOnCollision_64(vId, vId.Count, bReducedCut, bMoved)
        End If
    End Function

    '----------------------------------------------------------------------------
    Public Function OblanorAlignPartOnCollision(ByVal nPartId As Integer, ByVal bReducedCut As Boolean, ByRef bMoved As Boolean) As Boolean
        ' This is the single-part form of OblanorAlignPartClusterOnCollision.
        Dim vId(0) As Integer
        ' The single part is wrapped in a one-element array with count 1.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            Return OblanorAlignPartClusterOnCollision_32(vId, 1, bReducedCut, bMoved)
        Else
            Return OblanorAlignPartClusterOnCollision_64(vId, 1, bReducedCut, bMoved)
        End If
    End Function

    ' funziona per spostare i pezzi nel punto di aggancio piu' vicino evitando gli ostacoli
    '-----------------------------------------------------------------------------
    Public Function OblanorMoveToSnapPointOnCollision(vId() As Integer, ByVal bReducedCut As Boolean, ByVal dMaxMove As Double, ByRef bMoved As Boolean) As Boolean
        ' dMaxMove is passed to the engine unchanged. bMoved reports separately from the return
        ' value.
        If IntPtr.Size = 4 Then
            ' bMoved comes back by reference from the engine alongside the Boolean result.
            Return OblanorMoveToSnapPointOnCollision_32(vId, vId.Count, bReducedCut, dMaxMove, bMoved)
        Else
            Return OblanorMoveToSnapPointOnCollision_64(vId, vId.Count, bReducedCut, dMaxMove, bMoved)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorMovePartToSnapPointOnCollision(ByVal nPartId As Integer, ByVal bReducedCut As Boolean, ByVal dMaxMove As Double, ByRef bMoved As Boolean) As Boolean
        ' This is the single-part form of OblanorMoveToSnapPointOnCollision.
        Dim vId(0) As Integer
        ' nPartId is stored at index 0 of a one-element array, and the count passed is 1.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            ' dMaxMove and bReducedCut keep their positions from the cluster form.
            Return OblanorMoveToSnapPointOnCollision_32(vId, 1, bReducedCut, dMaxMove, bMoved)
        Else
            Return OblanorMoveToSnapPointOnCollision_64(vId, 1, bReducedCut, dMaxMove, bMoved)
        End If
    End Function

    ' Funzioni per salvare e poi ripristinare le informazioni di intersezione in Totale ed in volume senza utensile
    Public Sub OblanorSaveCollInfo()
        ' Save and Restore take no arguments, so the collision information lives in a single slot
        ' inside the engine. A later Save overwrites what an earlier one stored.
        If IntPtr.Size = 4 Then
            ' No data crosses the boundary here, and the saved information never enters managed
            ' code.
            OblanorSaveCollInfo_32()
        Else
            OblanorSaveCollInfo_64()
        End If
    End Sub

    '-----------------------------------------------------------------------------
    Public Sub OblanorRestoreCollInfo()
        ' This restores whatever the most recent OblanorSaveCollInfo stored in the engine.
        If IntPtr.Size = 4 Then
            ' This wrapper keeps no record of whether Save ran, so Restore is always forwarded to
            ' the engine.
            OblanorRestoreCollInfo_32()
        Else
            OblanorRestoreCollInfo_64()
        End If
    End Sub

    ' Funzioni per ottenere centro pezzi per eseguire rotazioni con utensile alzato
    Public Function OblanorGetPartClusterCenterGlob(vId() As Integer, ByRef ptCen As Point3d, ByRef dRotAngDeg As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' The engine writes ptCen by reference for the array of ids given.
            Return OblanorGetPartClusterCenterGlob_32(vId, vId.Count, ptCen)
        Else
            ' The 64-bit routine takes the same three arguments.
            Return OblanorGetPartClusterCenterGlob_64(vId, vId.Count, ptCen)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorGetPartPartClusterCenterGlob(ByVal nPartId As Integer, ByRef ptCen As Point3d) As Boolean
        ' A single part is passed as a one-element array. ptCen is ByRef here, so the engine's
        ' result reaches the caller.
        Dim vId(0) As Integer
        ' The single id is wrapped in an array so the cluster routine can be reused.
        vId(0) = nPartId
        If IntPtr.Size = 4 Then
            ' ptCen is written by reference, so the engine's point reaches the caller.
            Return OblanorGetPartClusterCenterGlob_32(vId, 1, ptCen)
        Else
            Return OblanorGetPartClusterCenterGlob_64(vId, 1, ptCen)
        End If
    End Function

    ' Funzioni per Automatic Pack
    '-----------------------------------------------------------------------------
    Public Function OblanorAutomaticPackParts(vId As List(Of Integer), bMinimizeOnXvsY As Boolean, bReducedCut As Boolean, bGuillotineMode As Boolean, nMaxTime As Integer) As Boolean
        ' The engine needs a contiguous array, so the list is copied. MyId has exactly vId.Count
        ' elements, which keeps the copy-back loop below within range.
        Dim MyId() As Integer = vId.ToArray
        ' bOk starts False and is replaced by whichever native result runs.
        Dim bOk As Boolean = False
        If IntPtr.Size = 4 Then
            ' MyId is declared In and Out on the native side, so the marshaler copies the engine's
            ' changes back into this array before the call returns.
            bOk = OblanorAutomaticPackParts_32(MyId, MyId.Count, bMinimizeOnXvsY, bReducedCut, bGuillotineMode, nMaxTime)
        Else
            bOk = OblanorAutomaticPackParts_64(MyId, MyId.Count, bMinimizeOnXvsY, bReducedCut, bGuillotineMode, nMaxTime)
        End If
        ' The engine may reorder the ids in MyId. Copying them back element by element writes that
        ' order into the caller's list without replacing the list object. This copy-back runs even
        ' when bOk is False.
        For i As Integer = 0 To MyId.Count - 1
            ' For example, if vId held {4, 9, 2} and the engine leaves MyId as {2, 4, 9}, vId
            ' becomes {2, 4, 9} in place.
            vId(i) = MyId(i) ' riordno lista secondo soluzione trovata
        Next
        ' The caller gets both the list in MyId's final order and the engine's flag.
        Return bOk
    End Function

    ' Funzioni per verifica lavorazione correttamente sulla faccia (rimuove avviso se corretto)
    '-----------------------------------------------------------------------------
    Public Function OblanorVerifyMachining(ByVal nId As Integer, ByRef nResult As Integer) As Boolean
        ' nResult is filled by the engine, separately from the Boolean returned.
        If IntPtr.Size = 4 Then
            ' nResult is written by reference, and its value is passed up unmapped.
            Return OblanorVerifyMachining_32(nId, nResult)
        Else
            Return OblanorVerifyMachining_64(nId, nResult)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorVerifyCutAsSplitting(ByVal nId As Integer) As Integer
        ' This returns the engine's Integer result unchanged.
        If IntPtr.Size = 4 Then
            ' Only the id crosses the boundary. The Integer result is not translated here.
            Return OblanorVerifyCutAsSplitting_32(nId)
        Else
            Return OblanorVerifyCutAsSplitting_64(nId)
        End If
    End Function

    ' Inizializzazione MachMgr
    '-----------------------------------------------------------------------------
    Public Function OblanorInitMachMgr(ByVal sMachinesDir As String, ByVal sToolMakersDir As String) As Boolean
        ' Both directory paths are passed through as given. This wrapper does not check or
        ' normalise them.
        If IntPtr.Size = 4 Then
            ' The native declarations use CharSet.Unicode, so both strings are marshaled as
            ' null-terminated UTF-16.
            Return OblanorInitMachMgr_32(sMachinesDir, sToolMakersDir)
        Else
            Return OblanorInitMachMgr_64(sMachinesDir, sToolMakersDir)
        End If
    End Function

    '-----------------------------------------------------------------------------
    Public Function OblanorGetLastMachMgrErrorId() As Integer
        ' This reads the engine's last machine-manager error code. It is meant to be called after
        ' a machine-manager call returns failure.
        If IntPtr.Size = 4 Then
            ' Only an Integer crosses the boundary, so no buffer ownership is involved.
            Return OblanorGetLastMachMgrErrorId_32()
        Else
            Return OblanorGetLastMachMgrErrorId_64()
        End If
    End Function

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTextNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextNormVersor_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' pText is ByRef IntPtr, so the engine receives the address of a pointer slot and fills in its
    ''' buffer address. No CharSet applies, because the text is read later with PtrToStringUni.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTextGetContent", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetContent_32(ByVal nId As Integer, ByRef pText As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' This uses the same pointer-out pattern as OblanorTextGetContent_32.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTextGetFont", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetFont_32(ByVal nId As Integer, ByRef pFont As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' dH is declared ByRef, so the engine receives the address of the caller's Double.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTextGetHeight", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetHeight_32(ByVal nId As Integer, ByRef dH As Double) As Boolean
    End Function
    ''' <summary>
    ''' The ByRef Boolean is marshaled as a pointer to a 4-byte BOOL under default rules.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTextGetItalic", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetItalic_32(ByVal nId As Integer, ByRef bItalic As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' ByRef PtP lets the engine both read and write the caller's point.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPointToIdGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointToIdGlob_32(ByRef PtP As Point3d, ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The EntryPoint text must match the exported name exactly. The _32 suffix exists only on the
    ''' managed side.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPointToIdLoc", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointToIdLoc_32(ByRef PtP As Point3d, ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This declaration pairs with OblanorVectorToIdGlob_64 and must keep its exact parameter list.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorToIdGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorVectorToIdGlob_32(ByRef VtV As Vector3d, ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorToIdLoc", CallingConvention:=C_nCallConv)>
    Private Function OblanorVectorToIdLoc_32(ByRef VtV As Vector3d, ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' dDist and dU are declared ByRef, so the engine writes them directly.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPointCurveDist", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointCurveDist_32(ByRef ptP As Point3d, ByVal nId As Integer, ByVal nRefId As Integer, ByRef dDist As Double, ByRef dU As Double) As Boolean
    End Function
    ''' <summary>
    ''' Seven parameters in the order used by the public wrapper. Inserting or moving one breaks
    ''' both call sites.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPointCurveDistSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointCurveDistSide_32(ByRef ptP As Point3d, ByVal nId As Integer, ByRef vtN As Vector3d, ByVal nRefId As Integer, ByRef dDist As Double, ByRef ptMin As Point3d, ByRef nSide As Integer) As Boolean
    End Function
    ''' <summary>
    ''' nTria is an Integer out parameter at the position nSide has in the curve variant.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPointSurfTmDist", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointSurfTmDist_32(ByRef ptP As Point3d, ByVal nId As Integer, ByRef vtN As Vector3d, ByVal nRefId As Integer, ByRef dDist As Double, ByRef ptMin As Point3d, ByRef nTria As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The three ByRef outputs, two IntPtr and one Integer, are what OblanorLineSurfTmInters turns
    ''' into FlagPar entries.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLineSurfTmInters", CallingConvention:=C_nCallConv)>
    Private Function OblanorLineSurfTmInters_32(ByRef ptP As Point3d, ByRef vtDir As Vector3d, ByVal nId As Integer, ByVal nRefId As Integer, ByRef nFlagPtr As IntPtr, ByRef dParPtr As IntPtr, ByRef nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The result is declared as Integer, so no BOOL conversion applies to it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPlaneSurfTmInters", CallingConvention:=C_nCallConv)>
    Private Function OblanorPlaneSurfTmInters_32(ByRef ptOn As Point3d, ByRef vtN As Vector3d, ByVal nId As Integer, ByVal nDestGrpId As Integer, ByVal nRefId As Integer, ByVal dToler As Double, ByRef nPntCount As Integer, ByRef nCrvCount As Integer, ByRef nSrfCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' The result is Integer here too, and the three counts are ByRef outputs.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmSurfTmInters", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmSurfTmInters_32(ByVal nId1 As Integer, ByVal nId2 As Integer, ByVal nDestGrpId As Integer, ByVal dToler As Double, ByRef nPntCount As Integer, ByRef nCrvCount As Integer, ByRef nSrfCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' No parameters. The filler state this acts on lives in the engine.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMaxFillerStart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerStart_32() As Boolean
    End Function
    ''' <summary>
    ''' All four arguments are passed by value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMaxFillerAddPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerAddPart_32(ByVal PartId As Integer, ByVal dLen As Double, ByVal dDispLen As Double, ByVal nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' nSortType is a plain Integer by value. The public wrapper supplies 0 when it is omitted.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMaxFillerCompute", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerCompute_32(ByVal dLenToFill As Double, ByVal dStartGap As Double, ByVal dMidGap As Double, ByVal dEndGap As Double, ByVal nSortType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Three ByRef outputs carry the summary results.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMaxFillerGetResults", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerGetResults_32(ByRef nFilledParts As Integer, ByRef nDiffParts As Integer, ByRef dTotFillRatio As Double) As Boolean
    End Function
    ''' <summary>
    ''' nInd goes in by value, and the part id and count come out by reference.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMaxFillerGetOneResult", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerGetOneResult_32(ByVal nInd As Integer, ByRef nPartId As Integer, ByRef nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Both arguments are passed by value, with the Double marshaled as an 8-byte floating value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateAdjustFlatParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateAdjustFlatParts_32(ByVal nType As Integer, ByVal dToler As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateFlatParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateFlatParts_32(ByVal nType As Integer, ByVal dToler As Double) As Boolean
    End Function
    ''' <summary>
    ''' No parameters are declared for this entry point.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAdjustFlatParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustFlatParts_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAdjustFlatPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustFlatPart_32(ByVal nPartId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAdjustFlatPartLayer", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustFlatPartLayer_32(ByVal nLayerId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' bCalc is a by-value Boolean, marshaled as a 4-byte BOOL by default.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCalcFlatPartUpRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCalcFlatPartUpRegion_32(ByVal nPartId As Integer, ByVal bCalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCalcFlatPartDownRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCalcFlatPartDownRegion_32(ByVal nPartId As Integer, ByVal dH As Double) As Boolean
    End Function
    ''' <summary>
    ''' The Integer array is passed as a pointer to its first element, with nVIdCount as its length,
    ''' because a C-style array carries no size of its own.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPackBoxCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorPackBoxCluster_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double, ByVal bBottomUp As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' vtMove is the only ByRef parameter in this declaration.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveBoxCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveBoxCluster_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByRef vtMove As Vector3d, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double) As Boolean
    End Function
    ''' <summary>
    ''' The bounding-box corners come back through two ByRef parameters.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetClusterBBoxGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetClusterBBoxGlob_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' Six by-value arguments, matching the public wrapper's order.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateOutRegionRectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateOutRegionRectangle_32(ByVal nParentId As Integer, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dZ As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateOutRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateOutRegion_32(ByVal nParentId As Integer, ByVal nOutCrvId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' bBottomUp is the third argument, after the two ids.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateReferenceRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateReferenceRegion_32(ByVal nParentId As Integer, ByVal nOutCrvId As Integer, ByVal bBottomUp As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateDamagedRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateDamagedRegion_32(ByVal nParentId As Integer, ByVal nDmgCrvId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The array and count pair is used the same way as in OblanorPackBoxCluster_32.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVerifyPartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyPartCluster_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' The two Boolean flags follow the array and its count.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPackPartClusterInRectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorPackPartClusterInRectangle_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPackPartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorPackPartCluster_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' vtMove comes last, after the two flags.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMovePartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorMovePartCluster_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' ptCen is ByRef in this declaration even though the public wrapper takes it ByVal.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRotatePartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotatePartCluster_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef ptCen As Point3d, ByRef dRotAngDeg As Double) As Boolean
    End Function
    ''' <summary>
    ''' This declaration has the same parameter layout as OblanorMovePartCluster_32.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTgMovePartClusterOnCollision", CallingConvention:=C_nCallConv)>
    Private Function OblanorTgMovePartClusterOnCollision_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' bMoved is declared ByRef, so the engine writes the flag directly.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAlignPartClusterOnCollision", CallingConvention:=C_nCallConv)>
    Private Function OblanorAlignPartClusterOnCollision_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef bMoved As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' dMaxMove is passed by value before the ByRef bMoved.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveToSnapPointOnCollision", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveToSnapPointOnCollision_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByVal dMaxMove As Double, ByRef bMoved As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Declared as a Sub, so no return value is marshaled.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSaveCollInfo", CallingConvention:=C_nCallConv)>
    Private Sub OblanorSaveCollInfo_32()
    End Sub
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRestoreCollInfo", CallingConvention:=C_nCallConv)>
    Private Sub OblanorRestoreCollInfo_32()
    End Sub
    ''' <summary>
    ''' ptCen is the single ByRef output after the array and count.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPartClusterCenterGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPartClusterCenterGlob_32(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByRef ptCen As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' The In and Out attributes ask the marshaler to copy the array back after the call, which is
    ''' how OblanorAutomaticPackParts reads the new order.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAutomaticPackParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorAutomaticPackParts_32(<[In](), Out()> ByVal MyId() As Integer, ByVal nMyIdCount As Integer, ByVal bMinimizeOnXvsY As Boolean, ByVal bReducedCut As Boolean, ByVal bGuillotineMode As Boolean, ByVal nMaxTime As Integer) As Boolean
    End Function
    ''' <summary>
    ''' nResult is declared ByRef alongside the Boolean result.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVerifyMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyMachining_32(ByVal nId As Integer, ByRef nResult As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The Integer result is returned by value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVerifyCutAsSplitting", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyCutAsSplitting_32(ByVal nId As Integer) As Integer
    End Function
    ''' <summary>
    ''' CharSet.Unicode marshals both String arguments as null-terminated UTF-16. It is the only
    ''' 32-bit declaration here that sets a CharSet.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInitMachMgr", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorInitMachMgr_32(ByVal sMachinesDir As String, ByVal sToolMakersDir As String) As Boolean
    End Function
    ''' <summary>
    ''' A parameterless Integer query.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastMachMgrErrorId", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastMachMgrErrorId_32() As Integer
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTextNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextNormVersor_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' C_sDllEgn64 names the 64-bit library. The entry point and calling convention match the
    ''' 32-bit twin.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTextGetContent", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetContent_64(ByVal nId As Integer, ByRef pText As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' This uses the same out-pointer convention as OblanorTextGetFont_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTextGetFont", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetFont_64(ByVal nId As Integer, ByRef pFont As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' This must stay identical in shape to OblanorTextGetHeight_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTextGetHeight", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetHeight_64(ByVal nId As Integer, ByRef dH As Double) As Boolean
    End Function
    ''' <summary>
    ''' The ByRef Boolean is marshaled as a 4-byte BOOL, as on the 32-bit side.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTextGetItalic", CallingConvention:=C_nCallConv)>
    Private Function OblanorTextGetItalic_64(ByVal nId As Integer, ByRef bItalic As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' The point travels ByRef, as in the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointToIdGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointToIdGlob_64(ByRef PtP As Point3d, ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointToIdLoc", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointToIdLoc_64(ByRef PtP As Point3d, ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Only the library constant differs from OblanorVectorToIdGlob_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorToIdGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorVectorToIdGlob_64(ByRef VtV As Vector3d, ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorToIdLoc", CallingConvention:=C_nCallConv)>
    Private Function OblanorVectorToIdLoc_64(ByRef VtV As Vector3d, ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The two Double outputs are declared ByRef, as on the 32-bit side.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointCurveDist", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointCurveDist_64(ByRef ptP As Point3d, ByVal nId As Integer, ByVal nRefId As Integer, ByRef dDist As Double, ByRef dU As Double) As Boolean
    End Function
    ''' <summary>
    ''' The parameter order must match OblanorPointCurveDistSide_32 exactly, because the public
    ''' wrapper uses one argument list for both.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointCurveDistSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointCurveDistSide_64(ByRef ptP As Point3d, ByVal nId As Integer, ByRef vtN As Vector3d, ByVal nRefId As Integer, ByRef dDist As Double, ByRef ptMin As Point3d, ByRef nSide As Integer) As Boolean
    End Function
    ''' <summary>
    ''' nTria is a ByRef Integer, as in the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointSurfTmDist", CallingConvention:=C_nCallConv)>
    Private Function OblanorPointSurfTmDist_64(ByRef ptP As Point3d, ByVal nId As Integer, ByRef vtN As Vector3d, ByVal nRefId As Integer, ByRef dDist As Double, ByRef ptMin As Point3d, ByRef nTria As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The two IntPtr outputs here are pointer-sized, 8 bytes in a 64-bit process, which IntPtr
    ''' handles without change to the managed code.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLineSurfTmInters", CallingConvention:=C_nCallConv)>
    Private Function OblanorLineSurfTmInters_64(ByRef ptP As Point3d, ByRef vtDir As Vector3d, ByVal nId As Integer, ByVal nRefId As Integer, ByRef nFlagPtr As IntPtr, ByRef dParPtr As IntPtr, ByRef nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The Integer return value and the three ByRef counts mirror the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPlaneSurfTmInters", CallingConvention:=C_nCallConv)>
    Private Function OblanorPlaneSurfTmInters_64(ByRef ptOn As Point3d, ByRef vtN As Vector3d, ByVal nId As Integer, ByVal nDestGrpId As Integer, ByVal nRefId As Integer, ByVal dToler As Double, ByRef nPntCount As Integer, ByRef nCrvCount As Integer, ByRef nSrfCount As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmSurfTmInters", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmSurfTmInters_64(ByVal nId1 As Integer, ByVal nId2 As Integer, ByVal nDestGrpId As Integer, ByVal dToler As Double, ByRef nPntCount As Integer, ByRef nCrvCount As Integer, ByRef nSrfCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' The 64-bit filler entry points act on the engine state of the 64-bit library that is loaded.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMaxFillerStart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerStart_64() As Boolean
    End Function
    ''' <summary>
    ''' The by-value arguments match OblanorMaxFillerAddPart_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMaxFillerAddPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerAddPart_64(ByVal PartId As Integer, ByVal dLen As Double, ByVal dDispLen As Double, ByVal nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The five by-value arguments keep the same order as on the 32-bit side.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMaxFillerCompute", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerCompute_64(ByVal dLenToFill As Double, ByVal dStartGap As Double, ByVal dMidGap As Double, ByVal dEndGap As Double, ByVal nSortType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMaxFillerGetResults", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerGetResults_64(ByRef nFilledParts As Integer, ByRef nDiffParts As Integer, ByRef dTotFillRatio As Double) As Boolean
    End Function
    ''' <summary>
    ''' nInd goes in by value, and two Integers come back by reference.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMaxFillerGetOneResult", CallingConvention:=C_nCallConv)>
    Private Function OblanorMaxFillerGetOneResult_64(ByVal nInd As Integer, ByRef nPartId As Integer, ByRef nCount As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateAdjustFlatParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateAdjustFlatParts_64(ByVal nType As Integer, ByVal dToler As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateFlatParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateFlatParts_64(ByVal nType As Integer, ByVal dToler As Double) As Boolean
    End Function
    ''' <summary>
    ''' A parameterless entry point, like its 32-bit twin.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAdjustFlatParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustFlatParts_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAdjustFlatPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustFlatPart_64(ByVal nPartId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAdjustFlatPartLayer", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustFlatPartLayer_64(ByVal nLayerId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCalcFlatPartUpRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCalcFlatPartUpRegion_64(ByVal nPartId As Integer, ByVal bCalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCalcFlatPartDownRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCalcFlatPartDownRegion_64(ByVal nPartId As Integer, ByVal dH As Double) As Boolean
    End Function
    ''' <summary>
    ''' The array and count pair is marshaled the same way in both bitnesses. The count is a 32-bit
    ''' Integer even in a 64-bit process.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPackBoxCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorPackBoxCluster_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double, ByVal bBottomUp As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' vtMove sits third, right after the count, as on the 32-bit side.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveBoxCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveBoxCluster_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByRef vtMove As Vector3d, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dOffs As Double) As Boolean
    End Function
    ''' <summary>
    ''' The two corner outputs are declared ByRef.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetClusterBBoxGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetClusterBBoxGlob_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateOutRegionRectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateOutRegionRectangle_64(ByVal nParentId As Integer, ByVal dXmin As Double, ByVal dYmin As Double, ByVal dXmax As Double, ByVal dYmax As Double, ByVal dZ As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateOutRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateOutRegion_64(ByVal nParentId As Integer, ByVal nOutCrvId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateReferenceRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateReferenceRegion_64(ByVal nParentId As Integer, ByVal nOutCrvId As Integer, ByVal bBottomUp As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateDamagedRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateDamagedRegion_64(ByVal nParentId As Integer, ByVal nDmgCrvId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The array, count and flag layout is shared with OblanorVerifyPartCluster_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVerifyPartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyPartCluster_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPackPartClusterInRectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorPackPartClusterInRectangle_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPackPartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorPackPartCluster_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByVal bBottomUp As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMovePartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorMovePartCluster_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' ptCen and dRotAngDeg are both declared ByRef here.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRotatePartCluster", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotatePartCluster_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef ptCen As Point3d, ByRef dRotAngDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTgMovePartClusterOnCollision", CallingConvention:=C_nCallConv)>
    Private Function OblanorTgMovePartClusterOnCollision_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef vtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAlignPartClusterOnCollision", CallingConvention:=C_nCallConv)>
    Private Function OblanorAlignPartClusterOnCollision_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByRef bMoved As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' dMaxMove is passed by value before the ByRef bMoved.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveToSnapPointOnCollision", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveToSnapPointOnCollision_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByVal bReducedCut As Boolean, ByVal dMaxMove As Double, ByRef bMoved As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' A Sub, so nothing is returned from the native side.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSaveCollInfo", CallingConvention:=C_nCallConv)>
    Private Sub OblanorSaveCollInfo_64()
    End Sub
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRestoreCollInfo", CallingConvention:=C_nCallConv)>
    Private Sub OblanorRestoreCollInfo_64()
    End Sub
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPartClusterCenterGlob", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPartClusterCenterGlob_64(ByVal vId() As Integer, ByVal nVIdCount As Integer, ByRef ptCen As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' In and Out are repeated here so that the reordered ids are also copied back in a 64-bit
    ''' process.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAutomaticPackParts", CallingConvention:=C_nCallConv)>
    Private Function OblanorAutomaticPackParts_64(<[In](), Out()> ByVal MyId() As Integer, ByVal nMyIdCount As Integer, ByVal bMinimizeOnXvsY As Boolean, ByVal bReducedCut As Boolean, ByVal bGuillotineMode As Boolean, ByVal nMaxTime As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVerifyMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyMachining_64(ByVal nId As Integer, ByRef nResult As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVerifyCutAsSplitting", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyCutAsSplitting_64(ByVal nId As Integer) As Integer
    End Function
    ''' <summary>
    ''' CharSet.Unicode is repeated so the directory strings reach the 64-bit engine as UTF-16 too.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInitMachMgr", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorInitMachMgr_64(ByVal sMachinesDir As String, ByVal sToolMakersDir As String) As Boolean
    End Function
    ''' <summary>
    ''' A parameterless Integer query matching OblanorGetLastMachMgrErrorId_32.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastMachMgrErrorId", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastMachMgrErrorId_64() As Integer
    End Function

End Module
