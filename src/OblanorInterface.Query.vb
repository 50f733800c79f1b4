Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

    '------------------------------------------------------------------------------
    ' Shear a group of objects
    Public Function OblanorShearGroup(ByVal nId As Integer, ByVal PtOn As Point3d, ByVal VtNorm As Vector3d, ByVal VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so one assembly picks
        ' the matching kernel entry points at run time. Every wrapper in this module repeats
        ' this check. A new _32 and _64 pair must keep the same argument list and order, or
        ' one bitness will call with the wrong arguments.
        If IntPtr.Size = 4 Then
            ' Every input is passed by value, so the caller's point and vectors are never
            ' changed by this call.
            Return OblanorShearGroup_32(nId, PtOn, VtNorm, VtDir, dCoeff)
        Else
            ' The Else branch takes every pointer size other than 4, so a 64-bit process arrives
            ' here. It calls the declaration bound to the library constant C_sDllEgn64. The entry
            ' point name is the same in both declarations, so only the library differs between the
            ' two branches.
            Return OblanorShearGroup_64(nId, PtOn, VtNorm, VtDir, dCoeff)
        End If
    End Function

    '-------------------------------------------------------------------------------
    '-- Start Point
    Public Function OblanorStartPoint(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        ' The kernel's Boolean is returned unchanged. Unlike OblanorFrame, this wrapper never
        ' resets PtP when the call fails. PtP then holds whatever it held after the native call,
        ' so read it only after a True result.
        If IntPtr.Size = 4 Then
            ' PtP is ByRef in the public signature and ByRef in the declaration, so the point
            ' written by the native call reaches the caller's variable through both layers.
            Return OblanorStartPoint_32(nId, nRefId, PtP)
        Else
            Return OblanorStartPoint_64(nId, nRefId, PtP)
        End If
    End Function
    ''' <summary>
    ''' Both overloads take Integers first, so overload resolution separates them by argument count
    ''' alone. A two-argument call always lands here, and PtP is handed on ByRef so the result still
    ''' reaches the caller.
    ''' </summary>
    Public Function OblanorStartPoint(ByVal nId As Integer, ByRef PtP As Point3d) As Boolean
        ' Shorthand overload that passes the entity itself as the reference id. Every overload
        ' in this module without nRefId follows this rule.
        Return OblanorStartPoint(nId, nId, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' End Point
    Public Function OblanorEndPoint(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        ' Same contract as OblanorStartPoint: three arguments forwarded in order, the kernel's
        ' Boolean passed through, and PtP not reset by this wrapper when the result is False.
        If IntPtr.Size = 4 Then
            Return OblanorEndPoint_32(nId, nRefId, PtP)
        Else
            Return OblanorEndPoint_64(nId, nRefId, PtP)
        End If
    End Function
    Public Function OblanorEndPoint(ByVal nId As Integer, ByRef PtP As Point3d) As Boolean
        ' For entity 12 this becomes OblanorEndPoint(12, 12, PtP), with the same id filling both
        ' the entity slot and the reference slot.
        Return OblanorEndPoint(nId, nId, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' Mid Point
    Public Function OblanorMidPoint(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        ' The mid point query keeps nId, nRefId and PtP in the same positions in the public
        ' signature and in both declarations, because the native arguments are matched by position
        ' only.
        If IntPtr.Size = 4 Then
            Return OblanorMidPoint_32(nId, nRefId, PtP)
        Else
            Return OblanorMidPoint_64(nId, nRefId, PtP)
        End If
    End Function
    Public Function OblanorMidPoint(ByVal nId As Integer, ByRef PtP As Point3d) As Boolean
        ' With nId = 4 the call becomes OblanorMidPoint(4, 4, PtP), and PtP stays ByRef through
        ' the delegation.
        Return OblanorMidPoint(nId, nId, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' Center Point
    Public Function OblanorCenterPoint(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        ' Same pattern as the start, end and mid point wrappers. The three arguments go through in
        ' order, the Boolean comes back as is, and PtP is written only by the native call.
        If IntPtr.Size = 4 Then
            Return OblanorCenterPoint_32(nId, nRefId, PtP)
        Else
            Return OblanorCenterPoint_64(nId, nRefId, PtP)
        End If
    End Function
    Public Function OblanorCenterPoint(ByVal nId As Integer, ByRef PtP As Point3d) As Boolean
        ' Shorthand with the entity id in the reference slot. The caller's PtP variable is the one
        ' the three-argument overload hands to the native call.
        Return OblanorCenterPoint(nId, nId, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' Centroid
    Public Function OblanorCentroid(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        ' This wrapper only forwards nId. Any check that the id names a suitable entity rests with
        ' the native call and shows up only in the Boolean it returns.
        If IntPtr.Size = 4 Then
            Return OblanorCentroid_32(nId, nRefId, PtP)
        Else
            Return OblanorCentroid_64(nId, nRefId, PtP)
        End If
    End Function
    Public Function OblanorCentroid(ByVal nId As Integer, ByRef PtP As Point3d) As Boolean
        ' Two-argument form: OblanorCentroid(9, pt) runs OblanorCentroid(9, 9, pt).
        Return OblanorCentroid(nId, nId, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' Param Point
    Public Function OblanorAtParamPoint(ByVal nId As Integer, ByVal dU As Double, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        ' dU is forwarded unchanged; no clamping to the curve domain happens here.
        If IntPtr.Size = 4 Then
            ' dU sits between nId and nRefId here, unlike in the plain point queries. The
            ' declarations must keep this order, because the values reach the native function by
            ' position and not by name.
            Return OblanorAtParamPoint_32(nId, dU, nRefId, PtP)
        Else
            Return OblanorAtParamPoint_64(nId, dU, nRefId, PtP)
        End If
    End Function
    Public Function OblanorAtParamPoint(ByVal nId As Integer, ByVal dU As Double, ByRef PtP As Point3d) As Boolean
        ' Example: OblanorAtParamPoint(5, 0.5, pt) is forwarded as OblanorAtParamPoint(5, 0.5, 5,
        ' pt). An Integer literal for dU widens to Double, and OblanorAtParamPoint(5, 1, pt) still
        ' picks this overload because only it takes three arguments.
        Return OblanorAtParamPoint(nId, dU, nId, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' Near Point
    Public Function OblanorNearPoint(ByVal nId As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        ' PtNear is taken ByRef and handed on ByRef. If the caller passes a property or an
        ' expression, Visual Basic works on a temporary copy of it.
        If IntPtr.Size = 4 Then
            ' PtNear is ByRef in the declarations as well, so if the native call writes to it the
            ' caller's variable changes. This wrapper neither saves nor restores it around the
            ' call.
            Return OblanorNearPoint_32(nId, PtNear, nRefId, PtP)
        Else
            Return OblanorNearPoint_64(nId, PtNear, nRefId, PtP)
        End If
    End Function
    Public Function OblanorNearPoint(ByVal nId As Integer, ByRef PtNear As Point3d, ByRef PtP As Point3d) As Boolean
        ' The shorthand keeps PtNear ByRef end to end, so any write by the native call still
        ' reaches the caller. nId fills the reference slot.
        Return OblanorNearPoint(nId, PtNear, nId, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' Intersection Point
    Public Function OblanorIntersectionPoint(ByVal nId1 As Integer, ByVal nId2 As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            ' Both curve ids and the hint point go through in the caller's order. The wrapper does
            ' not sort or compare nId1 and nId2, so equal ids are forwarded as they are.
            Return OblanorIntersectionPoint_32(nId1, nId2, PtNear, nRefId, PtP)
        Else
            Return OblanorIntersectionPoint_64(nId1, nId2, PtNear, nRefId, PtP)
        End If
    End Function
    ''' <summary>
    ''' Example: OblanorIntersectionPoint(3, 8, near, pt) becomes OblanorIntersectionPoint(3, 8,
    ''' near, 3, pt), so curve 3 fills the reference slot.
    ''' </summary>
    Public Function OblanorIntersectionPoint(ByVal nId1 As Integer, ByVal nId2 As Integer, ByRef PtNear As Point3d, ByRef PtP As Point3d) As Boolean
        ' The reference id defaults to the first curve, nId1, not nId2. Swapping the two ids
        ' can change the reference used for the returned point.
        Return OblanorIntersectionPoint(nId1, nId2, PtNear, nId1, PtP)
    End Function

    '------------------------------------------------------------------------------
    ' Start Vector
    Public Function OblanorStartVector(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
        If IntPtr.Size = 4 Then
            ' VtV comes back through the ByRef chain exactly as the native call wrote it. The
            ' wrapper does no scaling or normalising, and on False the vector is not reset.
            Return OblanorStartVector_32(nId, nRefId, VtV)
        Else
            Return OblanorStartVector_64(nId, nRefId, VtV)
        End If
    End Function
    Public Function OblanorStartVector(ByVal nId As Integer, ByRef VtV As Vector3d) As Boolean
        ' Example: OblanorStartVector(6, v) runs OblanorStartVector(6, 6, v).
        Return OblanorStartVector(nId, nId, VtV)
    End Function

    '------------------------------------------------------------------------------
    ' End Vector
    Public Function OblanorEndVector(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
        ' End counterpart of OblanorStartVector with the same argument order, the same
        ' pass-through Boolean and no reset of VtV on failure.
        If IntPtr.Size = 4 Then
            Return OblanorEndVector_32(nId, nRefId, VtV)
        Else
            Return OblanorEndVector_64(nId, nRefId, VtV)
        End If
    End Function
    Public Function OblanorEndVector(ByVal nId As Integer, ByRef VtV As Vector3d) As Boolean
        ' Shorthand with nId in both the entity and the reference slot, and VtV still ByRef to the
        ' caller.
        Return OblanorEndVector(nId, nId, VtV)
    End Function

    '------------------------------------------------------------------------------
    ' Mid Vector
    Public Function OblanorMidVector(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
        ' Same shape as the start and end vector wrappers; only the entry point name differs.
        If IntPtr.Size = 4 Then
            Return OblanorMidVector_32(nId, nRefId, VtV)
        Else
            Return OblanorMidVector_64(nId, nRefId, VtV)
        End If
    End Function
    Public Function OblanorMidVector(ByVal nId As Integer, ByRef VtV As Vector3d) As Boolean
        ' For entity 10 this runs OblanorMidVector(10, 10, VtV).
        Return OblanorMidVector(nId, nId, VtV)
    End Function

    '------------------------------------------------------------------------------
    ' Param Vector
    Public Function OblanorAtParamVector(ByVal nId As Integer, ByVal dU As Double, ByVal nSide As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
        ' nSide is forwarded unchanged to the kernel, and dU is not clamped here.
        If IntPtr.Size = 4 Then
            ' Five arguments are forwarded in this exact order, and both declarations list them
            ' the same way. nSide is an Integer, so it is 32 bits in both the 32-bit and the
            ' 64-bit branch.
            Return OblanorAtParamVector_32(nId, dU, nSide, nRefId, VtV)
        Else
            Return OblanorAtParamVector_64(nId, dU, nSide, nRefId, VtV)
        End If
    End Function
    Public Function OblanorAtParamVector(ByVal nId As Integer, ByVal dU As Double, ByVal nSide As Integer, ByRef VtV As Vector3d) As Boolean
        ' Example: OblanorAtParamVector(2, 0.25, 1, v) becomes OblanorAtParamVector(2, 0.25, 1, 2,
        ' v). The overloads differ only in argument count, so a four-argument call always means no
        ' explicit reference id.
        Return OblanorAtParamVector(nId, dU, nSide, nId, VtV)
    End Function

    '------------------------------------------------------------------------------
    ' Frame
    Public Function OblanorFrame(ByVal nId As Integer, ByVal nRefId As Integer, ByRef frFrame As Frame3d) As Boolean
        ' The kernel hands back a frame as an origin and three axis vectors, not as a Frame3d.
        ' They are gathered into locals and assembled afterwards.
        Dim ptO As Point3d
        ' In Visual Basic, Dim vtI, vtJ, vtK As Vector3d gives all three names the type Vector3d,
        ' not only the last one.
        Dim vtI, vtJ, vtK As Vector3d
        ' bOk carries the native result out of the bitness branch, so one block below decides
        ' between resetting and assembling the frame for both paths.
        Dim bOk As Boolean
        ' Same bitness switch as every wrapper in this module.
        If IntPtr.Size = 4 Then
            ' ptO and the three axes start at their default values and are passed ByRef. After a
            ' True result they hold what the native call wrote into them.
            bOk = OblanorFrame_32(nId, nRefId, ptO, vtI, vtJ, vtK)
        Else
            bOk = OblanorFrame_64(nId, nRefId, ptO, vtI, vtJ, vtK)
        End If
        ' Testing the flag after the If/Else, rather than returning inside each branch, keeps the
        ' reset and Setup steps shared by the 32-bit and 64-bit paths.
        If bOk = False Then
            ' On failure the output frame is reset to the global frame. The caller never keeps
            ' a frame left over from an earlier call.
            frFrame = Frame3d.GLOB()
            ' On this path the Boolean result is always False, matching bOk.
            Return False
        Else
            ' The result is that of Setup on the returned origin and axes. False can therefore
            ' also come from Setup after the kernel call succeeded, and then frFrame is
            ' whatever Setup leaves in it.
            Return frFrame.Setup(ptO, vtI, vtJ, vtK)
        End If
    End Function

    '------------------------------------------------------------------------------
    '-- Show Functions for curves
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    '-- Curve Control Functions

    '------------------------------------------------------------------------------
    ' Curve Domain
    Public Function OblanorCurveDomain(ByVal nId As Integer, ByRef dStart As Double, ByRef dEnd As Double) As Boolean
        ' dStart and dEnd are both ByRef outputs, and neither is reset here on failure. A caller
        ' that reads them after False sees whatever they held after the call.
        If IntPtr.Size = 4 Then
            Return OblanorCurveDomain_32(nId, dStart, dEnd)
        Else
            Return OblanorCurveDomain_64(nId, dStart, dEnd)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve Length
    Public Function OblanorCurveLength(ByVal nId As Integer, ByRef dLen As Double) As Boolean
        ' dLen is written only by the native call. The wrapper returns the kernel's Boolean
        ' without looking at the length.
        If IntPtr.Size = 4 Then
            Return OblanorCurveLength_32(nId, dLen)
        Else
            Return OblanorCurveLength_64(nId, dLen)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve ParamAtLength
    Public Function OblanorCurveParamAtLength(ByVal nId As Integer, ByVal dLen As Double, ByRef dU As Double) As Boolean
        ' dLen is forwarded unchanged; no check against the curve length happens here.
        If IntPtr.Size = 4 Then
            ' dU is a ByRef output written by the native call and not reset here when the result
            ' is False. dLen goes in by value.
            Return OblanorCurveParamAtLength_32(nId, dLen, dU)
        Else
            Return OblanorCurveParamAtLength_64(nId, dLen, dU)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve LengthAtPoint
    Public Function OblanorCurveLengthAtPoint(ByVal nId As Integer, ByRef ptOn As Point3d, ByVal dExtend As Double, ByRef dLen As Double) As Boolean
        ' ptOn is ByRef in this public overload and in the declarations, so any write the native
        ' call makes to it reaches the caller. dExtend is forwarded by value.
        If IntPtr.Size = 4 Then
            Return OblanorCurveLengthAtPoint_32(nId, ptOn, dExtend, dLen)
        Else
            Return OblanorCurveLengthAtPoint_64(nId, ptOn, dExtend, dLen)
        End If
    End Function
    ''' <summary>
    ''' With four arguments the inner call resolves to the full overload. The literal 0 is an
    ''' Integer widened to the Double 0.0 for dExtend.
    ''' </summary>
    Public Function OblanorCurveLengthAtPoint(ByVal nId As Integer, ByVal ptOn As Point3d, ByRef dLen As Double) As Boolean
        ' dExtend defaults to 0. ptOn is a ByVal parameter handed on by reference, so any
        ' change the call makes to it stays in this local copy and never reaches the caller,
        ' unlike with the full overload.
        Return OblanorCurveLengthAtPoint(nId, ptOn, 0, dLen)
    End Function

    '------------------------------------------------------------------------------
    ' Curve IsClosed
    Public Function OblanorCurveIsClosed(ByVal nId As Integer) As Boolean
        ' The single Boolean covers both an open curve and a failed query. There is no
        ' separate success flag to tell them apart.
        If IntPtr.Size = 4 Then
            ' Nothing is written back to the caller; the Boolean itself is the whole answer, read
            ' from the native return value.
            Return OblanorCurveIsClosed_32(nId)
        Else
            Return OblanorCurveIsClosed_64(nId)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve IsFlat
    Public Function OblanorCurveIsFlat(ByVal nId As Integer, ByVal bUseExtrusion As Boolean, ByVal dToler As Double, ByRef VtN As Vector3d, ByRef dDist As Double) As Boolean
        ' bUseExtrusion is passed by value. With no MarshalAs attribute, the P/Invoke default
        ' marshals a Boolean as a 4-byte value, and the Boolean result of each declaration here is
        ' read the same way, with any nonzero value meaning True.
        If IntPtr.Size = 4 Then
            Return OblanorCurveIsFlat_32(nId, bUseExtrusion, dToler, VtN, dDist)
        Else
            Return OblanorCurveIsFlat_64(nId, bUseExtrusion, dToler, VtN, dDist)
        End If
    End Function
    ''' <summary>
    ''' Defaults are to use the extrusion and a tolerance of 0.001. This overload calls the
    ''' entry points directly instead of the full overload, so its defaults must be kept in step
    ''' by hand.
    ''' </summary>
    Public Function OblanorCurveIsFlat(ByVal nId As Integer, ByRef VtN As Vector3d, ByRef dDist As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' Example: OblanorCurveIsFlat(7, n, d) runs the native query for curve 7 with True and
            ' 0.001, the same as OblanorCurveIsFlat(7, True, 0.001, n, d).
            Return OblanorCurveIsFlat_32(nId, True, 0.001, VtN, dDist)
        Else
            Return OblanorCurveIsFlat_64(nId, True, 0.001, VtN, dDist)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve IsACircle
    Public Function OblanorCurveIsACircle(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtN As Vector3d, ByRef dRad As Double, ByRef bCCW As Boolean) As Boolean
        ' bCCW is a ByRef Boolean, so by the P/Invoke default it crosses as a 4-byte value. ptP,
        ' vtN and dRad are the other outputs, and none of the four is reset here on failure.
        If IntPtr.Size = 4 Then
            Return OblanorCurveIsACircle_32(nId, dToler, ptP, vtN, dRad, bCCW)
        Else
            Return OblanorCurveIsACircle_64(nId, dToler, ptP, vtN, dRad, bCCW)
        End If
    End Function
    ''' <summary>
    ''' The shorthand uses the same tolerance of 0.001 as the other curve shape tests and calls
    ''' the entry points directly.
    ''' </summary>
    Public Function OblanorCurveIsACircle(ByVal nId As Integer, ByRef ptP As Point3d, ByRef vtN As Vector3d, ByRef dRad As Double, ByRef bCCW As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            ' Example: OblanorCurveIsACircle(4, c, n, r, ccw) behaves as OblanorCurveIsACircle(4,
            ' 0.001, c, n, r, ccw).
            Return OblanorCurveIsACircle_32(nId, 0.001, ptP, vtN, dRad, bCCW)
        Else
            Return OblanorCurveIsACircle_64(nId, 0.001, ptP, vtN, dRad, bCCW)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve IsARectangle
    Public Function OblanorCurveIsARectangle(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtL1 As Vector3d, ByRef vtL2 As Vector3d) As Boolean
        ' dToler is forwarded unchanged. ptP, vtL1 and vtL2 are ByRef outputs that this wrapper
        ' leaves untouched when the result is False.
        If IntPtr.Size = 4 Then
            Return OblanorCurveIsARectangle_32(nId, dToler, ptP, vtL1, vtL2)
        Else
            Return OblanorCurveIsARectangle_64(nId, dToler, ptP, vtL1, vtL2)
        End If
    End Function
    ''' <summary>
    ''' The default tolerance is 0.001, matching the circle and trapezoid shorthands.
    ''' </summary>
    Public Function OblanorCurveIsARectangle(ByVal nId As Integer, ByRef ptP As Point3d, ByRef vtL1 As Vector3d, ByRef vtL2 As Vector3d) As Boolean
        If IntPtr.Size = 4 Then
            ' A four-argument call lands here, since the full form needs five. For curve 2 it
            ' matches OblanorCurveIsARectangle(2, 0.001, p, l1, l2).
            Return OblanorCurveIsARectangle_32(nId, 0.001, ptP, vtL1, vtL2)
        Else
            Return OblanorCurveIsARectangle_64(nId, 0.001, ptP, vtL1, vtL2)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve IsATrapezoid
    Public Function OblanorCurveIsATrapezoid(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtB1 As Vector3d, ByRef vtL1 As Vector3d, ByRef vtB2 As Vector3d) As Boolean
        ' Six arguments go through in order: the tolerance first, then one point and three
        ' vectors. vtB1, vtL1 and vtB2 are all Vector3d, so swapping two of them at a call site
        ' still compiles and silently reorders the outputs.
        If IntPtr.Size = 4 Then
            Return OblanorCurveIsATrapezoid_32(nId, dToler, ptP, vtB1, vtL1, vtB2)
        Else
            Return OblanorCurveIsATrapezoid_64(nId, dToler, ptP, vtB1, vtL1, vtB2)
        End If
    End Function
    ''' <summary>
    ''' The default tolerance is 0.001, matching the circle and rectangle shorthands.
    ''' </summary>
    Public Function OblanorCurveIsATrapezoid(ByVal nId As Integer, ByRef ptP As Point3d, ByRef vtB1 As Vector3d, ByRef vtL1 As Vector3d, ByRef vtB2 As Vector3d) As Boolean
        If IntPtr.Size = 4 Then
            ' Same 0.001 default as the circle and rectangle shorthands, written out in both
            ' branches, so a change of default must be made twice here.
            Return OblanorCurveIsATrapezoid_32(nId, 0.001, ptP, vtB1, vtL1, vtB2)
        Else
            Return OblanorCurveIsATrapezoid_64(nId, 0.001, ptP, vtB1, vtL1, vtB2)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve AreaXY
    Public Function OblanorCurveAreaXY(ByVal nId As Integer, ByRef dArea As Double) As Boolean
        ' dArea is the only output, and the kernel's Boolean is passed through unchanged.
        If IntPtr.Size = 4 Then
            Return OblanorCurveAreaXY_32(nId, dArea)
        Else
            Return OblanorCurveAreaXY_64(nId, dArea)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve Area
    Public Function OblanorCurveArea(ByVal nId As Integer, ByRef VtN As Vector3d, ByRef dDist As Double, ByRef dArea As Double) As Boolean
        ' Three outputs come back ByRef: VtN, dDist and dArea. VtN and dDist appear in the same
        ' order as in OblanorCurveIsFlat.
        If IntPtr.Size = 4 Then
            Return OblanorCurveArea_32(nId, VtN, dDist, dArea)
        Else
            Return OblanorCurveArea_64(nId, VtN, dDist, dArea)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve NearestPoint
    Public Function OblanorCurveNearestExtremityToPoint(ByVal nId As Integer, ByRef ptP As Point3d, ByRef bStart As Boolean) As Boolean
        ' ptP is ByRef in the public signature and in both declarations, so a write to it by the
        ' native call reaches the caller. bStart crosses as a 4-byte Boolean.
        If IntPtr.Size = 4 Then
            Return OblanorCurveNearestExtremityToPoint_32(nId, ptP, bStart)
        Else
            Return OblanorCurveNearestExtremityToPoint_64(nId, ptP, bStart)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve Extrusion
    Public Function OblanorCurveExtrusion(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtExtr As Vector3d) As Boolean
        ' VtExtr is a ByRef output with the reference id placed before it, as in the other vector
        ' queries of this module.
        If IntPtr.Size = 4 Then
            Return OblanorCurveExtrusion_32(nId, nRefId, VtExtr)
        Else
            Return OblanorCurveExtrusion_64(nId, nRefId, VtExtr)
        End If
    End Function
    Public Function OblanorCurveExtrusion(ByVal nId As Integer, ByRef VtExtr As Vector3d) As Boolean
        ' Shorthand: OblanorCurveExtrusion(11, v) becomes OblanorCurveExtrusion(11, 11, v).
        Return OblanorCurveExtrusion(nId, nId, VtExtr)
    End Function

    '------------------------------------------------------------------------------
    ' Curve Thickness
    Public Function OblanorCurveThickness(ByVal nId As Integer, ByRef dThick As Double) As Boolean
        ' dThick is the single ByRef output; the Boolean from the native call is returned as is.
        If IntPtr.Size = 4 Then
            Return OblanorCurveThickness_32(nId, dThick)
        Else
            Return OblanorCurveThickness_64(nId, dThick)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve SelfIntersCount
    Public Function OblanorCurveSelfIntersCount(ByVal nId As Integer, ByRef nCount As Integer) As Boolean
        ' nCount is a ByRef Integer, which is 32 bits in both branches. It is not reset here when
        ' the query fails.
        If IntPtr.Size = 4 Then
            Return OblanorCurveSelfIntersCount_32(nId, nCount)
        Else
            Return OblanorCurveSelfIntersCount_64(nId, nCount)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve MinAreaRectangleXY
    Public Function OblanorCurveMinAreaRectangleXY(ByVal nId As Integer, ByVal nRefId As Integer, ByRef frFrame As Frame3d, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
        ' ptO and the axes are locals, as in OblanorFrame, because the native call returns the
        ' placement as separate parts and frFrame is built only afterwards.
        Dim ptO As Point3d
        ' Same multi-name Dim rule as in OblanorFrame: all three names are Vector3d.
        Dim vtI, vtJ, vtK As Vector3d
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' dDimX and dDimY go straight to the kernel call, so they are not reset here on
            ' failure; only frFrame is.
            bOk = OblanorCurveMinAreaRectangleXY_32(nId, nRefId, ptO, vtI, vtJ, vtK, dDimX, dDimY)
        Else
            ' The 64-bit call takes the identical eight arguments, and dDimX and dDimY again go
            ' straight to the caller's variables.
            bOk = OblanorCurveMinAreaRectangleXY_64(nId, nRefId, ptO, vtI, vtJ, vtK, dDimX, dDimY)
        End If
        ' Same failure rule as OblanorFrame: a failed query leaves the global frame, and a
        ' successful one still depends on Setup accepting the axes.
        If bOk = False Then
            ' Only frFrame is reset here; dDimX and dDimY keep whatever they held after the native
            ' call.
            frFrame = Frame3d.GLOB()
            Return False
        Else
            ' Setup receives the origin and then the I, J and K axes in that order, and the
            ' Boolean it returns becomes the wrapper's result.
            Return frFrame.Setup(ptO, vtI, vtJ, vtK)
        End If
    End Function
    ''' <summary>
    ''' Overload for callers that need only the placement. The dimensions are received into
    ''' locals and dropped, and the failure and Setup rules match the full overload.
    ''' </summary>
    Public Function OblanorCurveMinAreaRectangleXY(ByVal nId As Integer, ByVal nRefId As Integer, ByRef frFrame As Frame3d) As Boolean
        Dim ptO As Point3d
        Dim vtI, vtJ, vtK As Vector3d
        ' dDimX and dDimY exist only to fill the native signature. They are locals, so the
        ' dimensions are lost when the function returns.
        Dim dDimX, dDimY As Double
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' This is the same entry point as in the full overload, so both forms run the
            ' identical native query.
            bOk = OblanorCurveMinAreaRectangleXY_32(nId, nRefId, ptO, vtI, vtJ, vtK, dDimX, dDimY)
        Else
            bOk = OblanorCurveMinAreaRectangleXY_64(nId, nRefId, ptO, vtI, vtJ, vtK, dDimX, dDimY)
        End If
        If bOk = False Then
            ' Reset to the global frame on failure, as in the full overload.
            frFrame = Frame3d.GLOB()
            Return False
        Else
            ' Setup's result is returned, as in the full overload.
            Return frFrame.Setup(ptO, vtI, vtJ, vtK)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Closed Curves classification
    Public Function OblanorClosedCurveClassify(ByVal nId1 As Integer, ByVal nId2 As Integer) As Integer
        ' The classification is the kernel's integer code, returned unchanged. This wrapper
        ' adds no mapping, so callers must interpret the code themselves.
        If IntPtr.Size = 4 Then
            ' nId1 and nId2 reach the native call in the caller's order. The wrapper does not
            ' normalise the pair or check for equal ids.
            Return OblanorClosedCurveClassify_32(nId1, nId2)
        Else
            Return OblanorClosedCurveClassify_64(nId1, nId2)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Curve in region classification
    Public Function OblanorCurveWithRegionClassify(ByVal nCurveId As Integer, ByVal nRegionId As Integer) As Integer
        ' As with the closed-curve classification, the kernel's integer code is passed through
        ' unchanged.
        If IntPtr.Size = 4 Then
            ' nCurveId comes first and nRegionId second, both in the public signature and in the
            ' declarations.
            Return OblanorCurveWithRegionClassify_32(nCurveId, nRegionId)
        Else
            Return OblanorCurveWithRegionClassify_64(nCurveId, nRegionId)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Arc Radius
    Public Function OblanorArcRadius(ByVal nId As Integer, ByRef dRad As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' dRad is written only by the native call and not reset here on failure.
            Return OblanorArcRadius_32(nId, dRad)
        Else
            Return OblanorArcRadius_64(nId, dRad)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Arc Center Angle
    Public Function OblanorArcAngCenter(ByVal nId As Integer, ByRef dAngDeg As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' dAngDeg is forwarded ByRef, and this wrapper does no unit conversion on it.
            Return OblanorArcAngCenter_32(nId, dAngDeg)
        Else
            Return OblanorArcAngCenter_64(nId, dAngDeg)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' DeltaN
    Public Function OblanorArcDeltaN(ByVal nId As Integer, ByRef dDeltaN As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' dDeltaN is a ByRef output, and the Boolean from the native call is returned
            ' unchanged.
            Return OblanorArcDeltaN_32(nId, dDeltaN)
        Else
            Return OblanorArcDeltaN_64(nId, dDeltaN)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Normal
    Public Function OblanorArcNormVersor(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
        If IntPtr.Size = 4 Then
            ' Vector output with a reference id, the same shape as OblanorCurveExtrusion.
            Return OblanorArcNormVersor_32(nId, nRefId, VtNorm)
        Else
            Return OblanorArcNormVersor_64(nId, nRefId, VtNorm)
        End If
    End Function
    Public Function OblanorArcNormVersor(ByVal nId As Integer, ByRef VtNorm As Vector3d) As Boolean
        ' Example: OblanorArcNormVersor(3, n) runs OblanorArcNormVersor(3, 3, n).
        Return OblanorArcNormVersor(nId, nId, VtNorm)
    End Function

    '------------------------------------------------------------------------------
    ' Copy the specified subcurve of the composite one
    Public Function OblanorCopyCompoSubCurve(ByVal nId As Integer, ByVal nSubCrvToCopy As Integer, ByVal nParentId As Integer) As Integer
        ' Returns the kernel's integer result as is. nParentId is forwarded untouched.
        If IntPtr.Size = 4 Then
            ' nSubCrvToCopy is forwarded without a range check, and the Integer from the native
            ' call is the only result.
            Return OblanorCopyCompoSubCurve_32(nId, nSubCrvToCopy, nParentId)
        Else
            Return OblanorCopyCompoSubCurve_64(nId, nSubCrvToCopy, nParentId)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Copy a range of parameters of the Curve
    Public Function OblanorCopyParamRange(ByVal nId As Integer, ByVal dUStart As Double, ByVal dUEnd As Double, ByVal nParentId As Integer) As Integer
        ' Returns the kernel's integer result as is. dUStart and dUEnd are forwarded without
        ' checking their order.
        If IntPtr.Size = 4 Then
            ' Both parameter bounds are Doubles passed by value, and the returned Integer comes
            ' straight from the native call.
            Return OblanorCopyParamRange_32(nId, dUStart, dUEnd, nParentId)
        Else
            Return OblanorCopyParamRange_64(nId, dUStart, dUEnd, nParentId)
        End If
    End Function

    '------------------------------------------------------------------------------
    '-- Show Functions for surfaces
    '-------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    '-- Surface Control Functions

    '------------------------------------------------------------------------------
    ' Surface Area
    Public Function OblanorSurfArea(ByVal nId As Integer, ByRef dArea As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' dArea is the only output. This wrapper does no check on nId.
            Return OblanorSurfArea_32(nId, dArea)
        Else
            Return OblanorSurfArea_64(nId, dArea)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Surface IsClosed
    Public Function OblanorSurfIsClosed(ByVal nId As Integer) As Boolean
        ' As with the curve test, False covers both an open surface and a failed query.
        If IntPtr.Size = 4 Then
            ' There is no output parameter, and the native Boolean is returned directly.
            Return OblanorSurfIsClosed_32(nId)
        Else
            Return OblanorSurfIsClosed_64(nId)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Surface Volume
    Public Function OblanorSurfVolume(ByVal nId As Integer, ByRef dVol As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' dVol is a ByRef output written by the native call and not reset here.
            Return OblanorSurfVolume_32(nId, dVol)
        Else
            Return OblanorSurfVolume_64(nId, dVol)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Flat Surface Normal
    Public Function OblanorSurfFrNormVersor(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
        If IntPtr.Size = 4 Then
            ' VtNorm is a ByRef output and is not reset when the result is False.
            Return OblanorSurfFrNormVersor_32(nId, nRefId, VtNorm)
        Else
            Return OblanorSurfFrNormVersor_64(nId, nRefId, VtNorm)
        End If
    End Function
    Public Function OblanorSurfFrNormVersor(ByVal nId As Integer, ByRef VtNorm As Vector3d) As Boolean
        ' Example: OblanorSurfFrNormVersor(8, n) runs OblanorSurfFrNormVersor(8, 8, n).
        Return OblanorSurfFrNormVersor(nId, nId, VtNorm)
    End Function

    '------------------------------------------------------------------------------
    ' Flat Surface Area
    Public Function OblanorSurfFrGrossArea(ByVal nId As Integer, ByRef dArea As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' dArea is the single ByRef output; the Boolean is passed through.
            Return OblanorSurfFrGrossArea_32(nId, dArea)
        Else
            Return OblanorSurfFrGrossArea_64(nId, dArea)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Flat Surface ChunkCount
    Public Function OblanorSurfFrChunkCount(ByVal nId As Integer) As Integer
        ' The count is the only result; no separate success flag comes back.
        If IntPtr.Size = 4 Then
            ' The Integer comes straight from the native call. This wrapper neither turns it into
            ' a Boolean nor clamps it.
            Return OblanorSurfFrChunkCount_32(nId)
        Else
            Return OblanorSurfFrChunkCount_64(nId)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Flat Surface ChunkSimpleClassify
    Public Function OblanorSurfFrChunkSimpleClassify(ByVal nId1 As Integer, ByVal nChunk1 As Integer, ByVal nId2 As Integer, ByVal nChunk2 As Integer, ByVal dToler As Double) As Integer
        ' The kernel's integer classification is passed through unchanged. Chunk indices are
        ' not checked here.
        If IntPtr.Size = 4 Then
            ' dToler is a Double passed by value. The id and chunk pairs keep the order nId1,
            ' nChunk1, nId2, nChunk2 in both declarations.
            Return OblanorSurfFrChunkSimpleClassify_32(nId1, nChunk1, nId2, nChunk2, dToler)
        Else
            Return OblanorSurfFrChunkSimpleClassify_64(nId1, nChunk1, nId2, nChunk2, dToler)
        End If
    End Function
    ''' <summary>
    ''' Example: OblanorSurfFrChunkSimpleClassify(1, 0, 2, 3) becomes
    ''' OblanorSurfFrChunkSimpleClassify(1, 0, 2, 3, 0.0), the literal 0 widened from Integer to
    ''' Double.
    ''' </summary>
    Public Function OblanorSurfFrChunkSimpleClassify(ByVal nId1 As Integer, ByVal nChunk1 As Integer, ByVal nId2 As Integer, ByVal nChunk2 As Integer) As Integer
        ' The shorthand passes a tolerance of 0, unlike the 0.001 used by the curve shape
        ' tests.
        Return OblanorSurfFrChunkSimpleClassify(nId1, nChunk1, nId2, nChunk2, 0)
    End Function

    '------------------------------------------------------------------------------
    ' Flat Surface ChunkCenter
    Public Function OblanorSurfFrChunkCenter(ByVal nId As Integer, ByVal nC As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
        ' nC selects the chunk and is forwarded unchecked. PtP and VtNorm are both ByRef outputs,
        ' and neither is reset on failure.
        If IntPtr.Size = 4 Then
            Return OblanorSurfFrChunkCenter_32(nId, nC, nRefId, PtP, VtNorm)
        Else
            Return OblanorSurfFrChunkCenter_64(nId, nC, nRefId, PtP, VtNorm)
        End If
    End Function
    Public Function OblanorSurfFrChunkCenter(ByVal nId As Integer, ByVal nC As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
        ' Example: OblanorSurfFrChunkCenter(5, 0, p, n) runs OblanorSurfFrChunkCenter(5, 0, 5, p,
        ' n).
        Return OblanorSurfFrChunkCenter(nId, nC, nId, PtP, VtNorm)
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Part Count
    Public Function OblanorSurfTmPartCount(ByVal nId As Integer) As Integer
        ' The count is the only result; no separate success flag comes back.
        If IntPtr.Size = 4 Then
            ' The count is the native Integer returned directly; no ByRef parameter is involved.
            Return OblanorSurfTmPartCount_32(nId)
        Else
            Return OblanorSurfTmPartCount_64(nId)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facet Count
    Public Function OblanorSurfTmFacetCount(ByVal nId As Integer) As Integer
        ' The count is the only result; no separate success flag comes back.
        If IntPtr.Size = 4 Then
            ' Same shape as the part count: one id in, one Integer out, nothing written back.
            Return OblanorSurfTmFacetCount_32(nId)
        Else
            Return OblanorSurfTmFacetCount_64(nId)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facet From Triangle
    Public Function OblanorSurfTmFacetFromTria(ByVal nId As Integer, ByVal nT As Integer) As Integer
        ' The kernel's integer result for triangle nT is returned unchanged. This wrapper does
        ' no range check on nT.
        If IntPtr.Size = 4 Then
            ' The Integer result comes back in one call with no output parameter.
            Return OblanorSurfTmFacetFromTria_32(nId, nT)
        Else
            Return OblanorSurfTmFacetFromTria_64(nId, nT)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Get Vertex
    Public Function OblanorSurfTmGetVertex(ByVal nId As Integer, ByVal nVert As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            ' nVert is an input here and is forwarded unchecked. PtP is the ByRef output and is
            ' not reset on failure.
            Return OblanorSurfTmGetVertex_32(nId, nVert, nRefId, PtP)
        Else
            Return OblanorSurfTmGetVertex_64(nId, nVert, nRefId, PtP)
        End If
    End Function
    ''' <summary>
    ''' Calls the entry points directly with nId as the reference id. The effect is the same as
    ''' going through the full overload.
    ''' </summary>
    Public Function OblanorSurfTmGetVertex(ByVal nId As Integer, ByVal nVert As Integer, ByRef PtP As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSurfTmGetVertex_32(nId, nVert, nId, PtP)
        Else
            Return OblanorSurfTmGetVertex_64(nId, nVert, nId, PtP)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Nearest Vertex
    Public Function OblanorSurfTmGetNearestVertex(ByVal nId As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef nVert As Integer, ByRef PtP As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            ' nVert is a ByRef output here, unlike in OblanorSurfTmGetVertex where it is an input.
            ' PtNear is ByRef and is passed on ByRef.
            Return OblanorSurfTmGetNearestVertex_32(nId, PtNear, nRefId, nVert, PtP)
        Else
            Return OblanorSurfTmGetNearestVertex_64(nId, PtNear, nRefId, nVert, PtP)
        End If
    End Function
    ''' <summary>
    ''' Calls the entry points directly with nId as the reference id. The effect is the same as
    ''' going through the full overload.
    ''' </summary>
    Public Function OblanorSurfTmGetNearestVertex(ByVal nId As Integer, ByRef PtNear As Point3d, ByRef nVert As Integer, ByRef PtP As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSurfTmGetNearestVertex_32(nId, PtNear, nId, nVert, PtP)
        Else
            Return OblanorSurfTmGetNearestVertex_64(nId, PtNear, nId, nVert, PtP)
        End If
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facet Nearest Vertex
    Public Function OblanorSurfTmFacetNearestEndPoint(ByVal nId As Integer, ByVal nF As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
        ' nF picks the facet, PtNear is a ByRef hint, the reference id follows, and PtP and VtNorm
        ' are the outputs, in this order in both declarations.
        If IntPtr.Size = 4 Then
            Return OblanorSurfTmFacetNearestEndPoint_32(nId, nF, PtNear, nRefId, PtP, VtNorm)
        Else
            Return OblanorSurfTmFacetNearestEndPoint_64(nId, nF, PtNear, nRefId, PtP, VtNorm)
        End If
    End Function
    Public Function OblanorSurfTmFacetNearestEndPoint(ByVal nId As Integer, ByVal nF As Integer, ByRef PtNear As Point3d, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
        ' Example: OblanorSurfTmFacetNearestEndPoint(2, 14, near, p, n) runs the full form with 2
        ' as the reference id.
        Return OblanorSurfTmFacetNearestEndPoint(nId, nF, PtNear, nId, PtP, VtNorm)
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facet Center
    Public Function OblanorSurfTmFacetCenter(ByVal nId As Integer, ByVal nF As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
        ' nF is forwarded unchecked. PtP and VtNorm are ByRef outputs that are not reset on
        ' failure.
        If IntPtr.Size = 4 Then
            Return OblanorSurfTmFacetCenter_32(nId, nF, nRefId, PtP, VtNorm)
        Else
            Return OblanorSurfTmFacetCenter_64(nId, nF, nRefId, PtP, VtNorm)
        End If
    End Function
    Public Function OblanorSurfTmFacetCenter(ByVal nId As Integer, ByVal nF As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
        ' For mesh 6 and facet 0 this becomes OblanorSurfTmFacetCenter(6, 0, 6, PtP, VtNorm).
        Return OblanorSurfTmFacetCenter(nId, nF, nId, PtP, VtNorm)
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facet Norm
    Public Function OblanorSurfTmFacetNormVersor(ByVal nId As Integer, ByVal nF As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
        ' VtNorm is the single output, written only by the native call.
        If IntPtr.Size = 4 Then
            Return OblanorSurfTmFacetNormVersor_32(nId, nF, nRefId, VtNorm)
        Else
            Return OblanorSurfTmFacetNormVersor_64(nId, nF, nRefId, VtNorm)
        End If
    End Function
    Public Function OblanorSurfTmFacetNormVersor(ByVal nId As Integer, ByVal nF As Integer, ByRef VtNorm As Vector3d) As Boolean
        ' Shorthand with nId in both the mesh slot and the reference slot.
        Return OblanorSurfTmFacetNormVersor(nId, nF, nId, VtNorm)
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facet Opposite Side
    Public Function OblanorSurfTmFacetOppositeSide(ByVal nId As Integer, ByVal nFacet As Integer, ByRef vtDir As Vector3d, ByVal nRefId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
        ' vtDir is ByRef in the public signature as well, so any write to it by the native call
        ' reaches the caller. ptP1 and ptP2 are the outputs.
        If IntPtr.Size = 4 Then
            Return OblanorSurfTmFacetOppositeSide_32(nId, nFacet, vtDir, nRefId, ptP1, ptP2)
        Else
            Return OblanorSurfTmFacetOppositeSide_64(nId, nFacet, vtDir, nRefId, ptP1, ptP2)
        End If
    End Function
    Public Function OblanorSurfTmFacetOppositeSide(ByVal nId As Integer, ByVal nFacet As Integer, ByRef vtDir As Vector3d, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
        ' The shorthand keeps vtDir ByRef and puts nId in the reference slot.
        Return OblanorSurfTmFacetOppositeSide(nId, nFacet, vtDir, nId, ptP1, ptP2)
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facets Adjacencies
    Public Function OblanorSurfTmFacetAdjacencies(ByVal nId As Integer, ByVal nF As Integer, ByRef vAdj As List(Of Integer)) As Boolean
        ' pAdj receives a pointer to memory allocated by the kernel, and nCnt receives the
        ' number of entries in it. Both are filled only by the native call below.
        Dim pAdj As IntPtr
        ' Local Integers start at 0 in Visual Basic, so nCnt stays 0 unless the native call writes
        ' a count.
        Dim nCnt As Integer
        ' bOk holds the native result so that the list can be emptied and filled after the bitness
        ' branch, on one shared path.
        Dim bOk As Boolean
        ' pAdj is an IntPtr and so already has the right width in each branch: 4 bytes in the
        ' 32-bit path and 8 in the 64-bit path.
        If IntPtr.Size = 4 Then
            bOk = OblanorSurfTmFacetAdjacencies_32(nId, nF, pAdj, nCnt)
        Else
            bOk = OblanorSurfTmFacetAdjacencies_64(nId, nF, pAdj, nCnt)
        End If
        ' The list is emptied before the success check. On a failed query or a zero count the
        ' caller gets an empty list, never stale entries from an earlier call. The caller must
        ' pass an existing list; Nothing fails here.
        vAdj.Clear()
        ' The buffer is read and released only when the query succeeded and reported at least
        ' one entry.
        If bOk And nCnt > 0 Then
            ' Reserving nCnt slots up front lets the loop add every entry without the list
            ' regrowing.
            vAdj.Capacity = nCnt
            ' With nCnt = 1 the loop runs once, for i = 0. The guard above ensures nCnt - 1 is
            ' never negative when the loop is reached.
            For i As Integer = 0 To nCnt - 1
                ' The native buffer is a packed array of 32-bit integers, so entry i starts at
                ' byte offset i * 4. With nCnt = 3 the reads are at offsets 0, 4 and 8; the
                ' stride must change if the element type ever changes.
                vAdj.Add(Marshal.ReadInt32(pAdj, i * 4))
            Next
            ' The buffer is released only after every entry has been copied into the list.
            ' Reading pAdj after this call would touch released memory, so any new use of it
            ' must come before this line.
            OblanorFreeMemory(pAdj)
        End If
        ' The result reflects only the kernel call. True with an empty list means the kernel
        ' reported zero adjacencies for the facet.
        Return bOk
    End Function

    '------------------------------------------------------------------------------
    ' Triangolated Mesh Facets Contact
    Public Function OblanorSurfTmFacetsContact(ByVal nId As Integer, ByVal nF1 As Integer, ByVal nF2 As Integer, ByVal nRefId As Integer, ByRef bAdjac As Boolean, ByRef PtP1 As Point3d, ByRef PtP2 As Point3d, ByRef dAng As Double) As Boolean
        ' Eight arguments go through in order. bAdjac crosses as a 4-byte Boolean, and PtP1, PtP2
        ' and dAng are outputs that are not reset on failure.
        If IntPtr.Size = 4 Then
            Return OblanorSurfTmFacetsContact_32(nId, nF1, nF2, nRefId, bAdjac, PtP1, PtP2, dAng)
        Else
            Return OblanorSurfTmFacetsContact_64(nId, nF1, nF2, nRefId, bAdjac, PtP1, PtP2, dAng)
        End If
    End Function
    Public Function OblanorSurfTmFacetsContact(ByVal nId As Integer, ByVal nF1 As Integer, ByVal nF2 As Integer, ByRef bAdjac As Boolean, ByRef PtP1 As Point3d, ByRef PtP2 As Point3d, ByRef dAng As Double) As Boolean
        ' Example: OblanorSurfTmFacetsContact(1, 4, 5, a, p1, p2, ang) runs the full form with 1
        ' as the reference id.
        Return OblanorSurfTmFacetsContact(nId, nF1, nF2, nId, bAdjac, PtP1, PtP2, dAng)
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorShearGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorShearGroup_32(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
    End Function
    ''' <summary>
    ''' DllImport binds this empty-bodied Private Function to the named entry point in the library
    ''' named by C_sDllEgn, with the calling convention in C_nCallConv. The body is never run as
    ''' managed code.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorStartPoint_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorEndPoint_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMidPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorMidPoint_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCenterPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCenterPoint_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCentroid", CallingConvention:=C_nCallConv)>
    Private Function OblanorCentroid_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAtParamPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorAtParamPoint_32(ByVal nId As Integer, ByVal dU As Double, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorNearPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorNearPoint_32(ByVal nId As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorIntersectionPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorIntersectionPoint_32(ByVal nId1 As Integer, ByVal nId2 As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorStartVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorStartVector_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorEndVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorEndVector_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMidVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorMidVector_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAtParamVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorAtParamVector_32(ByVal nId As Integer, ByVal dU As Double, ByVal nSide As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' The origin and three axes are all ByRef, and OblanorFrame assembles a Frame3d from them
    ''' after the call.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorFrame_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef ptO As Point3d, ByRef vtI As Vector3d, ByRef vtJ As Vector3d, ByRef vtK As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' dStart and dEnd are ByRef Doubles, so the native side receives their addresses.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveDomain", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveDomain_32(ByVal nId As Integer, ByRef dStart As Double, ByRef dEnd As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveLength", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveLength_32(ByVal nId As Integer, ByRef dLen As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveParamAtLength", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveParamAtLength_32(ByVal nId As Integer, ByVal dLen As Double, ByRef dU As Double) As Boolean
    End Function
    ''' <summary>
    ''' ptOn is ByRef here as well, so both public overloads pass a reference. In the short overload
    ''' it is a reference to that overload's own copy.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveLengthAtPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveLengthAtPoint_32(ByVal nId As Integer, ByRef ptOn As Point3d, ByVal dExtend As Double, ByRef dLen As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveIsClosed", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsClosed_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' bUseExtrusion is a ByVal Boolean with no MarshalAs, so it crosses as a 4-byte value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveIsFlat", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsFlat_32(ByVal nId As Integer, ByVal bUseExtrusion As Boolean, ByVal dToler As Double, ByRef VtN As Vector3d, ByRef dDist As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveIsACircle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsACircle_32(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtN As Vector3d, ByRef dRad As Double, ByRef bCCW As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveIsARectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsARectangle_32(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtL1 As Vector3d, ByRef vtL2 As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveIsATrapezoid", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsATrapezoid_32(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtB1 As Vector3d, ByRef vtL1 As Vector3d, ByRef vtB2 As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveAreaXY", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveAreaXY_32(ByVal nId As Integer, ByRef dArea As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveArea_32(ByVal nId As Integer, ByRef VtN As Vector3d, ByRef dDist As Double, ByRef dArea As Double) As Boolean
    End Function
    ''' <summary>
    ''' bStart is a ByRef Boolean, marshalled by default as a 4-byte value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveNearestExtremityToPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveNearestExtremityToPoint_32(ByVal nId As Integer, ByRef ptP As Point3d, ByRef bStart As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveExtrusion_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtExtr As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveThickness", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveThickness_32(ByVal nId As Integer, ByRef dThick As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveSelfIntersCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveSelfIntersCount_32(ByVal nId As Integer, ByRef nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Both public MinAreaRectangleXY overloads call this declaration; the short one supplies
    ''' locals for dDimX and dDimY and discards them.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveMinAreaRectangleXY", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveMinAreaRectangleXY_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef ptO As Point3d, ByRef vtI As Vector3d, ByRef vtJ As Vector3d, ByRef vtK As Vector3d, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
    End Function
    ''' <summary>
    ''' The Integer return is passed straight through by OblanorClosedCurveClassify.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorClosedCurveClassify", CallingConvention:=C_nCallConv)>
    Private Function OblanorClosedCurveClassify_32(ByVal nId1 As Integer, ByVal nId2 As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCurveWithRegionClassify", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveWithRegionClassify_32(ByVal nCurveId As Integer, ByVal nRegionId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorArcRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcRadius_32(ByVal nId As Integer, ByRef dRad As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorArcAngCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcAngCenter_32(ByVal nId As Integer, ByRef dAngDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorArcDeltaN", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcDeltaN_32(ByVal nId As Integer, ByRef dDeltaN As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorArcNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcNormVersor_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' nParentId is an Integer by value, 32 bits in either process.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCopyCompoSubCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorCopyCompoSubCurve_32(ByVal nId As Integer, ByVal nSubCrvToCopy As Integer, ByVal nParentId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCopyParamRange", CallingConvention:=C_nCallConv)>
    Private Function OblanorCopyParamRange_32(ByVal nId As Integer, ByVal dUStart As Double, ByVal dUEnd As Double, ByVal nParentId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfArea_32(ByVal nId As Integer, ByRef dArea As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfIsClosed", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfIsClosed_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfVolume", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfVolume_32(ByVal nId As Integer, ByRef dVol As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrNormVersor_32(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrGrossArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrGrossArea_32(ByVal nId As Integer, ByRef dArea As Double) As Boolean
    End Function
    ''' <summary>
    ''' The count returns as a plain Integer with no ByRef output.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrChunkCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrChunkCount_32(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrChunkSimpleClassify", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrChunkSimpleClassify_32(ByVal nId1 As Integer, ByVal nChunk1 As Integer, ByVal nId2 As Integer, ByVal nChunk2 As Integer, ByVal dToler As Double) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfFrChunkCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrChunkCenter_32(ByVal nId As Integer, ByVal nC As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmPartCount_32(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetCount_32(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetFromTria", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetFromTria_32(ByVal nId As Integer, ByVal nT As Integer) As Integer
    End Function
    ''' <summary>
    ''' nVert is passed by value here, and PtP is the only ByRef argument.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmGetVertex", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmGetVertex_32(ByVal nId As Integer, ByVal nVert As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' nVert is ByRef in this declaration, which is what lets OblanorSurfTmGetNearestVertex return
    ''' the vertex index.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmGetNearestVertex", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmGetNearestVertex_32(ByVal nId As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef nVert As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetNearestEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetNearestEndPoint_32(ByVal nId As Integer, ByVal nF As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetCenter_32(ByVal nId As Integer, ByVal nF As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetNormVersor_32(ByVal nId As Integer, ByVal nF As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' vtDir is ByRef, so the native side receives the caller's vector by reference.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetOppositeSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetOppositeSide_32(ByVal nId As Integer, ByVal nFacet As Integer, ByRef vtDir As Vector3d, ByVal nRefId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' pAdj is a ByRef IntPtr, so the native call writes a pointer back. In a 32-bit process IntPtr
    ''' is 4 bytes, matching this branch, while nCnt stays a 32-bit Integer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetAdjacencies", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetAdjacencies_32(ByVal nId As Integer, ByVal nF As Integer, ByRef pAdj As IntPtr, ByRef nCnt As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This is the last 32-bit declaration. Its eight parameters match the 64-bit one in type and
    ''' order.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSurfTmFacetsContact", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetsContact_32(ByVal nId As Integer, ByVal nF1 As Integer, ByVal nF2 As Integer, ByVal nRefId As Integer, ByRef bAdjac As Boolean, ByRef PtP1 As Point3d, ByRef PtP2 As Point3d, ByRef dAng As Double) As Boolean
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorShearGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorShearGroup_64(ByVal nId As Integer, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
    End Function
    ''' <summary>
    ''' Same as the 32-bit declaration except for the library constant C_sDllEgn64. The identical
    ''' EntryPoint strings let every public wrapper call either side with the same arguments.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorStartPoint_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorEndPoint_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMidPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorMidPoint_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCenterPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCenterPoint_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCentroid", CallingConvention:=C_nCallConv)>
    Private Function OblanorCentroid_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAtParamPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorAtParamPoint_64(ByVal nId As Integer, ByVal dU As Double, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorNearPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorNearPoint_64(ByVal nId As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorIntersectionPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorIntersectionPoint_64(ByVal nId1 As Integer, ByVal nId2 As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorStartVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorStartVector_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorEndVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorEndVector_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMidVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorMidVector_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAtParamVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorAtParamVector_64(ByVal nId As Integer, ByVal dU As Double, ByVal nSide As Integer, ByVal nRefId As Integer, ByRef VtV As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' Origin and three axes are ByRef, as in the 32-bit form, and OblanorFrame builds the Frame3d
    ''' from them.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorFrame_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef ptO As Point3d, ByRef vtI As Vector3d, ByRef vtJ As Vector3d, ByRef vtK As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveDomain", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveDomain_64(ByVal nId As Integer, ByRef dStart As Double, ByRef dEnd As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveLength", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveLength_64(ByVal nId As Integer, ByRef dLen As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveParamAtLength", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveParamAtLength_64(ByVal nId As Integer, ByVal dLen As Double, ByRef dU As Double) As Boolean
    End Function
    ''' <summary>
    ''' ptOn is ByRef, as in the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveLengthAtPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveLengthAtPoint_64(ByVal nId As Integer, ByRef ptOn As Point3d, ByVal dExtend As Double, ByRef dLen As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveIsClosed", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsClosed_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveIsFlat", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsFlat_64(ByVal nId As Integer, ByVal bUseExtrusion As Boolean, ByVal dToler As Double, ByRef VtN As Vector3d, ByRef dDist As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveIsACircle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsACircle_64(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtN As Vector3d, ByRef dRad As Double, ByRef bCCW As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveIsARectangle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsARectangle_64(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtL1 As Vector3d, ByRef vtL2 As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveIsATrapezoid", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveIsATrapezoid_64(ByVal nId As Integer, ByVal dToler As Double, ByRef ptP As Point3d, ByRef vtB1 As Vector3d, ByRef vtL1 As Vector3d, ByRef vtB2 As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveAreaXY", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveAreaXY_64(ByVal nId As Integer, ByRef dArea As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveArea_64(ByVal nId As Integer, ByRef VtN As Vector3d, ByRef dDist As Double, ByRef dArea As Double) As Boolean
    End Function
    ''' <summary>
    ''' bStart crosses as a 4-byte Boolean by the P/Invoke default, as in the 32-bit form.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveNearestExtremityToPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveNearestExtremityToPoint_64(ByVal nId As Integer, ByRef ptP As Point3d, ByRef bStart As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveExtrusion", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveExtrusion_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtExtr As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveThickness", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveThickness_64(ByVal nId As Integer, ByRef dThick As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveSelfIntersCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveSelfIntersCount_64(ByVal nId As Integer, ByRef nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The same eight parameters as the 32-bit declaration. Both public MinAreaRectangleXY
    ''' overloads reach this one in a 64-bit process.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveMinAreaRectangleXY", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveMinAreaRectangleXY_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef ptO As Point3d, ByRef vtI As Vector3d, ByRef vtJ As Vector3d, ByRef vtK As Vector3d, ByRef dDimX As Double, ByRef dDimY As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorClosedCurveClassify", CallingConvention:=C_nCallConv)>
    Private Function OblanorClosedCurveClassify_64(ByVal nId1 As Integer, ByVal nId2 As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCurveWithRegionClassify", CallingConvention:=C_nCallConv)>
    Private Function OblanorCurveWithRegionClassify_64(ByVal nCurveId As Integer, ByVal nRegionId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorArcRadius", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcRadius_64(ByVal nId As Integer, ByRef dRad As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorArcAngCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcAngCenter_64(ByVal nId As Integer, ByRef dAngDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorArcDeltaN", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcDeltaN_64(ByVal nId As Integer, ByRef dDeltaN As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorArcNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorArcNormVersor_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' The Integer return and arguments match the 32-bit declaration, so OblanorCopyCompoSubCurve
    ''' behaves the same in either process.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCopyCompoSubCurve", CallingConvention:=C_nCallConv)>
    Private Function OblanorCopyCompoSubCurve_64(ByVal nId As Integer, ByVal nSubCrvToCopy As Integer, ByVal nParentId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCopyParamRange", CallingConvention:=C_nCallConv)>
    Private Function OblanorCopyParamRange_64(ByVal nId As Integer, ByVal dUStart As Double, ByVal dUEnd As Double, ByVal nParentId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfArea_64(ByVal nId As Integer, ByRef dArea As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfIsClosed", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfIsClosed_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfVolume", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfVolume_64(ByVal nId As Integer, ByRef dVol As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrNormVersor_64(ByVal nId As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrGrossArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrGrossArea_64(ByVal nId As Integer, ByRef dArea As Double) As Boolean
    End Function
    ''' <summary>
    ''' Plain Integer count with no ByRef output, as in the 32-bit form.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrChunkCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrChunkCount_64(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrChunkSimpleClassify", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrChunkSimpleClassify_64(ByVal nId1 As Integer, ByVal nChunk1 As Integer, ByVal nId2 As Integer, ByVal nChunk2 As Integer, ByVal dToler As Double) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfFrChunkCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfFrChunkCenter_64(ByVal nId As Integer, ByVal nC As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmPartCount_64(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetCount_64(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetFromTria", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetFromTria_64(ByVal nId As Integer, ByVal nT As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmGetVertex", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmGetVertex_64(ByVal nId As Integer, ByVal nVert As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' nVert is ByRef here too, carrying the vertex index back.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmGetNearestVertex", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmGetNearestVertex_64(ByVal nId As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef nVert As Integer, ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetNearestEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetNearestEndPoint_64(ByVal nId As Integer, ByVal nF As Integer, ByRef PtNear As Point3d, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetCenter_64(ByVal nId As Integer, ByVal nF As Integer, ByVal nRefId As Integer, ByRef PtP As Point3d, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetNormVersor", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetNormVersor_64(ByVal nId As Integer, ByVal nF As Integer, ByVal nRefId As Integer, ByRef VtNorm As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetOppositeSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetOppositeSide_64(ByVal nId As Integer, ByVal nFacet As Integer, ByRef vtDir As Vector3d, ByVal nRefId As Integer, ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' In a 64-bit process pAdj is 8 bytes. The read offsets in OblanorSurfTmFacetAdjacencies stay
    ''' i * 4, because the entries are 32-bit whatever the pointer width.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetAdjacencies", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetAdjacencies_64(ByVal nId As Integer, ByVal nF As Integer, ByRef pAdj As IntPtr, ByRef nCnt As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This is the last 64-bit declaration. Its parameter list must stay identical to
    ''' OblanorSurfTmFacetsContact_32, since both are called with the same arguments.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSurfTmFacetsContact", CallingConvention:=C_nCallConv)>
    Private Function OblanorSurfTmFacetsContact_64(ByVal nId As Integer, ByVal nF1 As Integer, ByVal nF2 As Integer, ByVal nRefId As Integer, ByRef bAdjac As Boolean, ByRef PtP1 As Point3d, ByRef PtP2 As Point3d, ByRef dAng As Double) As Boolean
    End Function

End Module
