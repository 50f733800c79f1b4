Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

#Region "Import API Dimensions DLL"

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCreateVerticalDimension(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one. A process can only load a
        ' native library of its own bitness, so each wrapper calls only the _32 or only the _64
        ' import, never both. The size cannot change while the process runs, so every call in one
        ' process takes the same branch.
        If 4 = IntPtr.Size Then
            ' Arguments go to both imports unchanged and in the same order. A change to either
            ' import's parameter list must be made to the other and to this wrapper as well, or
            ' one bitness will break.
            Return OblanorCreateVerticalDimension_32(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        Else : Return OblanorCreateVerticalDimension_64(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCreateAlignedDimension(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The aligned wrapper follows the vertical one step for step, and only the two import
        ' names change. OblanorCreateLinearDimension lands here when its nType is 3.
        If 4 = IntPtr.Size Then
            ' The engine's Integer comes back untouched. No branch in this layer maps or tests it,
            ' so what a 0 or a negative value means is left to the engine and the caller.
            Return OblanorCreateAlignedDimension_32(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        Else : Return OblanorCreateAlignedDimension_64(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCreateLinearDimension(ByVal nParentId As Integer, ByVal nType As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' nType picks the kind: 1 is horizontal, 2 is vertical, 3 is aligned. Any other value
        ' returns 0 without calling the engine, so a 0 result can come from here and not only from
        ' the engine.
        If (nType = 1) Then
            ' Type 1 hands the same six arguments to OblanorCreateHorizontalDimension, so this
            ' dispatcher has no IntPtr.Size test of its own.
            Return OblanorCreateHorizontalDimension(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        ElseIf (nType = 2) Then
            ' This calls the wrapper above, not an import, and that wrapper makes the bitness
            ' choice itself.
            Return OblanorCreateVerticalDimension(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        ElseIf (nType = 3) Then
            ' Same as the vertical case. All three branches pass the same six arguments, so the
            ' three kinds share one parameter list.
            Return OblanorCreateAlignedDimension(nParentId, ptP1, ptP2, ptDim, sText, nRefType)
        Else : Return 0
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCreateAngularDimension(ByVal nParentId As Integer, ByRef ptV As Point3d, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The plain angular form puts ptV ahead of the two measured points, so it takes seven
        ' arguments, one more than the six the linear kinds share. For that reason
        ' OblanorCreateLinearDimension has no branch for it.
        If 4 = IntPtr.Size Then
            ' Each Point3d goes ByRef, so the native function gets one pointer per point. The four
            ' pointers, the string and the reference type follow the declared order exactly.
            Return OblanorCreateAngularDimension_32(nParentId, ptV, ptP1, ptP2, ptDim, sText, nRefType)
        Else : Return OblanorCreateAngularDimension_64(nParentId, ptV, ptP1, ptP2, ptDim, sText, nRefType)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCreateAngularDimensionEx(ByVal nParentId As Integer, ByRef ptV1 As Point3d, ByRef ptP1 As Point3d, ByRef ptV2 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Unlike the plain angular form, this takes two separate point pairs, ptV1 with ptP1 and
        ' ptV2 with ptP2, passed in that interleaved order.
        If 4 = IntPtr.Size Then
            ' All five points are Point3d, so putting ptP1 where ptV2 belongs still compiles. Only
            ' the position in this list tells the engine which point is which.
            Return OblanorCreateAngularDimensionEx_32(nParentId, ptV1, ptP1, ptV2, ptP2, ptDim, sText, nRefType)
        Else : Return OblanorCreateAngularDimensionEx_64(nParentId, ptV1, ptP1, ptV2, ptP2, ptDim, sText, nRefType)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCreateDiametralDimension(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The diametral and radial forms refer to an existing curve by nCrvId and take no measured
        ' points. Only ptDim and sText place the dimension.
        If 4 = IntPtr.Size Then
            ' nCrvId goes through as a bare Integer. This wrapper neither looks it up nor tests
            ' it, so any check of that id can only happen in the engine.
            Return OblanorCreateDiametralDimension_32(nParentId, nCrvId, ptDim, sText, nRefType)
        Else : Return OblanorCreateDiametralDimension_64(nParentId, nCrvId, ptDim, sText, nRefType)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCreateRadialDimension(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef ptDim As Point3d, ByVal sText As String, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' The radial form takes the same arguments as the diametral one, in the same order, so a
        ' caller can switch between them by changing only the function name.
        If 4 = IntPtr.Size Then
            ' The result is the engine's Integer, returned as is. Every dimension wrapper in this
            ' region returns an Integer in this way.
            Return OblanorCreateRadialDimension_32(nParentId, nCrvId, ptDim, sText, nRefType)
        Else : Return OblanorCreateRadialDimension_64(nParentId, nCrvId, ptDim, sText, nRefType)
        End If
    End Function

#End Region

#Region "Import API Group DLL"

    ' Modifica valori frame di un gruppo
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorChangeGroupFrame(ByVal nId As Integer, ByRef frRef As Frame3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' The engine takes the frame as four separate values: the origin and then the X, Y and Z
        ' axes, read from frRef in that order. This wrapper assigns nothing to frRef.
        If 4 = IntPtr.Size Then
            ' Orig, VersX, VersY and VersZ are each evaluated once, from left to right, before the
            ' import runs. The import receives the frame as one Point3d followed by three Vector3d
            ' parameters.
            Return OblanorChangeGroupFrame_32(nId, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), nRefType)
        Else : Return OblanorChangeGroupFrame_64(nId, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), nRefType)
        End If
    End Function

#End Region

#Region "Import API Curve DLL"

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorChangeVectorBase(ByVal nId As Integer, ByRef PtBase As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' nRefType defaults to GDB_RT.LOC here and in the other wrappers that take points or
        ' vectors. It states how the coordinates are meant, so callers that omit it get the LOC
        ' reading.
        If (4 = IntPtr.Size) Then
            ' The point goes ByRef and nRefType goes by value, in the order the import declares
            ' them. The Boolean result is passed back without any test.
            Return OblanorChangeVectorBase_32(nId, PtBase, nRefType)
        Else : Return OblanorChangeVectorBase_64(nId, PtBase, nRefType)
        End If
    End Function

    ' Inverte le curve dei vettori
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorInvertVector(ByVal nVecId() As Integer) As Boolean
        ' The count is taken from the array itself, so count and contents always agree. An empty
        ' array passes 0. A Nothing array makes Count() throw ArgumentNullException before the
        ' engine is called.
        If (4 = IntPtr.Size) Then
            ' Example: {5, 9, 12} sends a count of 3 and the array. The marshaller hands the array
            ' over as a pointer to its first element, and that pointer carries no length, so the
            ' count is the only bound the native side gets.
            Return OblanorInvertVector_32(nVecId.Count(), nVecId)
        Else : Return OblanorInvertVector_64(nVecId.Count(), nVecId)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorInvertVector(ByVal nVecId As Integer) As Boolean
        ' The single id is wrapped in a one-element array so that one array import serves both
        ' overloads. The count of 1 passed below matches that length.
        Dim nInput() As Integer = {nVecId}
        ' The one-element array is built before the bitness test, so both branches send the same
        ' object.
        If (4 = IntPtr.Size) Then
            ' Example: OblanorInvertVector(7) sends count 1 and {7}. That is exactly what the
            ' array overload sends when given {7}, so both overloads reach the same native entry
            ' point with the same data.
            Return OblanorInvertVector_32(1, nInput)
        Else : Return OblanorInvertVector_64(1, nInput)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorFlipText(ByVal nId As Integer) As Boolean
        ' FlipText takes only the id, so nothing needs converting before the call.
        If (4 = IntPtr.Size) Then
            ' The native result comes back through default Boolean marshalling, which reads a
            ' four-byte value and treats any nonzero value as True.
            Return OblanorFlipText_32(nId)
        Else : Return OblanorFlipText_64(nId)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorMirrorText(ByVal nId As Integer, ByVal bOnL As Boolean) As Boolean
        ' bOnL has no default, so each caller has to choose the flag explicitly.
        If (4 = IntPtr.Size) Then
            ' With default marshalling, bOnL crosses as a four-byte value: 1 for True and 0 for
            ' False.
            Return OblanorMirrorText_32(nId, bOnL)
        Else : Return OblanorMirrorText_64(nId, bOnL)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyText(ByVal nId As Integer, ByVal sText As String) As Boolean
        ' sText goes by value as a String. Its import declares CharSet.Unicode, so the engine
        ' receives UTF-16 characters.
        If (4 = IntPtr.Size) Then
            ' A Nothing sText is marshalled as a null pointer, not as a string with no characters.
            ' No test here turns one into the other.
            Return OblanorModifyText_32(nId, sText)
        Else : Return OblanorModifyText_64(nId, sText)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorChangeTextFont(ByVal nId As Integer, ByVal sNewFont As String) As Boolean
        ' sNewFont is passed as a plain name string. Nothing in this wrapper checks it against any
        ' list of fonts.
        If (4 = IntPtr.Size) Then
            ' As with ModifyText, the font name crosses as UTF-16 because the import declares
            ' CharSet.Unicode.
            Return OblanorChangeTextFont_32(nId, sNewFont)
        Else : Return OblanorChangeTextFont_64(nId, sNewFont)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorChangeTextHeight(ByVal nId As Integer, ByVal dNewH As Double) As Boolean
        ' dNewH goes through as given. No range check happens here, so zero or negative heights
        ' reach the engine.
        If (4 = IntPtr.Size) Then
            ' The Double goes by value and unchanged. Example: a height of -2.5 reaches the engine
            ' as -2.5.
            Return OblanorChangeTextHeight_32(nId, dNewH)
        Else : Return OblanorChangeTextHeight_64(nId, dNewH)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorChangeTextItalic(ByVal nId As Integer, ByVal bNewItalic As Boolean) As Boolean
        ' bNewItalic has no default, so each caller states the flag it wants.
        If (4 = IntPtr.Size) Then
            ' The engine's Boolean is returned directly, with no retry and no exception on False.
            Return OblanorChangeTextItalic_32(nId, bNewItalic)
        Else : Return OblanorChangeTextItalic_64(nId, bNewItalic)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExplodeText(ByVal nId As Integer, ByRef nCount As Integer) As Integer
        ' nCount is ByRef, so any value the call writes back reaches the caller. Read it only
        ' after the call returns. The Integer result is separate from the count.
        If (4 = IntPtr.Size) Then
            ' The import also declares nCount ByRef. Any value the engine stores through that
            ' pointer is in the caller's variable once the call returns, and the Integer result is
            ' returned separately beside it.
            Return OblanorExplodeText_32(nId, nCount)
        Else : Return OblanorExplodeText_64(nId, nCount)
        End If
    End Function

    ' Inverte le curve
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorInvertCurve(ByVal nCrvId() As Integer) As Boolean
        ' This follows the same rule as the vector form: the count comes from the array, an empty
        ' array sends 0, and Nothing throws before any engine call.
        If (4 = IntPtr.Size) Then
            ' Example: {3, 4} sends a count of 2 and a pointer to the two ids. This is the same
            ' call shape the vector inversion uses.
            Return OblanorInvertCurve_32(nCrvId.Count(), nCrvId)
        Else : Return OblanorInvertCurve_64(nCrvId.Count(), nCrvId)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorInvertCurve(ByVal nCrvId As Integer) As Boolean
        ' This wraps the id in a one-element array with a matching count of 1, as the vector
        ' overload does.
        Dim nInput() As Integer = {nCrvId}
        ' The one-element array is built before the bitness test, so both branches send the same
        ' object.
        If (4 = IntPtr.Size) Then
            ' OblanorInvertCurve(7) and OblanorInvertCurve({7}) therefore make identical native
            ' calls.
            Return OblanorInvertCurve_32(1, nInput)
        Else : Return OblanorInvertCurve_64(1, nInput)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorOffsetCurve(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As OFF_TYPE) As Boolean
        ' nType is typed as OFF_TYPE, but the language lets any Integer be converted to an enum. A
        ' value such as CType(99, OFF_TYPE) compiles and is passed on unchecked.
        If (4 = IntPtr.Size) Then
            ' The enum crosses as its underlying integer value. dDist goes as a Double, and this
            ' wrapper tests neither its sign nor its size.
            Return OblanorOffsetCurve_32(nId, dDist, nType)
        Else : Return OblanorOffsetCurve_64(nId, dDist, nType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorOffsetCurveAdv(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As OFF_TYPE, ByRef nCount As Integer) As Integer
        ' Unlike the Boolean form above, this returns an Integer and also fills nCount through its
        ' ByRef parameter.
        If (4 = IntPtr.Size) Then
            ' The import declares nCount ByRef as well, so a value the engine stores there reaches
            ' the caller's variable. The Integer result is a separate value.
            Return OblanorOffsetCurveAdv_32(nId, dDist, nType, nCount)
        Else : Return OblanorOffsetCurveAdv_64(nId, dDist, nType, nCount)
        End If
    End Function

    ' Approssima la curva
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorApproxCurve(ByVal nId As Integer, ByVal nApprType As Integer, ByVal dLinTol As Double) As Boolean
        ' nApprType is a plain Integer, not an enum, so any value reaches the engine unchecked.
        If (4 = IntPtr.Size) Then
            ' nApprType comes before dLinTol, matching the import. Both go by value and unchanged.
            Return OblanorApproxCurve_32(nId, nApprType, dLinTol)
        Else : Return OblanorApproxCurve_64(nId, nApprType, dLinTol)
        End If
    End Function

    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorProjectCurveOnPlane(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtN As Vector3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' PtOn comes before VtN, both ByRef, and one nRefType follows that applies to both.
        If (4 = IntPtr.Size) Then
            ' The engine's Boolean is returned as is. A False result does not become an exception
            ' here.
            Return OblanorProjectCurveOnPlane_32(nId, PtOn, VtN, nRefType)
        Else : Return OblanorProjectCurveOnPlane_64(nId, PtOn, VtN, nRefType)
        End If
    End Function
    ' Modifica il punto iniziale di una curva chiusa
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorChangeClosedCurveStartPoint(ByVal nId As Integer, ByRef PtStart As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' This differs from the next two wrappers, which change one end of a curve. Here only a
        ' start point is given, and the name limits it to closed curves.
        If (4 = IntPtr.Size) Then
            ' PtStart and nRefType go straight through. No test in this wrapper looks at whether
            ' curve nId is closed, so that condition is left to the engine.
            Return OblanorChangeClosedCurveStartPoint_32(nId, PtStart, nRefType)
        Else : Return OblanorChangeClosedCurveStartPoint_64(nId, PtStart, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCurveStartPoint(ByVal nId As Integer, ByRef PtStart As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' The start and end point modifiers have one shape: an id, a ByRef Point3d and a reference
        ' type.
        If (4 = IntPtr.Size) Then
            ' Only the import name separates this call from the end-point call. The argument lists
            ' are identical.
            Return OblanorModifyCurveStartPoint_32(nId, PtStart, nRefType)
        Else : Return OblanorModifyCurveStartPoint_64(nId, PtStart, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCurveEndPoint(ByVal nId As Integer, ByRef PtEnd As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' The end-point wrapper differs from the start-point one only in the import it calls.
        If (4 = IntPtr.Size) Then
            ' Because the two parameter lists match, calling the wrong one of the pair compiles
            ' without any warning.
            Return OblanorModifyCurveEndPoint_32(nId, PtEnd, nRefType)
        Else : Return OblanorModifyCurveEndPoint_64(nId, PtEnd, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCurveExtrusion(ByVal nId As Integer, ByRef VtExtr As Vector3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' VtExtr is a Vector3d passed ByRef, together with the reference type it is expressed in.
        If (4 = IntPtr.Size) Then
            ' No test is made on the length or direction of VtExtr before the call.
            Return OblanorModifyCurveExtrusion_32(nId, VtExtr, nRefType)
        Else : Return OblanorModifyCurveExtrusion_64(nId, VtExtr, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCurveThickness(ByVal nId As Integer, ByVal dTh As Double) As Boolean
        ' Unlike the extrusion wrapper, the thickness wrapper takes no nRefType, only a single
        ' Double.
        If (4 = IntPtr.Size) Then
            ' Any Double, including zero or a negative value, reaches the engine as given.
            Return OblanorModifyCurveThickness_32(nId, dTh)
        Else : Return OblanorModifyCurveThickness_64(nId, dTh)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorTrimCurveStartAtLen(ByVal nId As Integer, ByVal dLen As Double) As Boolean
        ' dLen is passed as given. Zero, negative or over-long lengths are not filtered here. The
        ' same holds for the other trim and extend wrappers that follow.
        If (4 = IntPtr.Size) Then
            ' The start and end trims differ only in the import they call. Both take an id and a
            ' Double length.
            Return OblanorTrimCurveStartAtLen_32(nId, dLen)
        Else : Return OblanorTrimCurveStartAtLen_64(nId, dLen)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorTrimCurveEndAtLen(ByVal nId As Integer, ByVal dLen As Double) As Boolean
        ' This has the same shape as trimming at the start. Only the import name changes.
        If (4 = IntPtr.Size) Then
            ' dLen passes unchanged.
            Return OblanorTrimCurveEndAtLen_32(nId, dLen)
        Else : Return OblanorTrimCurveEndAtLen_64(nId, dLen)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExtendCurveStartByLen(ByVal nId As Integer, ByVal dLen As Double) As Boolean
        ' Extending uses the same id-and-Double shape as the two trims above. The compiler cannot
        ' tell these four calls apart by their arguments.
        If (4 = IntPtr.Size) Then
            ' The import result is returned without any test.
            Return OblanorExtendCurveStartByLen_32(nId, dLen)
        Else : Return OblanorExtendCurveStartByLen_64(nId, dLen)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExtendCurveEndByLen(ByVal nId As Integer, ByVal dLen As Double) As Boolean
        ' This has the same shape again, for the end of the curve.
        If (4 = IntPtr.Size) Then
            ' The engine's Boolean is returned directly.
            Return OblanorExtendCurveEndByLen_32(nId, dLen)
        Else : Return OblanorExtendCurveEndByLen_64(nId, dLen)
        End If
    End Function

    ' Allunga o accorcia la curva
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorTrimExtendCurveByLen(ByVal nId As Integer, ByVal dLen As Double, ByRef PtNear As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' A single dLen is paired with PtNear. The point is passed along with the length and its
        ' reference type, so both must use the same reference.
        If (4 = IntPtr.Size) Then
            ' The import receives dLen, then a pointer to PtNear, then nRefType. Since there is
            ' only one length, the sign of dLen and the position of PtNear are all the engine has
            ' to go on.
            Return OblanorTrimExtendCurveByLen_32(nId, dLen, PtNear, nRefType)
        Else : Return OblanorTrimExtendCurveByLen_64(nId, dLen, PtNear, nRefType)
        End If
    End Function

    ' Taglio di una curva con una regione
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorTrimCurveWithRegion(ByVal nCrvId As Integer, ByVal nRegId As Integer, ByVal bInVsOut As Boolean, ByVal bOn As Boolean, ByRef nCount As Integer) As Integer
        ' bInVsOut and bOn are two independent flags passed in this order. Swapping them compiles
        ' without error because both are Boolean. nCount is ByRef and carries a value back from
        ' the call.
        If (4 = IntPtr.Size) Then
            ' Both the Integer result and the value written into nCount come back from this one
            ' call.
            Return OblanorTrimCurveWithRegion_32(nCrvId, nRegId, bInVsOut, bOn, nCount)
        Else : Return OblanorTrimCurveWithRegion_64(nCrvId, nRegId, bInVsOut, bOn, nCount)
        End If
    End Function

    ' Taglio di una curva in un numero di parti uguali
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSplitCurve(ByVal nId As Integer, ByVal nParts As Integer) As Integer
        ' nParts is passed unchecked, so zero, one or negative counts reach the engine as given.
        If (4 = IntPtr.Size) Then
            ' Example: nParts = 4 sends 4, and nParts = 0 sends 0. This wrapper raises no error in
            ' either case.
            Return OblanorSplitCurve_32(nId, nParts)
        Else : Return OblanorSplitCurve_64(nId, nParts)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSplitCurveAtPoint(ByVal nId As Integer, ByRef PtOn As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
        ' Unlike the circle and arc modifiers below, which return Boolean, splitting at a point
        ' returns an Integer.
        If (4 = IntPtr.Size) Then
            ' PtOn goes ByRef with its reference type, the same shape as the single-point
            ' modifiers.
            Return OblanorSplitCurveAtPoint_32(nId, PtOn, nRefType)
        Else : Return OblanorSplitCurveAtPoint_64(nId, PtOn, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCircleCP(ByVal nId As Integer, ByRef PtOn As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' The CP form takes one point, while the 3P form below takes three.
        If (4 = IntPtr.Size) Then
            ' The point and nRefType go straight through, and the Boolean result comes straight
            ' back.
            Return OblanorModifyCircleCP_32(nId, PtOn, nRefType)
        Else : Return OblanorModifyCircleCP_64(nId, PtOn, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCircle3P(ByVal nId As Integer, ByRef Pt1 As Point3d, ByRef Pt2 As Point3d, ByRef Pt3 As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' Pt1, Pt2 and Pt3 keep their order and all share one nRefType, so all three must be
        ' expressed in the same reference.
        If (4 = IntPtr.Size) Then
            ' The result is the engine's Boolean.
            Return OblanorModifyCircle3P_32(nId, Pt1, Pt2, Pt3, nRefType)
        Else : Return OblanorModifyCircle3P_64(nId, Pt1, Pt2, Pt3, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyArcRadius(ByVal nId As Integer, ByVal dRad As Double, Optional ByVal bKeepCenter As Boolean = True) As Boolean
        ' If bKeepCenter is omitted it is True, so a call with just an id and a radius keeps that
        ' default.
        If (4 = IntPtr.Size) Then
            ' Example: OblanorModifyArcRadius(id, 12.5) sends 12.5 and True, while
            ' OblanorModifyArcRadius(id, 12.5, False) sends 12.5 and False.
            Return OblanorModifyArcRadius_32(nId, dRad, bKeepCenter)
        Else : Return OblanorModifyArcRadius_64(nId, dRad, bKeepCenter)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyArcC2P(ByVal nId As Integer, ByRef PtEnd As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' C2P takes PtEnd and 3P takes PtMid. Each passes one ByRef point plus a reference type.
        If (4 = IntPtr.Size) Then
            ' The point and reference type cross unchanged.
            Return OblanorModifyArcC2P_32(nId, PtEnd, nRefType)
        Else : Return OblanorModifyArcC2P_64(nId, PtEnd, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyArc3P(ByVal nId As Integer, ByRef PtMid As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' The 3P arc wrapper has the same shape as C2P. Only the import and the role of the single
        ' point differ.
        If (4 = IntPtr.Size) Then
            ' The result is the engine's Boolean.
            Return OblanorModifyArc3P_32(nId, PtMid, nRefType)
        Else : Return OblanorModifyArc3P_64(nId, PtMid, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyArcByFlip(ByVal nId As Integer) As Boolean
        ' Flip and explementary take only the id, so no geometry crosses the boundary.
        If (4 = IntPtr.Size) Then
            ' The engine's Boolean is returned directly.
            Return OblanorModifyArcByFlip_32(nId)
        Else : Return OblanorModifyArcByFlip_64(nId)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyArcToExplementary(ByVal nId As Integer) As Boolean
        ' This is an id-only call, like the flip above.
        If (4 = IntPtr.Size) Then
            ' The result is returned without any test.
            Return OblanorModifyArcToExplementary_32(nId)
        Else : Return OblanorModifyArcToExplementary_64(nId)
        End If
    End Function

#End Region

#Region "Import API CurveCompo DLL"

    ' Chiude il curve  composita aggiungendo se necessario un segmento o un arco
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCloseCurveCompo(ByVal nId As Integer) As Boolean
        ' Closing takes only the composite id, with no point or tolerance supplied from here.
        If (4 = IntPtr.Size) Then
            ' The Boolean result comes straight from the engine.
            Return OblanorCloseCurveCompo_32(nId)
        Else : Return OblanorCloseCurveCompo_64(nId)
        End If
    End Function

    ' Aggiunge un componente curvo alla curve composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoCurve(ByVal nId As Integer, ByVal nAddCrvId As Integer,
                                          ByVal bEraseOrig As Boolean, ByVal bEndVsStart As Boolean) As Boolean
        ' The three-argument overload below forwards here, so this four-argument form is the only
        ' one that calls the imports.
        If (4 = IntPtr.Size) Then
            ' bEraseOrig comes before bEndVsStart. Both are Boolean, so swapping them compiles and
            ' silently changes the meaning of the call.
            Return OblanorAddCurveCompoCurve_32(nId, nAddCrvId, bEraseOrig, bEndVsStart)
        Else : Return OblanorAddCurveCompoCurve_64(nId, nAddCrvId, bEraseOrig, bEndVsStart)
        End If
    End Function
    ' Aggiunge un componente curvo alla curve composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoCurve(ByVal nId As Integer, ByVal nAddCrvId As Integer, ByVal bEraseOrig As Boolean) As Boolean
        ' This overload always passes True for bEndVsStart. The other short overloads for line and
        ' tangent arc do the same, so all the short forms agree.
        Return OblanorAddCurveCompoCurve(nId, nAddCrvId, bEraseOrig, True)
    End Function

    ' Aggiunge un segmento di retta a una curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoLine(ByVal nId As Integer, ByRef PtNew As Point3d,
                                         ByVal bEndVsStart As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' The Boolean bEndVsStart sits before the optional nRefType. A literal True or False in
        ' the third position binds to bEndVsStart, not to the reference type.
        If (4 = IntPtr.Size) Then
            ' PtNew goes ByRef, followed by the two by-value arguments in the import's order.
            Return OblanorAddCurveCompoLine_32(nId, PtNew, bEndVsStart, nRefType)
        Else : Return OblanorAddCurveCompoLine_64(nId, PtNew, bEndVsStart, nRefType)
        End If
    End Function
    ' Aggiunge un segmento di retta a una curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoLine(ByVal nId As Integer, ByRef PtNew As Point3d,
                                         Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' This forwards with bEndVsStart True and keeps the caller's nRefType, or LOC if none was
        ' given.
        Return OblanorAddCurveCompoLine(nId, PtNew, True, nRefType)
    End Function

    ' Aggiunge un arco di circ tangente alla curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoArcTg(ByVal nId As Integer, ByRef PtNew As Point3d,
                                          ByVal bEndVsStart As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' The tangent-arc form mirrors the line form: id, ByRef point, end flag, reference type.
        If (4 = IntPtr.Size) Then
            ' Only the import name differs from the line call above.
            Return OblanorAddCurveCompoArcTg_32(nId, PtNew, bEndVsStart, nRefType)
        Else : Return OblanorAddCurveCompoArcTg_64(nId, PtNew, bEndVsStart, nRefType)
        End If
    End Function
    ' Aggiunge un arco di circ tangente alla curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoArcTg(ByVal nId As Integer, ByRef PtNew As Point3d,
                                          Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' This forwards with bEndVsStart True, matching the other short forms.
        Return OblanorAddCurveCompoArcTg(nId, PtNew, True, nRefType)
    End Function

    ' Aggiunge un arco di circ per 2 punti alla curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoArc2P(ByVal nId As Integer, ByRef PtMid As Point3d, ByRef PtNew As Point3d,
                                          ByVal bEndVsStart As Boolean, ByVal nRefType As GDB_RT) As Boolean
        ' Unlike most wrappers here, nRefType has no default, so callers must always state the
        ' reference for PtMid and PtNew.
        If (4 = IntPtr.Size) Then
            ' PtMid comes before PtNew. Both are Point3d, so exchanging them compiles without
            ' error.
            Return OblanorAddCurveCompoArc2P_32(nId, PtMid, PtNew, bEndVsStart, nRefType)
        Else : Return OblanorAddCurveCompoArc2P_64(nId, PtMid, PtNew, bEndVsStart, nRefType)
        End If
    End Function
    ' Aggiunge un arco di circ per 2 punti alla curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoArc2P(ByVal nId As Integer, ByRef PtMid As Point3d, ByRef PtNew As Point3d, ByVal nRefType As GDB_RT) As Boolean
        ' This forwards with bEndVsStart True. nRefType is still required in this short form.
        Return OblanorAddCurveCompoArc2P(nId, PtMid, PtNew, True, nRefType)
    End Function

    ' Rimuove un componente della curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorRemoveCurveCompoCurve(ByVal nId As Integer, Optional ByVal bLast As Boolean = True) As Boolean
        ' If bLast is omitted it is True, so a bare call with only the id passes True to the
        ' engine.
        If (4 = IntPtr.Size) Then
            ' Example: OblanorRemoveCurveCompoCurve(id) sends True, while
            ' OblanorRemoveCurveCompoCurve(id, False) sends False.
            Return OblanorRemoveCurveCompoCurve_32(nId, bLast)
        Else : Return OblanorRemoveCurveCompoCurve_64(nId, bLast)
        End If
    End Function

    ' Aggiunge un giunto nella composita in corrispondenza di un parametro
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorAddCurveCompoJoint(ByVal nId As Integer, ByVal dU As Double) As Boolean
        ' A joint is added at a Double parameter dU. The modify and remove wrappers below pick an
        ' existing joint by the Integer nU instead, so the two values are not interchangeable.
        If (4 = IntPtr.Size) Then
            ' Example: dU = 0.5 crosses as the Double 0.5. It is not rounded to an index.
            Return OblanorAddCurveCompoJoint_32(nId, dU)
        Else : Return OblanorAddCurveCompoJoint_64(nId, dU)
        End If
    End Function
    ' Modifica la posizione di un giunto della composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCurveCompoJoint(ByVal nId As Integer, ByVal nU As Integer, ByRef PtJoint As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' nU names an existing joint by Integer, and PtJoint gives its new position with nRefType.
        If (4 = IntPtr.Size) Then
            ' The import receives nU by value and PtJoint by pointer, in that order.
            Return OblanorModifyCurveCompoJoint_32(nId, nU, PtJoint, nRefType)
        Else : Return OblanorModifyCurveCompoJoint_64(nId, nU, PtJoint, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorGetCurveCompoJointCount(ByVal nId As Integer) As Integer
        ' The count comes straight from the engine. Use it to bound nU before calling the modify
        ' or remove joint wrappers, since they pass nU through unchecked.
        If (4 = IntPtr.Size) Then
            ' The count comes back as the engine's Integer with no adjustment.
            Return OblanorGetCurveCompoJointCount_32(nId)
        Else : Return OblanorGetCurveCompoJointCount_64(nId)
        End If
    End Function
    ' Rimuove un giunto della curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorRemoveCurveCompoJoint(ByVal nId As Integer, ByVal nU As Integer) As Boolean
        ' This has the same index rule as modify: nU is an Integer and crosses unchecked.
        If (4 = IntPtr.Size) Then
            ' The result is returned without any test.
            Return OblanorRemoveCurveCompoJoint_32(nId, nU)
        Else : Return OblanorRemoveCurveCompoJoint_64(nId, nU)
        End If
    End Function

    ' Sposta un componente nella curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorMoveCurveCompoCurve(ByVal nId As Integer, ByVal nCrv As Integer, ByRef VtMove As Vector3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' nCrv picks a component inside the composite nId. It is not a separate curve id, and it
        ' is passed unchecked.
        If (4 = IntPtr.Size) Then
            ' VtMove is a Vector3d, not a point, passed ByRef along with its reference type.
            Return OblanorMoveCurveCompoCurve_32(nId, nCrv, VtMove, nRefType)
        Else : Return OblanorMoveCurveCompoCurve_64(nId, nCrv, VtMove, nRefType)
        End If
    End Function
    ' Modifica un componente nella curva composita in arco
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCurveCompoCurveToArc(ByVal nId As Integer, ByVal nCrv As Integer, ByRef PtMid As Point3d, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        ' PtMid pairs with the component index nCrv, and nRefType applies to that point.
        If (4 = IntPtr.Size) Then
            ' The Boolean result is returned directly.
            Return OblanorModifyCurveCompoCurveToArc_32(nId, nCrv, PtMid, nRefType)
        Else : Return OblanorModifyCurveCompoCurveToArc_64(nId, nCrv, PtMid, nRefType)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorModifyCurveCompoCurveToLine(ByVal nId As Integer, ByVal nCrv As Integer) As Boolean
        ' Unlike the arc conversion, converting to a line takes no point, only the composite id
        ' and the component index.
        If (4 = IntPtr.Size) Then
            ' Both Integers cross by value.
            Return OblanorModifyCurveCompoCurveToLine_32(nId, nCrv)
        Else : Return OblanorModifyCurveCompoCurveToLine_64(nId, nCrv)
        End If
    End Function

    ' Esplode la curveCompo 
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExplodeCurveCompo(ByVal nId As Integer, ByRef nCount As Integer) As Integer
        ' As with the other explode wrappers, nCount is ByRef and the Integer result is separate
        ' from it.
        If (4 = IntPtr.Size) Then
            ' The import declares nCount ByRef too, so the engine can fill the caller's variable
            ' during this call.
            Return OblanorExplodeCurveCompo_32(nId, nCount)
        Else : Return OblanorExplodeCurveCompo_64(nId, nCount)
        End If
    End Function

    ' Fonde curve contingue dentro una curva composita
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorMergeCurvesInCurveCompo(ByVal nId As Integer, ByVal dLinTol As Double, Optional ByVal bStartEnd As Boolean = True) As Boolean
        ' If bStartEnd is omitted it is True. dLinTol goes through unchecked, so a zero or
        ' negative tolerance reaches the engine as given.
        If (4 = IntPtr.Size) Then
            ' The three arguments keep the import's order: id, tolerance, flag.
            Return OblanorMergeCurvesInCurveCompo_32(nId, dLinTol, bStartEnd)
        Else : Return OblanorMergeCurvesInCurveCompo_64(nId, dLinTol, bStartEnd)
        End If
    End Function

#End Region

#Region "Import API Surface DLL"

    ' Inverte la Surface
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorInvertSurface(ByVal nId As Integer) As Boolean
        ' Inverting a surface takes only the id.
        If (4 = IntPtr.Size) Then
            ' The engine's Boolean is returned directly.
            Return OblanorInvertSurface_32(nId)
        Else : Return OblanorInvertSurface_64(nId)
        End If
    End Function

    ' Esplode la Surface 
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExplodeSurface(ByVal nId As Integer, ByRef nCount As Integer) As Integer
        ' This has the same shape as the text and composite explode wrappers: nCount is ByRef, and
        ' a separate Integer is returned.
        If (4 = IntPtr.Size) Then
            ' The Integer result and the count in nCount come back separately from one call.
            Return OblanorExplodeSurface_32(nId, nCount)
        Else : Return OblanorExplodeSurface_64(nId, nCount)
        End If
    End Function

    ' Approssima la Surface
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorApproxSurface(ByVal nId As Integer, ByVal dLinTol As Double) As Boolean
        ' Only an id and a tolerance are given. dLinTol passes as given.
        If (4 = IntPtr.Size) Then
            ' The result is returned without any test.
            Return OblanorApproxSurface_32(nId, dLinTol)
        Else : Return OblanorApproxSurface_64(nId, dLinTol)
        End If
    End Function

    ' Unione fra superfici di tipo FlatRegion
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSurfFrAdd(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
        ' The FlatRegion operations take two ids. For subtraction the order cannot be swapped
        ' freely, because A minus B differs from B minus A.
        If (4 = IntPtr.Size) Then
            ' Union is passed nId1 then nId2, in the order the caller gives them.
            Return OblanorSurfFrAdd_32(nId1, nId2)
        Else : Return OblanorSurfFrAdd_64(nId1, nId2)
        End If
    End Function
    ' Sottrazione fra superfici di tipo FlatRegion
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSurfFrSubtract(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
        ' Subtraction keeps the same order: nId1 first and nId2 second, as the caller wrote them.
        If (4 = IntPtr.Size) Then
            ' The engine's Boolean is returned directly.
            Return OblanorSurfFrSubtract_32(nId1, nId2)
        Else : Return OblanorSurfFrSubtract_64(nId1, nId2)
        End If
    End Function
    ' Intersezione fra superfici di tipo FlatRegion
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSurfFrIntersect(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
        ' Intersection has the same two-id shape as union and subtraction.
        If (4 = IntPtr.Size) Then
            ' The result is returned without any test.
            Return OblanorSurfFrIntersect_32(nId1, nId2)
        Else : Return OblanorSurfFrIntersect_64(nId1, nId2)
        End If
    End Function

    ' Offset superficie piana
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSurfFrOffset(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As Integer) As Boolean
        ' nType is a plain Integer here, while OblanorOffsetCurve takes OFF_TYPE, so values are
        ' not checked against that enum here.
        If (4 = IntPtr.Size) Then
            ' dDist and nType go by value in the import's order.
            Return OblanorSurfFrOffset_32(nId, dDist, nType)
        Else : Return OblanorSurfFrOffset_64(nId, dDist, nType)
        End If
    End Function

    ' Estrae i contorni esterni di una superficie piana
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExtractSurfFrChunkLoops(ByVal nId As Integer, ByVal nChunk As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
        ' nChunk picks one chunk of the region. It and nDestGrpId are passed unchecked, and the
        ' count comes back through ByRef nCount.
        If (4 = IntPtr.Size) Then
            ' Four arguments keep the import's order: id, chunk, destination group and the ByRef
            ' count.
            Return OblanorExtractSurfFrChunkLoops_32(nId, nChunk, nDestGrpId, nCount)
        Else : Return OblanorExtractSurfFrChunkLoops_64(nId, nChunk, nDestGrpId, nCount)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSurfTmMoveVertex(ByVal nId As Integer, ByVal nVert As Integer, ByVal ptNewVert As Point3d,
                                        ByVal nRefType As Integer, ByVal bUpdate As Boolean) As Boolean
        ' This block takes nRefType as a plain Integer, not GDB_RT, and has no default. ptNewVert
        ' is ByVal here, unlike the ByRef points elsewhere. bUpdate has no default and must always
        ' be given.
        If (IntPtr.Size = 4) Then
            ' ptNewVert is ByVal here but ByRef in the import. The import therefore receives a
            ' pointer to this wrapper's own copy, and anything the engine writes there never
            ' reaches the caller's point.
            Return OblanorSurfTmMoveVertex_32(nId, nVert, ptNewVert, nRefType, bUpdate)
        Else : Return OblanorSurfTmMoveVertex_64(nId, nVert, ptNewVert, nRefType, bUpdate)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorSurfTmMoveFacet(ByVal nId As Integer, ByVal nFacet As Integer,
                                       ByVal vtMove As Vector3d,
                                       ByVal nRefType As Integer, ByVal bUpdate As Boolean) As Boolean
        ' This follows the same rules as the vertex move: the Integer nRefType and bUpdate are
        ' required, and vtMove is passed ByVal.
        If (IntPtr.Size = 4) Then
            ' vtMove works like ptNewVert in the vertex move: the import gets a pointer to the
            ' wrapper's copy, so the caller's vector cannot change through this call.
            Return OblanorSurfTmMoveFacet_32(nId, nFacet, vtMove, nRefType, bUpdate)
        Else : Return OblanorSurfTmMoveFacet_64(nId, nFacet, vtMove, nRefType, bUpdate)
        End If
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorGetSurfTmSilhouette(ByVal nId As Integer, ByVal vtDir As Vector3d, ByVal dToler As Double, ByVal nDestGrpId As Integer, ByVal nRefType As Integer, ByRef nCount As Integer) As Integer
        ' dToler goes through unchecked. The overload below fixes this value for callers that
        ' leave it out.
        If (IntPtr.Size = 4) Then
            ' vtDir is ByVal here and ByRef in the import, so only the wrapper's copy is exposed.
            ' nCount, however, is ByRef all the way through and does reach the caller.
            Return OblanorGetSurfTmSilhouette_32(nId, vtDir, dToler, nDestGrpId, nRefType, nCount)
        Else : Return OblanorGetSurfTmSilhouette_64(nId, vtDir, dToler, nDestGrpId, nRefType, nCount)
        End If
    End Function
    ' Estrae i contorni esterni di una superficie TriMesh
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorGetSurfTmSilhouette(ByVal nId As Integer, ByVal vtDir As Vector3d, ByVal nDestGrpId As Integer, ByVal nRefType As Integer, ByRef nCount As Integer) As Integer
        ' This always passes 10 as dToler, widened from Integer to Double. Callers that need
        ' another tolerance must use the full overload above.
        Return OblanorGetSurfTmSilhouette(nId, vtDir, 10, nDestGrpId, nRefType, nCount)
    End Function
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExtractSurfTmLoops(ByVal nId As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
        ' The whole-mesh loop extraction takes no facet index, only the destination group and the
        ' ByRef count.
        If (4 = IntPtr.Size) Then
            ' The Integer result is returned as is, next to nCount.
            Return OblanorExtractSurfTmLoops_32(nId, nDestGrpId, nCount)
        Else : Return OblanorExtractSurfTmLoops_64(nId, nDestGrpId, nCount)
        End If
    End Function

    ' Estrae i contorni esterni di un singolo facet di una superficie TriMesh
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorExtractSurfTmFacetLoops(ByVal nId As Integer, ByVal nFacet As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
        ' nFacet picks one facet. It is passed unchecked, and results go through nDestGrpId and
        ' ByRef nCount as in the whole-mesh form above.
        If (4 = IntPtr.Size) Then
            ' Arguments cross in the import's order: id, facet, destination group and count.
            Return OblanorExtractSurfTmFacetLoops_32(nId, nFacet, nDestGrpId, nCount)
        Else : Return OblanorExtractSurfTmFacetLoops_64(nId, nFacet, nDestGrpId, nCount)
        End If
    End Function

    ' Copia un singolo facet di una superficie TriMesh
    '--------------------------------------------------------------------------------------------------------
    Public Function OblanorCopySurfTmFacet(ByVal nId As Integer, ByVal nFacet As Integer, ByVal nDestGrpId As Integer) As Integer
        ' This returns an Integer and has no count parameter, unlike the loop extraction wrappers.
        If (4 = IntPtr.Size) Then
            ' The three Integers go by value, and the engine's Integer comes back unchanged.
            Return OblanorCopySurfTmFacet_32(nId, nFacet, nDestGrpId)
        Else : Return OblanorCopySurfTmFacet_64(nId, nFacet, nDestGrpId)
        End If
    End Function
#End Region

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateVerticalDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateVerticalDimension_32(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' Each declaration here binds C_sDllEgn at its first call, not at load time. In a 64-bit
    ''' process these imports are never called, so this library is never resolved there.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateAlignedDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateAlignedDimension_32(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The EntryPoint string is the exported name. The _32 suffix exists only on the VB side, so
    ''' the 32-bit and 64-bit declarations can export the same name.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateAngularDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateAngularDimension_32(ByVal nParentId As Integer, ByRef ptV As Point3d, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' ptV1, ptP1, ptV2, ptP2 and ptDim each marshal as a pointer. The string follows as UTF-16
    ''' because of CharSet.Unicode.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateAngularDimensionEx", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateAngularDimensionEx_32(ByVal nParentId As Integer, ByRef ptV1 As Point3d, ByRef ptP1 As Point3d, ByRef ptV2 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The dimension imports are the ones here that take a String, and each of them declares
    ''' CharSet.Unicode.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateDiametralDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateDiametralDimension_32(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The radial declaration matches the diametral one apart from the entry point name.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateRadialDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateRadialDimension_32(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' No CharSet is declared on this import, and that does not matter because it has no String
    ''' parameter.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeGroupFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeGroupFrame_32(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The declaration is Private, so code outside this module can only reach it through
    ''' OblanorChangeVectorBase.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeVectorBase", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeVectorBase_32(ByVal nId As Integer, ByRef PtBase As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The Integer array is blittable, so it is passed as a pointer to its elements. The separate
    ''' count is how the native side learns its length.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInvertVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorInvertVector_32(ByVal nVecIdCount As Integer, ByVal nVecId() As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The Boolean result uses default marshalling, as a four-byte value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorFlipText", CallingConvention:=C_nCallConv)>
    Private Function OblanorFlipText_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' bOnL is marshalled with the same four-byte Boolean rule as the result.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMirrorText", CallingConvention:=C_nCallConv)>
    Private Function OblanorMirrorText_32(ByVal nId As Integer, ByVal bOnL As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode makes sText cross as a UTF-16 pointer. Without it the default marshalling
    ''' would convert it to the system's narrow character set.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyText", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorModifyText_32(ByVal nId As Integer, ByVal sText As String) As Boolean
    End Function
    ''' <summary>
    ''' The font name is marshalled like sText in ModifyText.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeTextFont", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeTextFont_32(ByVal nId As Integer, ByVal sNewFont As String) As Boolean
    End Function
    ''' <summary>
    ''' The Double crosses by value. The calling convention comes from C_nCallConv, as in every
    ''' declaration in this module.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeTextHeight", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeTextHeight_32(ByVal nId As Integer, ByVal dNewH As Double) As Boolean
    End Function
    ''' <summary>
    ''' A Boolean parameter and a Boolean result both use default four-byte marshalling.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeTextItalic", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeTextItalic_32(ByVal nId As Integer, ByVal bNewItalic As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' ByRef nCount marshals as a pointer to an Integer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExplodeText", CallingConvention:=C_nCallConv)>
    Private Function OblanorExplodeText_32(ByVal nId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' The array parameter and its count follow the same pattern as OblanorInvertVector_32.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInvertCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorInvertCurve_32(ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer) As Boolean
    End Function
    ''' <summary>
    ''' OFF_TYPE marshals as its underlying integer type.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorOffsetCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorOffsetCurve_32(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As OFF_TYPE) As Boolean
    End Function
    ''' <summary>
    ''' The Adv form adds a ByRef count and an Integer result to the plain offset signature.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorOffsetCurveAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorOffsetCurveAdv_32(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As OFF_TYPE, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' nApprType is declared Integer here too, matching the wrapper.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorApproxCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorApproxCurve_32(ByVal nId As Integer, ByVal nApprType As Integer, ByVal dLinTol As Double) As Boolean
    End Function
    ''' <summary>
    ''' PtOn and VtN each marshal as a pointer to their structure.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorProjectCurveOnPlane", CallingConvention:=C_nCallConv)>
    Private Function OblanorProjectCurveOnPlane_32(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtN As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The entry point name matches the wrapper name, without the suffix.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeClosedCurveStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeClosedCurveStartPoint_32(ByVal nId As Integer, ByRef PtStart As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The start-point and end-point imports have identical parameter lists.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCurveStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveStartPoint_32(ByVal nId As Integer, ByRef PtStart As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' Only EntryPoint separates this declaration from the start-point one above.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCurveEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveEndPoint_32(ByVal nId As Integer, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' VtExtr marshals as a pointer to a Vector3d.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCurveExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveExtrusion_32(ByVal nId As Integer, ByRef VtExtr As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' This takes two by-value arguments and no reference type.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCurveThickness", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveThickness_32(ByVal nId As Integer, ByVal dTh As Double) As Boolean
    End Function
    ''' <summary>
    ''' The four trim and extend imports share the id-and-Double signature.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTrimCurveStartAtLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimCurveStartAtLen_32(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    ''' <summary>
    ''' Only EntryPoint changes between the trim and extend declarations.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTrimCurveEndAtLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimCurveEndAtLen_32(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    ''' <summary>
    ''' If the library lacks this export, the first call throws EntryPointNotFoundException.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExtendCurveStartByLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtendCurveStartByLen_32(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    ''' <summary>
    ''' This is the last of the four single-length imports.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExtendCurveEndByLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtendCurveEndByLen_32(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    ''' <summary>
    ''' PtNear is the only pointer argument. dLen and nRefType go by value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTrimExtendCurveByLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimExtendCurveByLen_32(ByVal nId As Integer, ByVal dLen As Double, ByRef PtNear As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The two Boolean flags each marshal as four-byte values, in the declared order.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTrimCurveWithRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimCurveWithRegion_32(ByVal nCrvId As Integer, ByVal nRegId As Integer, ByVal bInVsOut As Boolean, ByVal bOn As Boolean, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' Both arguments and the result are plain Integers.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSplitCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorSplitCurve_32(ByVal nId As Integer, ByVal nParts As Integer) As Integer
    End Function
    ''' <summary>
    ''' This returns an Integer, the same as OblanorSplitCurve_32.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSplitCurveAtPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorSplitCurveAtPoint_32(ByVal nId As Integer, ByRef PtOn As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' This is the single-point circle import: id, pointer to a point, reference type.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCircleCP", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCircleCP_32(ByVal nId As Integer, ByRef PtOn As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' Three Point3d pointers precede the reference type.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCircle3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCircle3P_32(ByVal nId As Integer, ByRef Pt1 As Point3d, ByRef Pt2 As Point3d, ByRef Pt3 As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' bKeepCenter arrives already filled in, because the wrapper supplies its default.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyArcRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcRadius_32(ByVal nId As Integer, ByVal dRad As Double, ByVal bKeepCenter As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' This has the same shape as the 3P arc import that follows.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyArcC2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcC2P_32(ByVal nId As Integer, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' PtMid marshals as a pointer to a Point3d.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyArc3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArc3P_32(ByVal nId As Integer, ByRef PtMid As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' This is an id-only import.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyArcByFlip", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcByFlip_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This is an id-only import, like the flip above.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyArcToExplementary", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcToExplementary_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The composite close import takes only the id.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCloseCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorCloseCurveCompo_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Two Integers are followed by two four-byte Booleans.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddCurveCompoCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoCurve_32(ByVal nId As Integer, ByVal nAddCrvId As Integer, ByVal bEraseOrig As Boolean, ByVal bEndVsStart As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' The line and tangent-arc imports share this parameter list.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddCurveCompoLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoLine_32(ByVal nId As Integer, ByRef PtNew As Point3d, ByVal bEndVsStart As Boolean, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' Only EntryPoint differs from the line import.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddCurveCompoArcTg", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoArcTg_32(ByVal nId As Integer, ByRef PtNew As Point3d, ByVal bEndVsStart As Boolean, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' Two point pointers precede the flag and the reference type.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddCurveCompoArc2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoArc2P_32(ByVal nId As Integer, ByRef PtMid As Point3d, ByRef PtNew As Point3d, ByVal bEndVsStart As Boolean, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' bLast crosses as a four-byte Boolean.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveCurveCompoCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveCurveCompoCurve_32(ByVal nId As Integer, ByVal bLast As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' dU crosses as a Double, not as an index.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddCurveCompoJoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoJoint_32(ByVal nId As Integer, ByVal dU As Double) As Boolean
    End Function
    ''' <summary>
    ''' nU is an Integer index, unlike the Double dU above.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCurveCompoJoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveCompoJoint_32(ByVal nId As Integer, ByVal nU As Integer, ByRef PtJoint As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The joint count comes back as a plain Integer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurveCompoJointCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurveCompoJointCount_32(ByVal nId As Integer) As Integer
    End Function
    ''' <summary>
    ''' Both arguments are Integers.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveCurveCompoJoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveCurveCompoJoint_32(ByVal nId As Integer, ByVal nU As Integer) As Boolean
    End Function
    ''' <summary>
    ''' VtMove marshals as a pointer to a Vector3d.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveCurveCompoCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveCurveCompoCurve_32(ByVal nId As Integer, ByVal nCrv As Integer, ByRef VtMove As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' This matches the move import, except that the pointer is to a Point3d.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCurveCompoCurveToArc", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveCompoCurveToArc_32(ByVal nId As Integer, ByVal nCrv As Integer, ByRef PtMid As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' Two Integers, and no pointer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyCurveCompoCurveToLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveCompoCurveToLine_32(ByVal nId As Integer, ByVal nCrv As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This has the same signature as the text and surface explode imports.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExplodeCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorExplodeCurveCompo_32(ByVal nId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' A Double tolerance is followed by a four-byte Boolean.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMergeCurvesInCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorMergeCurvesInCurveCompo_32(ByVal nId As Integer, ByVal dLinTol As Double, ByVal bStartEnd As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' This is an id-only surface import.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInvertSurface", CallingConvention:=C_nCallConv)>
    Private Function OblanorInvertSurface_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' ByRef nCount marshals as a pointer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExplodeSurface", CallingConvention:=C_nCallConv)>
    Private Function OblanorExplodeSurface_32(ByVal nId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' An id and a Double tolerance.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorApproxSurface", CallingConvention:=C_nCallConv)>
    Private Function OblanorApproxSurface_32(ByVal nId As Integer, ByVal dLinTol As Double) As Boolean
    End Function
    ''' <summary>
    ''' The three FlatRegion Boolean operations share this two-Integer signature.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrAdd", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrAdd_32(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Only EntryPoint separates this declaration from the union.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrSubtract", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrSubtract_32(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This is the third of the two-id operations.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrIntersect", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrIntersect_32(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
    End Function
    ''' <summary>
    ''' nType is a plain Integer here, with no enum.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrOffset", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrOffset_32(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Three Integers by value, then the count pointer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExtractSurfFrChunkLoops", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtractSurfFrChunkLoops_32(ByVal nId As Integer, ByVal nChunk As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' ptNewVert is ByRef here even though the wrapper takes it ByVal.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmMoveVertex", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmMoveVertex_32(ByVal nId As Integer, ByVal nVert As Integer, ByRef ptNewVert As Point3d, ByVal nRefType As Integer, ByVal bUpdate As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' vtMove is ByRef here, over the wrapper's ByVal copy.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmMoveFacet", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmMoveFacet_32(ByVal nId As Integer, ByVal nFacet As Integer, ByRef vtMove As Vector3d, ByVal nRefType As Integer, ByVal bUpdate As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' This has two pointers, vtDir and nCount, with the by-value arguments between them.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetSurfTmSilhouette", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetSurfTmSilhouette_32(ByVal nId As Integer, ByRef vtDir As Vector3d, ByVal dToler As Double, ByVal nDestGrpId As Integer, ByVal nRefType As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' This is the only TriMesh loop import without a facet or chunk index.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExtractSurfTmLoops", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtractSurfTmLoops_32(ByVal nId As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' This adds nFacet to the whole-mesh loop signature.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExtractSurfTmFacetLoops", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtractSurfTmFacetLoops_32(ByVal nId As Integer, ByVal nFacet As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' This has no count pointer and returns an Integer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCopySurfTmFacet", CallingConvention:=C_nCallConv)>
    Private Function OblanorCopySurfTmFacet_32(ByVal nId As Integer, ByVal nFacet As Integer, ByVal nDestGrpId As Integer) As Integer
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateVerticalDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateVerticalDimension_64(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' Here C_sDllEgn64 replaces C_sDllEgn. Entry points, parameter lists, CharSet and calling
    ''' convention otherwise match the 32-bit block line for line.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateAlignedDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateAlignedDimension_64(ByVal nParentId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The angular import's parameter list must match OblanorCreateAngularDimension_32, because the
    ''' wrapper passes both the same arguments.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateAngularDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateAngularDimension_64(ByVal nParentId As Integer, ByRef ptV As Point3d, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The interleaved ptV1, ptP1, ptV2, ptP2 order is repeated here exactly.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateAngularDimensionEx", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateAngularDimensionEx_64(ByVal nParentId As Integer, ByRef ptV1 As Point3d, ByRef ptP1 As Point3d, ByRef ptV2 As Point3d, ByRef ptP2 As Point3d, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The diametral import takes the same UTF-16 String parameter as its 32-bit counterpart.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateDiametralDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateDiametralDimension_64(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The radial import matches its 32-bit counterpart.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateRadialDimension", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateRadialDimension_64(ByVal nParentId As Integer, ByVal nCrvId As Integer, ByRef ptDim As Point3d, ByVal sText As String, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The frame arrives as one point pointer and three vector pointers.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeGroupFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeGroupFrame_64(ByVal nId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeVectorBase", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeVectorBase_64(ByVal nId As Integer, ByRef PtBase As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The array is passed as a pointer here too, with the count sent separately.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInvertVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorInvertVector_64(ByVal nVecIdCount As Integer, ByVal nVecId() As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorFlipText", CallingConvention:=C_nCallConv)>
    Private Function OblanorFlipText_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMirrorText", CallingConvention:=C_nCallConv)>
    Private Function OblanorMirrorText_64(ByVal nId As Integer, ByVal bOnL As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode is repeated on this 64-bit import. If it were dropped here alone, the string
    ''' encoding would differ by bitness.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyText", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorModifyText_64(ByVal nId As Integer, ByVal sText As String) As Boolean
    End Function
    ''' <summary>
    ''' The font name uses the same UTF-16 marshalling as in the 32-bit block.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeTextFont", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeTextFont_64(ByVal nId As Integer, ByVal sNewFont As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeTextHeight", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeTextHeight_64(ByVal nId As Integer, ByVal dNewH As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeTextItalic", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeTextItalic_64(ByVal nId As Integer, ByVal bNewItalic As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' ByRef nCount marshals as a pointer in this block as well.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExplodeText", CallingConvention:=C_nCallConv)>
    Private Function OblanorExplodeText_64(ByVal nId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' This has the same array-and-count shape as the vector inversion.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInvertCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorInvertCurve_64(ByVal nCrvIdCount As Integer, ByVal nCrvId() As Integer) As Boolean
    End Function
    ''' <summary>
    ''' OFF_TYPE again crosses as its underlying integer.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorOffsetCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorOffsetCurve_64(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As OFF_TYPE) As Boolean
    End Function
    ''' <summary>
    ''' The count pointer and Integer result mirror the 32-bit Adv import.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorOffsetCurveAdv", CallingConvention:=C_nCallConv)>
    Private Function OblanorOffsetCurveAdv_64(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As OFF_TYPE, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' nApprType is declared Integer here too.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorApproxCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorApproxCurve_64(ByVal nId As Integer, ByVal nApprType As Integer, ByVal dLinTol As Double) As Boolean
    End Function
    ''' <summary>
    ''' PtOn and VtN are both pointers.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorProjectCurveOnPlane", CallingConvention:=C_nCallConv)>
    Private Function OblanorProjectCurveOnPlane_64(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtN As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeClosedCurveStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeClosedCurveStartPoint_64(ByVal nId As Integer, ByRef PtStart As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The start and end point imports have identical lists here too.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCurveStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveStartPoint_64(ByVal nId As Integer, ByRef PtStart As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' Only EntryPoint separates this declaration from the start-point one.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCurveEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveEndPoint_64(ByVal nId As Integer, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCurveExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveExtrusion_64(ByVal nId As Integer, ByRef VtExtr As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCurveThickness", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveThickness_64(ByVal nId As Integer, ByVal dTh As Double) As Boolean
    End Function
    ''' <summary>
    ''' The trim and extend imports share one signature in this block as well.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTrimCurveStartAtLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimCurveStartAtLen_64(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTrimCurveEndAtLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimCurveEndAtLen_64(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExtendCurveStartByLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtendCurveStartByLen_64(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExtendCurveEndByLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtendCurveEndByLen_64(ByVal nId As Integer, ByVal dLen As Double) As Boolean
    End Function
    ''' <summary>
    ''' PtNear is the only pointer.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTrimExtendCurveByLen", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimExtendCurveByLen_64(ByVal nId As Integer, ByVal dLen As Double, ByRef PtNear As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' The two flags and the count pointer appear in the same order as in the 32-bit block.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTrimCurveWithRegion", CallingConvention:=C_nCallConv)>
    Private Function OblanorTrimCurveWithRegion_64(ByVal nCrvId As Integer, ByVal nRegId As Integer, ByVal bInVsOut As Boolean, ByVal bOn As Boolean, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' Integers in, Integer out.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSplitCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorSplitCurve_64(ByVal nId As Integer, ByVal nParts As Integer) As Integer
    End Function
    ''' <summary>
    ''' This returns an Integer, like the 32-bit split at a point.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSplitCurveAtPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorSplitCurveAtPoint_64(ByVal nId As Integer, ByRef PtOn As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCircleCP", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCircleCP_64(ByVal nId As Integer, ByRef PtOn As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' Three point pointers, then the reference type.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCircle3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCircle3P_64(ByVal nId As Integer, ByRef Pt1 As Point3d, ByRef Pt2 As Point3d, ByRef Pt3 As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' bKeepCenter crosses as a four-byte Boolean.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyArcRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcRadius_64(ByVal nId As Integer, ByVal dRad As Double, ByVal bKeepCenter As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyArcC2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcC2P_64(ByVal nId As Integer, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyArc3P", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArc3P_64(ByVal nId As Integer, ByRef PtMid As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyArcByFlip", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcByFlip_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyArcToExplementary", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyArcToExplementary_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCloseCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorCloseCurveCompo_64(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The flag order, bEraseOrig then bEndVsStart, matches the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddCurveCompoCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoCurve_64(ByVal nId As Integer, ByVal nAddCrvId As Integer, ByVal bEraseOrig As Boolean, ByVal bEndVsStart As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddCurveCompoLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoLine_64(ByVal nId As Integer, ByRef PtNew As Point3d, ByVal bEndVsStart As Boolean, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddCurveCompoArcTg", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoArcTg_64(ByVal nId As Integer, ByRef PtNew As Point3d, ByVal bEndVsStart As Boolean, ByVal nRefType As GDB_RT) As Boolean
    End Function
    ''' <summary>
    ''' PtMid and PtNew keep the same order as in the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddCurveCompoArc2P", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoArc2P_64(ByVal nId As Integer, ByRef PtMid As Point3d, ByRef PtNew As Point3d, ByVal bEndVsStart As Boolean, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveCurveCompoCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveCurveCompoCurve_64(ByVal nId As Integer, ByVal bLast As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' dU is a Double here too.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddCurveCompoJoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddCurveCompoJoint_64(ByVal nId As Integer, ByVal dU As Double) As Boolean
    End Function
    ''' <summary>
    ''' nU stays an Integer index.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCurveCompoJoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveCompoJoint_64(ByVal nId As Integer, ByVal nU As Integer, ByRef PtJoint As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurveCompoJointCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurveCompoJointCount_64(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveCurveCompoJoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveCurveCompoJoint_64(ByVal nId As Integer, ByVal nU As Integer) As Boolean
    End Function
    ''' <summary>
    ''' VtMove is a Vector3d pointer.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveCurveCompoCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveCurveCompoCurve_64(ByVal nId As Integer, ByVal nCrv As Integer, ByRef VtMove As Vector3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCurveCompoCurveToArc", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveCompoCurveToArc_64(ByVal nId As Integer, ByVal nCrv As Integer, ByRef PtMid As Point3d, ByVal nRefType As GDB_RT) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyCurveCompoCurveToLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyCurveCompoCurveToLine_64(ByVal nId As Integer, ByVal nCrv As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The explode shape is repeated for composites.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExplodeCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorExplodeCurveCompo_64(ByVal nId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' The tolerance and the flag keep their 32-bit order.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMergeCurvesInCurveCompo", CallingConvention:=C_nCallConv)>
    Private Function OblanorMergeCurvesInCurveCompo_64(ByVal nId As Integer, ByVal dLinTol As Double, ByVal bStartEnd As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInvertSurface", CallingConvention:=C_nCallConv)>
    Private Function OblanorInvertSurface_64(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The surface explode uses the same count pointer.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExplodeSurface", CallingConvention:=C_nCallConv)>
    Private Function OblanorExplodeSurface_64(ByVal nId As Integer, ByRef nCount As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorApproxSurface", CallingConvention:=C_nCallConv)>
    Private Function OblanorApproxSurface_64(ByVal nId As Integer, ByVal dLinTol As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrAdd", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrAdd_64(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The subtraction import keeps the two ids in the caller's order.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrSubtract", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrSubtract_64(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrIntersect", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrIntersect_64(ByVal nId1 As Integer, ByVal nId2 As Integer) As Boolean
    End Function
    ''' <summary>
    ''' nType remains a plain Integer in this block.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrOffset", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrOffset_64(ByVal nId As Integer, ByVal dDist As Double, ByVal nType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The chunk index and destination group come before the count pointer.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExtractSurfFrChunkLoops", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtractSurfFrChunkLoops_64(ByVal nId As Integer, ByVal nChunk As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' ptNewVert is ByRef, so the wrapper's ByVal copy is what the engine sees.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmMoveVertex", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmMoveVertex_64(ByVal nId As Integer, ByVal nVert As Integer, ByRef ptNewVert As Point3d, ByVal nRefType As Integer, ByVal bUpdate As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' vtMove is ByRef over the wrapper's copy.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmMoveFacet", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmMoveFacet_64(ByVal nId As Integer, ByVal nFacet As Integer, ByRef vtMove As Vector3d, ByVal nRefType As Integer, ByVal bUpdate As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' dToler is a Double. The short overload's 10 arrives here as 10.0.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetSurfTmSilhouette", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetSurfTmSilhouette_64(ByVal nId As Integer, ByRef vtDir As Vector3d, ByVal dToler As Double, ByVal nDestGrpId As Integer, ByVal nRefType As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' The whole-mesh loops import takes the destination group and the count pointer.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExtractSurfTmLoops", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtractSurfTmLoops_64(ByVal nId As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' nFacet is added ahead of the destination group.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExtractSurfTmFacetLoops", CallingConvention:=C_nCallConv)>
    Private Function OblanorExtractSurfTmFacetLoops_64(ByVal nId As Integer, ByVal nFacet As Integer, ByVal nDestGrpId As Integer, ByRef nCount As Integer) As Integer
    End Function
    ''' <summary>
    ''' The facet copy returns an Integer and writes no count.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCopySurfTmFacet", CallingConvention:=C_nCallConv)>
    Private Function OblanorCopySurfTmFacet_64(ByVal nId As Integer, ByVal nFacet As Integer, ByVal nDestGrpId As Integer) As Integer
    End Function

End Module
