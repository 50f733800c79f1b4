' Wraps a native geometry and drawing-database library for managed callers, with one public
' function per native export. Each public function checks IntPtr.Size on every call and forwards
' its arguments to one of two private Declare bindings. Both bindings name the same exported entry
' point, one in the 32-bit library and one in the 64-bit library. Most results come back
' untouched. A few wrappers do more work: they copy a native buffer into a List or a String and
' then release it with OblanorFreeMemory, or they build a Frame3d or BBox3d from the points and
' axes the native call writes. Walk functions come as first, next, last and previous groups, and
' the id one call returns is the input the next step takes.
Option Explicit On
Imports System
Imports System.Runtime.InteropServices
Imports System.Security

Partial Public Module OblanorInterface

#Region " OblanorBrepArray2d "

#Region " OblanorExtractSurfTmTriaLoop "
    ''' <summary>
    ''' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so for the life of the process
    ''' the same branch runs every time. A Declare binding resolves its library only at its first
    ''' call, so a process only touches the library that matches its own bitness. The three ids go
    ''' through by value in the declared order, and the Int32 result is the native return with no
    ''' checking or translation.
    ''' </summary>
    Public Function OblanorExtractSurfTmTriaLoop(ByVal nId As Int32, ByVal nT As Int32, ByVal nDestGrpId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorExtractSurfTmTriaLoop_32(nId, nT, nDestGrpId)
        Else
            Return OblanorExtractSurfTmTriaLoop_64(nId, nT, nDestGrpId)
        End If
    End Function
    ''' <summary>
    ''' Both bindings carry the same Alias, so the one exported name is looked up in two different
    ''' libraries; the _32 and _64 suffixes only separate the managed names. A change to the
    ''' signature must be made to both lines and to the wrapper together, or the two bitnesses will
    ''' marshal different argument lists.
    ''' </summary>
    Private Declare Function OblanorExtractSurfTmTriaLoop_32 Lib "BelriZo32.dll" Alias "OblanorExtractSurfTmTriaLoop" (ByVal nId As Int32, ByVal nT As Int32, ByVal nDestGrpId As Int32) As Int32
    Private Declare Function OblanorExtractSurfTmTriaLoop_64 Lib "BelriZo64.dll" Alias "OblanorExtractSurfTmTriaLoop" (ByVal nId As Int32, ByVal nT As Int32, ByVal nDestGrpId As Int32) As Int32
#End Region

#Region " OblanorSurfTmToTriangles "
    ''' <summary>
    ''' nCount is ByRef in both the wrapper and the binding, so the native side writes the count
    ''' straight into the caller's variable. The wrapper never reads or resets it, so the caller
    ''' sees whatever value the native side leaves there, whichever Int32 is returned.
    ''' </summary>
    Public Function OblanorSurfTmToTriangles(ByVal nId As Int32, ByRef nCount As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmToTriangles_32(nId, nCount)
        Else
            Return OblanorSurfTmToTriangles_64(nId, nCount)
        End If
    End Function
    Private Declare Function OblanorSurfTmToTriangles_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmToTriangles" (ByVal nId As Int32, ByRef nCount As Int32) As Int32
    Private Declare Function OblanorSurfTmToTriangles_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmToTriangles" (ByVal nId As Int32, ByRef nCount As Int32) As Int32
#End Region

#Region " OblanorSurfTmRemoveFacet "
    ''' <summary>
    ''' nFacet is forwarded as a raw Int32 and is not checked against the surface's facet count on
    ''' this side. A bad index can only show up in the Int32 the native side returns.
    ''' </summary>
    Public Function OblanorSurfTmRemoveFacet(ByVal nId As Int32, ByVal nFacet As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmRemoveFacet_32(nId, nFacet)
        Else
            Return OblanorSurfTmRemoveFacet_64(nId, nFacet)
        End If
    End Function
    Private Declare Function OblanorSurfTmRemoveFacet_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmRemoveFacet" (ByVal nId As Int32, ByVal nFacet As Int32) As Int32
    Private Declare Function OblanorSurfTmRemoveFacet_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmRemoveFacet" (ByVal nId As Int32, ByVal nFacet As Int32) As Int32
#End Region

#Region " OblanorCutSurfTmPlane "
    ''' <summary>
    ''' PtOn and vtN are ByRef, so the native side gets references to the caller's structures rather
    ''' than values. When the caller passes an expression instead of a variable, VB passes a
    ''' temporary. The Boolean argument and the Boolean result use the default 4-byte Win32 BOOL
    ''' marshalling of Declare. nRefType defaults to GDB_RT.LOC here, and since the wrapper always
    ''' passes it explicitly, the Optional default on the bindings is never used from this path.
    ''' </summary>
    Public Function OblanorCutSurfTmPlane(ByVal nId As Int32, ByRef PtOn As Point3d, ByRef vtN As Vector3d, ByVal bSaveOnEq As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorCutSurfTmPlane_32(nId, PtOn, vtN, bSaveOnEq, nRefType)
        Else
            Return OblanorCutSurfTmPlane_64(nId, PtOn, vtN, bSaveOnEq, nRefType)
        End If
    End Function
    ''' <summary>
    ''' The Optional default in the binding repeats the wrapper's default. If one is changed alone,
    ''' direct callers of the binding inside this module would get a different reference type from
    ''' callers of the wrapper.
    ''' </summary>
    Private Declare Function OblanorCutSurfTmPlane_32 Lib "BelriZo32.dll" Alias "OblanorCutSurfTmPlane" (ByVal nId As Int32, ByRef PtOn As Point3d, ByRef vtN As Vector3d, ByVal bSaveOnEq As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
    Private Declare Function OblanorCutSurfTmPlane_64 Lib "BelriZo64.dll" Alias "OblanorCutSurfTmPlane" (ByVal nId As Int32, ByRef PtOn As Point3d, ByRef vtN As Vector3d, ByVal bSaveOnEq As Boolean, Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Boolean
#End Region


#Region " OblanorCutSurfTmClosedCurve "
    ''' <summary>
    ''' The surface id and the curve id are both plain Int32, so swapping them compiles without
    ''' warning. Neither is checked with OblanorExistsObj first, and a failed cut shows only as a
    ''' False return.
    ''' </summary>
    Public Function OblanorCutSurfTmClosedCurve(ByVal nSurfId As Int32, ByVal nCurveId As Int32, ByVal bSaveOnEq As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorCutSurfTmClosedCurve_32(nSurfId, nCurveId, bSaveOnEq)
        Else
            Return OblanorCutSurfTmClosedCurve_64(nSurfId, nCurveId, bSaveOnEq)
        End If
    End Function
    Private Declare Function OblanorCutSurfTmClosedCurve_32 Lib "BelriZo32.dll" Alias "OblanorCutSurfTmClosedCurve" (ByVal nSurfId As Int32, ByVal nCurveId As Int32, ByVal bSaveOnEq As Boolean) As Boolean
    Private Declare Function OblanorCutSurfTmClosedCurve_64 Lib "BelriZo64.dll" Alias "OblanorCutSurfTmClosedCurve" (ByVal nSurfId As Int32, ByVal nCurveId As Int32, ByVal bSaveOnEq As Boolean) As Boolean
#End Region


#Region " OblanorSurfTmAdd "
    ''' <summary>
    ''' Add, Subtract and Intersect share one argument shape: two surface ids and bTwoColors, which
    ''' defaults to False. They differ only in the exported entry point they bind to. The wrapper
    ''' returns the native Boolean as it comes.
    ''' </summary>
    Public Function OblanorSurfTmAdd(ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmAdd_32(nId1, nId2, bTwoColors)
        Else
            Return OblanorSurfTmAdd_64(nId1, nId2, bTwoColors)
        End If
    End Function
    Private Declare Function OblanorSurfTmAdd_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmAdd" (ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
    Private Declare Function OblanorSurfTmAdd_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmAdd" (ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
#End Region

#Region " OblanorSurfTmSubtract "
    ''' <summary>
    ''' nId1 and nId2 stay in their declared positions and are never reordered here, so any meaning
    ''' in their order is decided entirely by the caller's argument order.
    ''' </summary>
    Public Function OblanorSurfTmSubtract(ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmSubtract_32(nId1, nId2, bTwoColors)
        Else
            Return OblanorSurfTmSubtract_64(nId1, nId2, bTwoColors)
        End If
    End Function
    Private Declare Function OblanorSurfTmSubtract_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmSubtract" (ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
    Private Declare Function OblanorSurfTmSubtract_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmSubtract" (ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
#End Region

#Region " OblanorSurfTmIntersect "
    ''' <summary>
    ''' As with the other two Boolean operations, bTwoColors is sent even when the caller leaves it
    ''' out, with the wrapper's default of False filling it in.
    ''' </summary>
    Public Function OblanorSurfTmIntersect(ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmIntersect_32(nId1, nId2, bTwoColors)
        Else
            Return OblanorSurfTmIntersect_64(nId1, nId2, bTwoColors)
        End If
    End Function
    Private Declare Function OblanorSurfTmIntersect_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmIntersect" (ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
    Private Declare Function OblanorSurfTmIntersect_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmIntersect" (ByVal nId1 As Int32, ByVal nId2 As Int32, Optional ByVal bTwoColors As Boolean = False) As Boolean
#End Region

#Region " OblanorSurfTmSetFaceColor "
    ''' <summary>
    ''' nColor is a plain Int32 with no conversion on this side, so how a colour is packed into that
    ''' integer is agreed between the caller and the native side. nFacet is forwarded unchecked, as
    ''' in OblanorSurfTmRemoveFacet.
    ''' </summary>
    Public Function OblanorSurfTmSetFaceColor(ByVal nId As Int32, ByVal nFacet As Int32, ByVal nColor As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmSetFaceColor_32(nId, nFacet, nColor)
        Else
            Return OblanorSurfTmSetFaceColor_64(nId, nFacet, nColor)
        End If
    End Function
    Private Declare Function OblanorSurfTmSetFaceColor_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmSetFaceColor" (ByVal nId As Int32, ByVal nFacet As Int32, ByVal nColor As Int32) As Boolean
    Private Declare Function OblanorSurfTmSetFaceColor_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmSetFaceColor" (ByVal nId As Int32, ByVal nFacet As Int32, ByVal nColor As Int32) As Boolean
#End Region

#Region " OblanorSurfTmResetTwoColors "
    ''' <summary>
    ''' Takes only the surface id and returns the native Boolean; nothing on this side records which
    ''' surfaces were given two colours.
    ''' </summary>
    Public Function OblanorSurfTmResetTwoColors(ByVal nId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmResetTwoColors_32(nId)
        Else
            Return OblanorSurfTmResetTwoColors_64(nId)
        End If
    End Function
    Private Declare Function OblanorSurfTmResetTwoColors_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmResetTwoColors" (ByVal nId As Int32) As Boolean
    Private Declare Function OblanorSurfTmResetTwoColors_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmResetTwoColors" (ByVal nId As Int32) As Boolean
#End Region

#Region " OblanorSurfTmSplit "
    ''' <summary>
    ''' nSplitterId is the second positional Int32, and like nId it is not validated here. As in the
    ''' other count-returning wrappers, nCount is written by reference and the Int32 return is
    ''' passed back unchanged.
    ''' </summary>
    Public Function OblanorSurfTmSplit(ByVal nId As Int32, ByVal nSplitterId As Int32, ByRef nCount As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmSplit_32(nId, nSplitterId, nCount)
        Else
            Return OblanorSurfTmSplit_64(nId, nSplitterId, nCount)
        End If
    End Function
    Private Declare Function OblanorSurfTmSplit_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmSplit" (ByVal nId As Int32, ByVal nSplitterId As Int32, ByRef nCount As Int32) As Int32
    Private Declare Function OblanorSurfTmSplit_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmSplit" (ByVal nId As Int32, ByVal nSplitterId As Int32, ByRef nCount As Int32) As Int32
#End Region

#Region " OblanorSurfTmCut "
    ''' <summary>
    ''' bInVsOut and bSaveOnEq are both Booleans marshalled as 4-byte BOOLs in this order. Swapping
    ''' them in a call or in a binding compiles silently but exchanges their meaning on the native
    ''' side.
    ''' </summary>
    Public Function OblanorSurfTmCut(ByVal nId As Int32, ByVal nSplitterId As Int32, ByVal bInVsOut As Boolean, ByVal bSaveOnEq As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfTmCut_32(nId, nSplitterId, bInVsOut, bSaveOnEq)
        Else
            Return OblanorSurfTmCut_64(nId, nSplitterId, bInVsOut, bSaveOnEq)
        End If
    End Function
    Private Declare Function OblanorSurfTmCut_32 Lib "BelriZo32.dll" Alias "OblanorSurfTmCut" (ByVal nId As Int32, ByVal nSplitterId As Int32, ByVal bInVsOut As Boolean, ByVal bSaveOnEq As Boolean) As Boolean
    Private Declare Function OblanorSurfTmCut_64 Lib "BelriZo64.dll" Alias "OblanorSurfTmCut" (ByVal nId As Int32, ByVal nSplitterId As Int32, ByVal bInVsOut As Boolean, ByVal bSaveOnEq As Boolean) As Boolean
#End Region

#Region " OblanorExtractSurfBezierLoops "
    ''' <summary>
    ''' Follows the same shape as OblanorExtractSurfTmTriaLoop, with a destination group id passed
    ''' by value, but it also writes a count through nCount. That count is left for the caller to
    ''' read.
    ''' </summary>
    Public Function OblanorExtractSurfBezierLoops(ByVal nId As Int32, ByVal nDestGrpId As Int32, ByRef nCount As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorExtractSurfBezierLoops_32(nId, nDestGrpId, nCount)
        Else
            Return OblanorExtractSurfBezierLoops_64(nId, nDestGrpId, nCount)
        End If
    End Function
    Private Declare Function OblanorExtractSurfBezierLoops_32 Lib "BelriZo32.dll" Alias "OblanorExtractSurfBezierLoops" (ByVal nId As Int32, ByVal nDestGrpId As Int32, ByRef nCount As Int32) As Int32
    Private Declare Function OblanorExtractSurfBezierLoops_64 Lib "BelriZo64.dll" Alias "OblanorExtractSurfBezierLoops" (ByVal nId As Int32, ByVal nDestGrpId As Int32, ByRef nCount As Int32) As Int32
#End Region


#Region " OblanorSurfBezierParamsFromPoint "
    ''' <summary>
    ''' ptOnSurf goes in by reference, and dU and dV are ByRef outputs. The wrapper does not reset
    ''' dU or dV before the call, so after a False return they hold whatever the native side left
    ''' there or whatever the caller had in them.
    ''' </summary>
    Public Function OblanorSurfBezierParamsFromPoint(ByVal nIdSurf As Int32, ByRef ptOnSurf As Point3d, ByVal nRefId As Int32, ByRef dU As Double, ByRef dV As Double) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfBezierParamsFromPoint_32(nIdSurf, ptOnSurf, nRefId, dU, dV)
        Else
            Return OblanorSurfBezierParamsFromPoint_64(nIdSurf, ptOnSurf, nRefId, dU, dV)
        End If
    End Function
    Private Declare Function OblanorSurfBezierParamsFromPoint_32 Lib "BelriZo32.dll" Alias "OblanorSurfBezierParamsFromPoint" (ByVal nIdSurf As Int32, ByRef ptOnSurf As Point3d, ByVal nRefId As Int32, ByRef dU As Double, ByRef dV As Double) As Boolean
    Private Declare Function OblanorSurfBezierParamsFromPoint_64 Lib "BelriZo64.dll" Alias "OblanorSurfBezierParamsFromPoint" (ByVal nIdSurf As Int32, ByRef ptOnSurf As Point3d, ByVal nRefId As Int32, ByRef dU As Double, ByRef dV As Double) As Boolean
#End Region

#Region " OblanorSurfBezierGetPointNrmD1 "
    ''' <summary>
    ''' All ten arguments are positional. dU and dV are both Double, nUsd and nVsd are both Int32,
    ''' and vtDerU and vtDerV are both Vector3d, so swapping either member of a pair in a call or a
    ''' binding compiles cleanly but mixes the two parameter directions. The four ByRef outputs come
    ''' in the order point, normal, U derivative, V derivative.
    ''' </summary>
    Public Function OblanorSurfBezierGetPointNrmD1(ByVal nIdSurf As Int32, ByVal dU As Double, ByVal dV As Double, ByVal nUsd As Int32, ByVal nVsd As Int32, ByVal nRefId As Int32, ByRef PtP As Point3d, ByRef vtNorm As Vector3d, ByRef vtDerU As Vector3d, ByRef vtDerV As Vector3d) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSurfBezierGetPointNrmD1_32(nIdSurf, dU, dV, nUsd, nVsd, nRefId, PtP, vtNorm, vtDerU, vtDerV)
        Else
            Return OblanorSurfBezierGetPointNrmD1_64(nIdSurf, dU, dV, nUsd, nVsd, nRefId, PtP, vtNorm, vtDerU, vtDerV)
        End If
    End Function
    Private Declare Function OblanorSurfBezierGetPointNrmD1_32 Lib "BelriZo32.dll" Alias "OblanorSurfBezierGetPointNrmD1" (ByVal nIdSurf As Int32, ByVal dU As Double, ByVal dV As Double, ByVal nUsd As Int32, ByVal nVsd As Int32, ByVal nRefId As Int32, ByRef PtP As Point3d, ByRef vtNorm As Vector3d, ByRef vtDerU As Vector3d, ByRef vtDerV As Vector3d) As Boolean
    Private Declare Function OblanorSurfBezierGetPointNrmD1_64 Lib "BelriZo64.dll" Alias "OblanorSurfBezierGetPointNrmD1" (ByVal nIdSurf As Int32, ByVal dU As Double, ByVal dV As Double, ByVal nUsd As Int32, ByVal nVsd As Int32, ByVal nRefId As Int32, ByRef PtP As Point3d, ByRef vtNorm As Vector3d, ByRef vtDerU As Vector3d, ByRef vtDerV As Vector3d) As Boolean
#End Region

#End Region


#Region " OblanorCompoVolume "

#Region " OblanorExplodeVolume "
    ''' <summary>
    ''' The Int32 return and the nCount written by reference are both handed back unchanged. Like
    ''' the other count outputs in this module, nCount is not initialised by the wrapper before the
    ''' call.
    ''' </summary>
    Public Function OblanorExplodeVolume(ByVal nId As Int32, ByRef nCount As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorExplodeVolume_32(nId, nCount)
        Else
            Return OblanorExplodeVolume_64(nId, nCount)
        End If
    End Function
    Private Declare Function OblanorExplodeVolume_32 Lib "BelriZo32.dll" Alias "OblanorExplodeVolume" (ByVal nId As Int32, ByRef nCount As Int32) As Int32
    Private Declare Function OblanorExplodeVolume_64 Lib "BelriZo64.dll" Alias "OblanorExplodeVolume" (ByVal nId As Int32, ByRef nCount As Int32) As Int32
#End Region

#End Region


#Region " OblanorGDB "

#Region " OblanorIsPart "
    ''' <summary>
    ''' Returns the native Boolean for one id. The part-based wrappers below, such as
    ''' OblanorGetFirstLayer and OblanorSelectPartObjs, do not check their part id, so this is the
    ''' way a caller can test an id first.
    ''' </summary>
    Public Function OblanorIsPart(ByVal nPartId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorIsPart_32(nPartId)
        Else
            Return OblanorIsPart_64(nPartId)
        End If
    End Function
    Private Declare Function OblanorIsPart_32 Lib "BelriZo32.dll" Alias "OblanorIsPart" (ByVal nPartId As Int32) As Boolean
    Private Declare Function OblanorIsPart_64 Lib "BelriZo64.dll" Alias "OblanorIsPart" (ByVal nPartId As Int32) As Boolean
#End Region

#Region " OblanorIsLayer "
    ''' <summary>
    ''' The layer counterpart of OblanorIsPart. The layer-based wrappers forward their ids
    ''' unchecked, so this is the check a caller can make before using one.
    ''' </summary>
    Public Function OblanorIsLayer(ByVal nLayerId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorIsLayer_32(nLayerId)
        Else
            Return OblanorIsLayer_64(nLayerId)
        End If
    End Function
    Private Declare Function OblanorIsLayer_32 Lib "BelriZo32.dll" Alias "OblanorIsLayer" (ByVal nLayerId As Int32) As Boolean
    Private Declare Function OblanorIsLayer_64 Lib "BelriZo64.dll" Alias "OblanorIsLayer" (ByVal nLayerId As Int32) As Boolean
#End Region

#Region " OblanorGetCurrPart "
    ''' <summary>
    ''' Takes no argument and keeps nothing on the managed side. Each call asks the native library
    ''' again, so the value is never cached here.
    ''' </summary>
    Public Function OblanorGetCurrPart() As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetCurrPart_32()
        Else
            Return OblanorGetCurrPart_64()
        End If
    End Function
    Private Declare Function OblanorGetCurrPart_32 Lib "BelriZo32.dll" Alias "OblanorGetCurrPart" () As Int32
    Private Declare Function OblanorGetCurrPart_64 Lib "BelriZo64.dll" Alias "OblanorGetCurrPart" () As Int32
#End Region

#Region " OblanorGetCurrLayer "
    ''' <summary>
    ''' Like OblanorGetCurrPart, this reads the value from the native library on every call with no
    ''' managed caching.
    ''' </summary>
    Public Function OblanorGetCurrLayer() As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetCurrLayer_32()
        Else
            Return OblanorGetCurrLayer_64()
        End If
    End Function
    Private Declare Function OblanorGetCurrLayer_32 Lib "BelriZo32.dll" Alias "OblanorGetCurrLayer" () As Int32
    Private Declare Function OblanorGetCurrLayer_64 Lib "BelriZo64.dll" Alias "OblanorGetCurrLayer" () As Int32
#End Region

#Region " OblanorSetCurrPartLayer "
    ''' <summary>
    ''' Both ids travel in a single call, so the part and the layer are handed over together rather
    ''' than through two separate setters.
    ''' </summary>
    Public Function OblanorSetCurrPartLayer(ByVal nPartId As Int32, ByVal nLayerId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSetCurrPartLayer_32(nPartId, nLayerId)
        Else
            Return OblanorSetCurrPartLayer_64(nPartId, nLayerId)
        End If
    End Function
    Private Declare Function OblanorSetCurrPartLayer_32 Lib "BelriZo32.dll" Alias "OblanorSetCurrPartLayer" (ByVal nPartId As Int32, ByVal nLayerId As Int32) As Boolean
    Private Declare Function OblanorSetCurrPartLayer_64 Lib "BelriZo64.dll" Alias "OblanorSetCurrPartLayer" (ByVal nPartId As Int32, ByVal nLayerId As Int32) As Boolean
#End Region

#Region " OblanorResetCurrPartLayer "
    ''' <summary>
    ''' Takes no arguments and returns the native Boolean; the wrapper keeps no copy of the part and
    ''' layer it replaces.
    ''' </summary>
    Public Function OblanorResetCurrPartLayer() As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorResetCurrPartLayer_32()
        Else
            Return OblanorResetCurrPartLayer_64()
        End If
    End Function
    Private Declare Function OblanorResetCurrPartLayer_32 Lib "BelriZo32.dll" Alias "OblanorResetCurrPartLayer" () As Boolean
    Private Declare Function OblanorResetCurrPartLayer_64 Lib "BelriZo64.dll" Alias "OblanorResetCurrPartLayer" () As Boolean
#End Region

#Region " OblanorGetPartCount "
    ''' <summary>
    ''' bOnlyVisible defaults to False here and on each part-walk function. Passing the same value
    ''' to this count and to OblanorGetFirstPart and OblanorGetNextPart keeps the count and the walk
    ''' on the same filter flag.
    ''' </summary>
    Public Function OblanorGetPartCount(Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetPartCount_32(bOnlyVisible)
        Else
            Return OblanorGetPartCount_64(bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetPartCount_32 Lib "BelriZo32.dll" Alias "OblanorGetPartCount" (Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetPartCount_64 Lib "BelriZo64.dll" Alias "OblanorGetPartCount" (Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetFirstPart "
    ''' <summary>
    ''' Begins a forward walk. The returned Int32 is the one a walk passes as nPartId to
    ''' OblanorGetNextPart, using the same bOnlyVisible each time.
    ''' </summary>
    Public Function OblanorGetFirstPart(Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstPart_32(bOnlyVisible)
        Else
            Return OblanorGetFirstPart_64(bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetFirstPart_32 Lib "BelriZo32.dll" Alias "OblanorGetFirstPart" (Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetFirstPart_64 Lib "BelriZo64.dll" Alias "OblanorGetFirstPart" (Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetNextPart "
    ''' <summary>
    ''' Steps from the given part id. The wrapper keeps no cursor, so the caller must feed each
    ''' returned id back in to move on.
    ''' </summary>
    Public Function OblanorGetNextPart(ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextPart_32(nPartId, bOnlyVisible)
        Else
            Return OblanorGetNextPart_64(nPartId, bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetNextPart_32 Lib "BelriZo32.dll" Alias "OblanorGetNextPart" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetNextPart_64 Lib "BelriZo64.dll" Alias "OblanorGetNextPart" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetLastPart "
    ''' <summary>
    ''' Begins a backward walk that mirrors OblanorGetFirstPart. The id it returns is stepped with
    ''' OblanorGetPrevPart.
    ''' </summary>
    Public Function OblanorGetLastPart(Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastPart_32(bOnlyVisible)
        Else
            Return OblanorGetLastPart_64(bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetLastPart_32 Lib "BelriZo32.dll" Alias "OblanorGetLastPart" (Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetLastPart_64 Lib "BelriZo64.dll" Alias "OblanorGetLastPart" (Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetPrevPart "
    ''' <summary>
    ''' The backward counterpart of OblanorGetNextPart. The position comes entirely from nPartId,
    ''' because nothing is remembered between calls.
    ''' </summary>
    Public Function OblanorGetPrevPart(ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetPrevPart_32(nPartId, bOnlyVisible)
        Else
            Return OblanorGetPrevPart_64(nPartId, bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetPrevPart_32 Lib "BelriZo32.dll" Alias "OblanorGetPrevPart" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetPrevPart_64 Lib "BelriZo64.dll" Alias "OblanorGetPrevPart" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetFirstLayer "
    ''' <summary>
    ''' The first layer is looked up from a part id, while OblanorGetNextLayer and
    ''' OblanorGetPrevLayer step from a layer id. The part is named only at the start of a layer
    ''' walk.
    ''' </summary>
    Public Function OblanorGetFirstLayer(ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstLayer_32(nPartId, bOnlyVisible)
        Else
            Return OblanorGetFirstLayer_64(nPartId, bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetFirstLayer_32 Lib "BelriZo32.dll" Alias "OblanorGetFirstLayer" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetFirstLayer_64 Lib "BelriZo64.dll" Alias "OblanorGetFirstLayer" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetNextLayer "
    ''' <summary>
    ''' Takes the layer id the previous step returned. bOnlyVisible should match the value given to
    ''' OblanorGetFirstLayer so the walk uses one filter throughout.
    ''' </summary>
    Public Function OblanorGetNextLayer(ByVal nLayerId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextLayer_32(nLayerId, bOnlyVisible)
        Else
            Return OblanorGetNextLayer_64(nLayerId, bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetNextLayer_32 Lib "BelriZo32.dll" Alias "OblanorGetNextLayer" (ByVal nLayerId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetNextLayer_64 Lib "BelriZo64.dll" Alias "OblanorGetNextLayer" (ByVal nLayerId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetLastLayer "
    ''' <summary>
    ''' Starts a backward layer walk from a part id, mirroring OblanorGetFirstLayer.
    ''' </summary>
    Public Function OblanorGetLastLayer(ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastLayer_32(nPartId, bOnlyVisible)
        Else
            ' VB identifiers are case-insensitive, so OblanorGetlastLayer_64 here and in its
            ' declaration name the same function. The native entry point comes from the Alias, not
            ' from this spelling.
            Return OblanorGetlastLayer_64(nPartId, bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetLastLayer_32 Lib "BelriZo32.dll" Alias "OblanorGetLastLayer" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetlastLayer_64 Lib "BelriZo64.dll" Alias "OblanorGetLastLayer" (ByVal nPartId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetPrevLayer "
    ''' <summary>
    ''' Steps backward from a layer id. Like the forward step, it carries no state between calls.
    ''' </summary>
    Public Function OblanorGetPrevLayer(ByVal nLayerId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetPrevLayer_32(nLayerId, bOnlyVisible)
        Else
            Return OblanorGetPrevLayer_64(nLayerId, bOnlyVisible)
        End If
    End Function
    Private Declare Function OblanorGetPrevLayer_32 Lib "BelriZo32.dll" Alias "OblanorGetPrevLayer" (ByVal nLayerId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
    Private Declare Function OblanorGetPrevLayer_64 Lib "BelriZo64.dll" Alias "OblanorGetPrevLayer" (ByVal nLayerId As Int32, Optional ByVal bOnlyVisible As Boolean = False) As Int32
#End Region

#Region " OblanorGetFirstGhostPart "
    ''' <summary>
    ''' Unlike the ordinary part walk, the ghost-part walk takes no visibility flag. It is stepped
    ''' with OblanorGetNextGhostPart, which has no previous counterpart in this module.
    ''' </summary>
    Public Function OblanorGetFirstGhostPart() As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstGhostPart_32()
        Else
            Return OblanorGetFirstGhostPart_64()
        End If
    End Function
    Private Declare Function OblanorGetFirstGhostPart_32 Lib "BelriZo32.dll" Alias "OblanorGetFirstGhostPart" () As Int32
    Private Declare Function OblanorGetFirstGhostPart_64 Lib "BelriZo64.dll" Alias "OblanorGetFirstGhostPart" () As Int32
#End Region

#Region " OblanorGetNextGhostPart "
    ''' <summary>
    ''' nGhostId is the value the previous ghost-walk call returned; the wrapper keeps no cursor.
    ''' </summary>
    Public Function OblanorGetNextGhostPart(ByVal nGhostId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextGhostPart_32(nGhostId)
        Else
            Return OblanorGetNextGhostPart_64(nGhostId)
        End If
    End Function
    Private Declare Function OblanorGetNextGhostPart_32 Lib "BelriZo32.dll" Alias "OblanorGetNextGhostPart" (ByVal nGhostId As Int32) As Int32
    Private Declare Function OblanorGetNextGhostPart_64 Lib "BelriZo64.dll" Alias "OblanorGetNextGhostPart" (ByVal nGhostId As Int32) As Int32
#End Region

#Region " OblanorEraseEmptyParts "
    ''' <summary>
    ''' Takes no argument, so it works on whatever the native library currently holds, and it
    ''' returns the native Boolean.
    ''' </summary>
    Public Function OblanorEraseEmptyParts() As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorEraseEmptyParts_32()
        Else
            Return OblanorEraseEmptyParts_64()
        End If
    End Function
    Private Declare Function OblanorEraseEmptyParts_32 Lib "BelriZo32.dll" Alias "OblanorEraseEmptyParts" () As Boolean
    Private Declare Function OblanorEraseEmptyParts_64 Lib "BelriZo64.dll" Alias "OblanorEraseEmptyParts" () As Boolean
#End Region

#Region " OblanorSelectPartObjs "
    ''' <summary>
    ''' Selection and deselection come as pairs for parts and for layers. Each wrapper forwards a
    ''' single id and returns the native Boolean without checking the id with OblanorIsPart or
    ''' OblanorIsLayer.
    ''' </summary>
    Public Function OblanorSelectPartObjs(ByVal nPartId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSelectPartObjs_32(nPartId)
        Else
            Return OblanorSelectPartObjs_64(nPartId)
        End If
    End Function
    Private Declare Function OblanorSelectPartObjs_32 Lib "BelriZo32.dll" Alias "OblanorSelectPartObjs" (ByVal nPartId As Int32) As Boolean
    Private Declare Function OblanorSelectPartObjs_64 Lib "BelriZo64.dll" Alias "OblanorSelectPartObjs" (ByVal nPartId As Int32) As Boolean
#End Region

#Region " OblanorDeselectPartObjs "
    ''' <summary>
    ''' Mirrors OblanorSelectPartObjs with the same single-id, Boolean-result shape.
    ''' </summary>
    Public Function OblanorDeselectPartObjs(ByVal nPartId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDeselectPartObjs_32(nPartId)
        Else
            Return OblanorDeselectPartObjs_64(nPartId)
        End If
    End Function
    Private Declare Function OblanorDeselectPartObjs_32 Lib "BelriZo32.dll" Alias "OblanorDeselectPartObjs" (ByVal nPartId As Int32) As Boolean
    Private Declare Function OblanorDeselectPartObjs_64 Lib "BelriZo64.dll" Alias "OblanorDeselectPartObjs" (ByVal nPartId As Int32) As Boolean
#End Region

#Region " OblanorSelectLayerObjs "
    ''' <summary>
    ''' The layer counterpart of OblanorSelectPartObjs. The layer id is forwarded unchecked.
    ''' </summary>
    Public Function OblanorSelectLayerObjs(ByVal nLayerId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSelectLayerObjs_32(nLayerId)
        Else
            Return OblanorSelectLayerObjs_64(nLayerId)
        End If
    End Function
    Private Declare Function OblanorSelectLayerObjs_32 Lib "BelriZo32.dll" Alias "OblanorSelectLayerObjs" (ByVal nLayerId As Int32) As Boolean
    Private Declare Function OblanorSelectLayerObjs_64 Lib "BelriZo64.dll" Alias "OblanorSelectLayerObjs" (ByVal nLayerId As Int32) As Boolean
#End Region

#Region " OblanorDeselectLayerObjs "
    ''' <summary>
    ''' Mirrors OblanorSelectLayerObjs.
    ''' </summary>
    Public Function OblanorDeselectLayerObjs(ByVal nLayerId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDeselectLayerObjs_32(nLayerId)
        Else
            Return OblanorDeselectLayerObjs_64(nLayerId)
        End If
    End Function
    Private Declare Function OblanorDeselectLayerObjs_32 Lib "BelriZo32.dll" Alias "OblanorDeselectLayerObjs" (ByVal nLayerId As Int32) As Boolean
    Private Declare Function OblanorDeselectLayerObjs_64 Lib "BelriZo64.dll" Alias "OblanorDeselectLayerObjs" (ByVal nLayerId As Int32) As Boolean
#End Region

#Region " OblanorSelectPathObjs"
    ''' <summary>
    ''' Unlike the part and layer selectors, this one starts from a single object id and takes
    ''' bHaltOnFork, which is marshalled as a 4-byte BOOL.
    ''' </summary>
    Public Function OblanorSelectPathObjs(ByVal nId As Int32, ByVal bHaltOnFork As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSelectPathObjs_32(nId, bHaltOnFork)
        Else
            Return OblanorSelectPathObjs_64(nId, bHaltOnFork)
        End If
    End Function
    Private Declare Function OblanorSelectPathObjs_32 Lib "BelriZo32.dll" Alias "OblanorSelectPathObjs" (ByVal nId As Int32, ByVal bHaltOnFork As Boolean) As Boolean
    Private Declare Function OblanorSelectPathObjs_64 Lib "BelriZo64.dll" Alias "OblanorSelectPathObjs" (ByVal nId As Int32, ByVal bHaltOnFork As Boolean) As Boolean
#End Region

#Region " OblanorDuploNew "
    ''' <summary>
    ''' Returns an Int32 derived from the source id, unchanged. OblanorDuploCount and
    ''' OblanorDuploList are keyed by that same source id.
    ''' </summary>
    Public Function OblanorDuploNew(ByVal nSouId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorDuploNew_32(nSouId)
        Else
            Return OblanorDuploNew_64(nSouId)
        End If
    End Function
    Private Declare Function OblanorDuploNew_32 Lib "BelriZo32.dll" Alias "OblanorDuploNew" (ByVal nSouId As Int32) As Int32
    Private Declare Function OblanorDuploNew_64 Lib "BelriZo64.dll" Alias "OblanorDuploNew" (ByVal nSouId As Int32) As Int32
#End Region

#Region " OblanorDuploCount "
    ''' <summary>
    ''' Unlike OblanorDuploNew, the Boolean return reports whether the call worked, and the count
    ''' itself arrives through nCount by reference.
    ''' </summary>
    Public Function OblanorDuploCount(ByVal nSouId As Int32, ByRef nCount As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDuploCount_32(nSouId, nCount)
        Else
            Return OblanorDuploCount_64(nSouId, nCount)
        End If
    End Function
    Private Declare Function OblanorDuploCount_32 Lib "BelriZo32.dll" Alias "OblanorDuploCount" (ByVal nSouId As Int32, ByRef nCount As Int32) As Boolean
    Private Declare Function OblanorDuploCount_64 Lib "BelriZo64.dll" Alias "OblanorDuploCount" (ByVal nSouId As Int32, ByRef nCount As Int32) As Boolean
#End Region

#Region " OblanorDuploList "
    ''' <summary>
    ''' ip and nCount are locals with no initialiser, so they start as IntPtr.Zero and 0. If the
    ''' native side writes neither, nCount stays 0 and nothing is read. vInd is ByRef but is never
    ''' replaced, so the caller's own list object gets the results and must not be Nothing, because
    ''' Clear is called on it every time.
    ''' </summary>
    Public Function OblanorDuploList(ByVal nSouId As Int32, ByRef vInd As List(Of Int32)) As Boolean
        Dim ip As IntPtr
        Dim nCount As Integer
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            bOk = OblanorDuploList_32(nSouId, ip, nCount)
        Else
            bOk = OblanorDuploList_64(nSouId, ip, nCount)
        End If
        ' The list is cleared before success is tested, so a failed call leaves it empty instead
        ' of holding entries from an earlier use.
        vInd.Clear()
        ' The buffer is read and released only when the call succeeded and reported at least one
        ' entry. With nCount = 0 the list stays empty and OblanorFreeMemory is not called.
        If (bOk And nCount > 0) Then
            ' Count is 0 right after Clear, so any positive nCount is an accepted capacity, and
            ' presetting it avoids regrowth while the loop adds entries.
            vInd.Capacity = nCount
            For i As Integer = 0 To nCount - 1
                ' Entries are read as 4-byte Int32 values placed back to back. For nCount = 3 the
                ' offsets are 0, 4 and 8, so bytes 0 through 11 are read. i * 4 is Integer
                ' arithmetic and stays in range while nCount is below 536,870,912.
                vInd.Add(Marshal.ReadInt32(ip, i * 4))
            Next
            ' The buffer belongs to the native library, so it goes back through OblanorFreeMemory
            ' only after every entry has been copied. ip must not be read after this line.
            OblanorFreeMemory(ip)
        End If
        ' bOk is returned as the native side gave it, so a successful call with nCount = 0 returns
        ' True with an empty list.
        Return bOk
    End Function
    Private Declare Function OblanorDuploList_32 Lib "BelriZo32.dll" Alias "OblanorDuploList" (ByVal nSouId As Int32, ByRef ip As IntPtr, ByRef nCount As Int32) As Boolean
    Private Declare Function OblanorDuploList_64 Lib "BelriZo64.dll" Alias "OblanorDuploList" (ByVal nSouId As Int32, ByRef ip As IntPtr, ByRef nCount As Int32) As Boolean
#End Region

#Region " OblanorDuploInRawCount "
    ''' <summary>
    ''' Same shape as OblanorDuploCount with its own entry point: the Boolean reports the call and
    ''' the count arrives through nCount.
    ''' </summary>
    Public Function OblanorDuploInRawCount(ByVal nSouId As Int32, ByRef nCount As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDuploInRawCount_32(nSouId, nCount)
        Else
            Return OblanorDuploInRawCount_64(nSouId, nCount)
        End If
    End Function
    Private Declare Function OblanorDuploInRawCount_32 Lib "BelriZo32.dll" Alias "OblanorDuploInRawCount" (ByVal nSouId As Int32, ByRef nCount As Int32) As Boolean
    Private Declare Function OblanorDuploInRawCount_64 Lib "BelriZo64.dll" Alias "OblanorDuploInRawCount" (ByVal nSouId As Int32, ByRef nCount As Int32) As Boolean
#End Region

#Region " OblanorDuploWithoutRawList "
    ''' <summary>
    ''' Uses the same buffer protocol as OblanorDuploList, but takes no source id. The list is
    ''' cleared after the call, and the native buffer is copied and freed only when the call
    ''' succeeds with a positive count.
    ''' </summary>
    Public Function OblanorDuploWithoutRawList(ByRef vInd As List(Of Int32)) As Boolean
        Dim ip As IntPtr
        Dim nCount As Integer
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            bOk = OblanorDuploWithoutRawList_32(ip, nCount)
        Else
            bOk = OblanorDuploWithoutRawList_64(ip, nCount)
        End If
        ' As in OblanorDuploList, vInd must already exist, and it is emptied whatever the outcome
        ' of the call.
        vInd.Clear()
        If (bOk And nCount > 0) Then
            vInd.Capacity = nCount
            For i As Integer = 0 To nCount - 1
                ' Each value is read at byte offset i * 4, so for nCount = 2 the offsets are 0 and
                ' 4, and the entries go into the list in buffer order.
                vInd.Add(Marshal.ReadInt32(ip, i * 4))
            Next
            OblanorFreeMemory(ip)
        End If
        Return bOk
    End Function
    Private Declare Function OblanorDuploWithoutRawList_32 Lib "BelriZo32.dll" Alias "OblanorDuploWithoutRawList" (ByRef ip As IntPtr, ByRef nCount As Int32) As Boolean
    Private Declare Function OblanorDuploWithoutRawList_64 Lib "BelriZo64.dll" Alias "OblanorDuploWithoutRawList" (ByRef ip As IntPtr, ByRef nCount As Int32) As Boolean
#End Region

#Region " OblanorDuploSetModified "
    ''' <summary>
    ''' Keyed by the source id, like OblanorDuploCount. It returns the native Boolean and keeps no
    ''' flag of its own here.
    ''' </summary>
    Public Function OblanorDuploSetModified(ByVal nSouId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDuploSetModified_32(nSouId)
        Else
            Return OblanorDuploSetModified_64(nSouId)
        End If
    End Function
    Private Declare Function OblanorDuploSetModified_32 Lib "BelriZo32.dll" Alias "OblanorDuploSetModified" (ByVal nSouId As Int32) As Boolean
    Private Declare Function OblanorDuploSetModified_64 Lib "BelriZo64.dll" Alias "OblanorDuploSetModified" (ByVal nSouId As Int32) As Boolean
#End Region

#Region " OblanorDuploGetModified "
    ''' <summary>
    ''' The Boolean return and bModif are two separate results. The return comes back as a value and
    ''' the flag is written through a 4-byte BOOL reference, so a caller should read bModif only
    ''' after checking the return.
    ''' </summary>
    Public Function OblanorDuploGetModified(ByVal nSouId As Int32, ByRef bModif As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDuploGetModified_32(nSouId, bModif)
        Else
            Return OblanorDuploGetModified_64(nSouId, bModif)
        End If
    End Function
    Private Declare Function OblanorDuploGetModified_32 Lib "BelriZo32.dll" Alias "OblanorDuploGetModified" (ByVal nSouId As Int32, ByRef bModif As Boolean) As Boolean
    Private Declare Function OblanorDuploGetModified_64 Lib "BelriZo64.dll" Alias "OblanorDuploGetModified" (ByVal nSouId As Int32, ByRef bModif As Boolean) As Boolean
#End Region

#Region " OblanorDuploSetLocked "
    ''' <summary>
    ''' nDupId is forwarded unchanged; the wrapper does not check it with OblanorIsDuplo first.
    ''' </summary>
    Public Function OblanorDuploSetLocked(ByVal nDupId As Int32) As Boolean
        ' The locking functions take nDupId, while OblanorDuploSetModified and OblanorDuploUpdate
        ' take nSouId. Both are plain Int32, so passing the wrong kind of id compiles.
        If (IntPtr.Size = 4) Then
            Return OblanorDuploSetLocked_32(nDupId)
        Else
            Return OblanorDuploSetLocked_64(nDupId)
        End If
    End Function
    Private Declare Function OblanorDuploSetLocked_32 Lib "BelriZo32.dll" Alias "OblanorDuploSetLocked" (ByVal nDupId As Int32) As Boolean
    Private Declare Function OblanorDuploSetLocked_64 Lib "BelriZo64.dll" Alias "OblanorDuploSetLocked" (ByVal nDupId As Int32) As Boolean
#End Region

#Region " OblanorDuploResetLocked "
    ''' <summary>
    ''' The counterpart of OblanorDuploSetLocked, with the same unchecked nDupId.
    ''' </summary>
    Public Function OblanorDuploResetLocked(ByVal nDupId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDuploResetLocked_32(nDupId)
        Else
            Return OblanorDuploResetLocked_64(nDupId)
        End If
    End Function
    Private Declare Function OblanorDuploResetLocked_32 Lib "BelriZo32.dll" Alias "OblanorDuploResetLocked" (ByVal nDupId As Int32) As Boolean
    Private Declare Function OblanorDuploResetLocked_64 Lib "BelriZo64.dll" Alias "OblanorDuploResetLocked" (ByVal nDupId As Int32) As Boolean
#End Region

#Region " OblanorDuploGetLocked "
    ''' <summary>
    ''' Like OblanorDuploGetModified, the lock flag comes through bLocked by reference and is
    ''' separate from the success result.
    ''' </summary>
    Public Function OblanorDuploGetLocked(ByVal nDupId As Int32, ByRef bLocked As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDuploGetLocked_32(nDupId, bLocked)
        Else
            Return OblanorDuploGetLocked_64(nDupId, bLocked)
        End If
    End Function
    Private Declare Function OblanorDuploGetLocked_32 Lib "BelriZo32.dll" Alias "OblanorDuploGetLocked" (ByVal nDupId As Int32, ByRef bLocked As Boolean) As Boolean
    Private Declare Function OblanorDuploGetLocked_64 Lib "BelriZo64.dll" Alias "OblanorDuploGetLocked" (ByVal nDupId As Int32, ByRef bLocked As Boolean) As Boolean
#End Region

#Region " OblanorDuploUpdate "
    ''' <summary>
    ''' Keyed by the source id, like OblanorDuploSetModified, and it returns the native Boolean
    ''' unchanged.
    ''' </summary>
    Public Function OblanorDuploUpdate(ByVal nSouId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorDuploUpdate_32(nSouId)
        Else
            Return OblanorDuploUpdate_64(nSouId)
        End If
    End Function
    Private Declare Function OblanorDuploUpdate_32 Lib "BelriZo32.dll" Alias "OblanorDuploUpdate" (ByVal nSouId As Int32) As Boolean
    Private Declare Function OblanorDuploUpdate_64 Lib "BelriZo64.dll" Alias "OblanorDuploUpdate" (ByVal nSouId As Int32) As Boolean
#End Region

#Region " OblanorIsDuplo "
    ''' <summary>
    ''' The only check in this group on the duplicate-id side. The lock functions and
    ''' OblanorDuploGetOriginal do not call it.
    ''' </summary>
    Public Function OblanorIsDuplo(ByVal nDupId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorIsDuplo_32(nDupId)
        Else
            Return OblanorIsDuplo_64(nDupId)
        End If
    End Function
    Private Declare Function OblanorIsDuplo_32 Lib "BelriZo32.dll" Alias "OblanorIsDuplo" (ByVal nDupId As Int32) As Boolean
    Private Declare Function OblanorIsDuplo_64 Lib "BelriZo64.dll" Alias "OblanorIsDuplo" (ByVal nDupId As Int32) As Boolean
#End Region

#Region " OblanorDuploGetOriginal "
    ''' <summary>
    ''' Maps a duplicate id back to an Int32 the native side chooses, and the wrapper does not check
    ''' that result with OblanorExistsObj.
    ''' </summary>
    Public Function OblanorDuploGetOriginal(ByVal nDupId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorDuploGetOriginal_32(nDupId)
        Else
            Return OblanorDuploGetOriginal_64(nDupId)
        End If
    End Function
    Private Declare Function OblanorDuploGetOriginal_32 Lib "BelriZo32.dll" Alias "OblanorDuploGetOriginal" (ByVal nDupId As Int32) As Int32
    Private Declare Function OblanorDuploGetOriginal_64 Lib "BelriZo64.dll" Alias "OblanorDuploGetOriginal" (ByVal nDupId As Int32) As Int32
#End Region

#Region " OblanorExistsObj "
    ''' <summary>
    ''' Returns the native Boolean for a single id. None of the other wrappers in this module call
    ''' it before forwarding an id.
    ''' </summary>
    Public Function OblanorExistsObj(ByVal nId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorExistsObj_32(nId)
        Else
            Return OblanorExistsObj_64(nId)
        End If
    End Function
    Private Declare Function OblanorExistsObj_32 Lib "BelriZo32.dll" Alias "OblanorExistsObj" (ByVal nId As Int32) As Boolean
    Private Declare Function OblanorExistsObj_64 Lib "BelriZo64.dll" Alias "OblanorExistsObj" (ByVal nId As Int32) As Boolean
#End Region

#Region " OblanorGetParent "
    ''' <summary>
    ''' The parent id is returned as the native side reports it; the wrapper does not check it with
    ''' OblanorExistsObj.
    ''' </summary>
    Public Function OblanorGetParent(ByVal nId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetParent_32(nId)
        Else
            Return OblanorGetParent_64(nId)
        End If
    End Function
    Private Declare Function OblanorGetParent_32 Lib "BelriZo32.dll" Alias "OblanorGetParent" (ByVal nId As Int32) As Int32
    Private Declare Function OblanorGetParent_64 Lib "BelriZo64.dll" Alias "OblanorGetParent" (ByVal nId As Int32) As Int32
#End Region

#Region " OblanorGetGlobFrame "
    ''' <summary>
    ''' The native side writes the origin and the three axes into locals, never into frGRef
    ''' directly. So a failed native call leaves frGRef exactly as the caller passed it in.
    ''' </summary>
    Public Function OblanorGetGlobFrame(ByVal nId As Int32, ByRef frGRef As Frame3d) As Boolean
        Dim orig As Point3d
        Dim vtX As Vector3d, vtY As Vector3d, vtZ As Vector3d
        Dim bRes As Boolean
        If (IntPtr.Size = 4) Then
            bRes = OblanorGetGlobFrame_32(nId, orig, vtX, vtY, vtZ)
        Else
            bRes = OblanorGetGlobFrame_64(nId, orig, vtX, vtY, vtZ)
        End If
        If (bRes = False) Then
            Return False
        End If
        ' The result is whatever Setup returns, so a successful native call can still end as False
        ' if Setup rejects the four values.
        Return frGRef.Setup(orig, vtX, vtY, vtZ)
    End Function
    Private Declare Function OblanorGetGlobFrame_32 Lib "BelriZo32.dll" Alias "OblanorGetGlobFrame" (ByVal nId As Int32, ByRef PtOrig As Point3d, ByRef VersX As Vector3d, ByRef VersY As Vector3d, ByRef VersZ As Vector3d) As Boolean
    Private Declare Function OblanorGetGlobFrame_64 Lib "BelriZo64.dll" Alias "OblanorGetGlobFrame" (ByVal nId As Int32, ByRef PtOrig As Point3d, ByRef VersX As Vector3d, ByRef VersY As Vector3d, ByRef VersZ As Vector3d) As Boolean
#End Region

#Region " OblanorGetGroupGlobFrame "
    ''' <summary>
    ''' Same steps as OblanorGetGlobFrame, keyed by a group id: the native values go into locals,
    ''' and frGRef changes only if the native call succeeds.
    ''' </summary>
    Public Function OblanorGetGroupGlobFrame(ByVal nGroupId As Int32, ByRef frGRef As Frame3d) As Boolean
        Dim orig As Point3d
        Dim vtX As Vector3d, vtY As Vector3d, vtZ As Vector3d
        Dim bRes As Boolean
        If (IntPtr.Size = 4) Then
            bRes = OblanorGetGroupGlobFrame_32(nGroupId, orig, vtX, vtY, vtZ)
        Else
            bRes = OblanorGetGroupGlobFrame_64(nGroupId, orig, vtX, vtY, vtZ)
        End If
        If (bRes = False) Then
            Return False
        End If
        ' As in OblanorGetGlobFrame, the result is whatever Setup returns.
        Return frGRef.Setup(orig, vtX, vtY, vtZ)
    End Function
    Private Declare Function OblanorGetGroupGlobFrame_32 Lib "BelriZo32.dll" Alias "OblanorGetGroupGlobFrame" (ByVal nGroupId As Int32, ByRef PtOrig As Point3d, ByRef VersX As Vector3d, ByRef VersY As Vector3d, ByRef VersZ As Vector3d) As Boolean
    Private Declare Function OblanorGetGroupGlobFrame_64 Lib "BelriZo64.dll" Alias "OblanorGetGroupGlobFrame" (ByVal nGroupId As Int32, ByRef PtOrig As Point3d, ByRef VersX As Vector3d, ByRef VersY As Vector3d, ByRef VersZ As Vector3d) As Boolean
#End Region

#Region " OblanorGetGroupObjs "
    ''' <summary>
    ''' Returns an Int32 for the group id, passed through without checking.
    ''' </summary>
    Public Function OblanorGetGroupObjs(ByVal nGroupId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetGroupObjs_32(nGroupId)
        Else
            Return OblanorGetGroupObjs_64(nGroupId)
        End If
    End Function
    Private Declare Function OblanorGetGroupObjs_32 Lib "BelriZo32.dll" Alias "OblanorGetGroupObjs" (ByVal nGroupId As Int32) As Int32
    Private Declare Function OblanorGetGroupObjs_64 Lib "BelriZo64.dll" Alias "OblanorGetGroupObjs" (ByVal nGroupId As Int32) As Int32
#End Region

#Region " OblanorGetFirstInGroup "
    ''' <summary>
    ''' Starts a forward walk over a group's members. OblanorGetNext then steps from a member id, so
    ''' the group id is needed only for this first call.
    ''' </summary>
    Public Function OblanorGetFirstInGroup(ByVal nGroupId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstInGroup_32(nGroupId)
        Else
            Return OblanorGetFirstInGroup_64(nGroupId)
        End If
    End Function
    Private Declare Function OblanorGetFirstInGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetFirstInGroup" (ByVal nGroupId As Int32) As Int32
    Private Declare Function OblanorGetFirstInGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetFirstInGroup" (ByVal nGroupId As Int32) As Int32
#End Region

#Region " OblanorGetNext "
    ''' <summary>
    ''' Takes any object id, not a group id, and keeps no cursor, so each step must be given the id
    ''' the previous step returned.
    ''' </summary>
    Public Function OblanorGetNext(ByVal nId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetNext_32(nId)
        Else
            Return OblanorGetNext_64(nId)
        End If
    End Function
    Private Declare Function OblanorGetNext_32 Lib "BelriZo32.dll" Alias "OblanorGetNext" (ByVal nId As Int32) As Int32
    Private Declare Function OblanorGetNext_64 Lib "BelriZo64.dll" Alias "OblanorGetNext" (ByVal nId As Int32) As Int32
#End Region

#Region " OblanorGetLastInGroup "
    ''' <summary>
    ''' Starts a backward member walk that mirrors OblanorGetFirstInGroup. It is stepped with
    ''' OblanorGetPrev.
    ''' </summary>
    Public Function OblanorGetLastInGroup(ByVal nGroupId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastInGroup_32(nGroupId)
        Else
            Return OblanorGetLastInGroup_64(nGroupId)
        End If
    End Function
    Private Declare Function OblanorGetLastInGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetLastInGroup" (ByVal nGroupId As Int32) As Int32
    Private Declare Function OblanorGetLastInGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetLastInGroup" (ByVal nGroupId As Int32) As Int32
#End Region

#Region " OblanorGetPrev "
    ''' <summary>
    ''' The backward counterpart of OblanorGetNext, with the position taken entirely from nId.
    ''' </summary>
    Public Function OblanorGetPrev(ByVal nId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetPrev_32(nId)
        Else
            Return OblanorGetPrev_64(nId)
        End If
    End Function
    Private Declare Function OblanorGetPrev_32 Lib "BelriZo32.dll" Alias "OblanorGetPrev" (ByVal nId As Int32) As Int32
    Private Declare Function OblanorGetPrev_64 Lib "BelriZo64.dll" Alias "OblanorGetPrev" (ByVal nId As Int32) As Int32
#End Region

#Region " OblanorGetFirstGroupInGroup "
    ''' <summary>
    ''' A walk that parallels OblanorGetFirstInGroup but has its own entry points. It starts from
    ''' the parent group id and continues with OblanorGetNextGroup.
    ''' </summary>
    Public Function OblanorGetFirstGroupInGroup(ByVal nGroupId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstGroupInGroup_32(nGroupId)
        Else
            Return OblanorGetFirstGroupInGroup_64(nGroupId)
        End If
    End Function
    Private Declare Function OblanorGetFirstGroupInGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetFirstGroupInGroup" (ByVal nGroupId As Int32) As Int32
    Private Declare Function OblanorGetFirstGroupInGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetFirstGroupInGroup" (ByVal nGroupId As Int32) As Int32
#End Region

#Region " OblanorGetNextGroup "
    ''' <summary>
    ''' Steps from the id of the previous group found. Like OblanorGetNext, it holds no state
    ''' between calls.
    ''' </summary>
    Public Function OblanorGetNextGroup(ByVal nId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextGroup_32(nId)
        Else
            Return OblanorGetNextGroup_64(nId)
        End If
    End Function
    Private Declare Function OblanorGetNextGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetNextGroup" (ByVal nId As Int32) As Int32
    Private Declare Function OblanorGetNextGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetNextGroup" (ByVal nId As Int32) As Int32
#End Region

#Region " OblanorGetLastGroupInGroup "
    ''' <summary>
    ''' Starts the backward group walk, which is stepped with OblanorGetPrevGroup.
    ''' </summary>
    Public Function OblanorGetLastGroupInGroup(ByVal nGroupId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastGroupInGroup_32(nGroupId)
        Else
            Return OblanorGetLastGroupInGroup_64(nGroupId)
        End If
    End Function
    Private Declare Function OblanorGetLastGroupInGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetLastGroupInGroup" (ByVal nGroupId As Int32) As Int32
    Private Declare Function OblanorGetLastGroupInGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetLastGroupInGroup" (ByVal nGroupId As Int32) As Int32
#End Region

#Region " OblanorGetPrevGroup "
    ''' <summary>
    ''' The backward counterpart of OblanorGetNextGroup.
    ''' </summary>
    Public Function OblanorGetPrevGroup(ByVal nId As Int32) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetPrevGroup_32(nId)
        Else
            Return OblanorGetPrevGroup_64(nId)
        End If
    End Function
    Private Declare Function OblanorGetPrevGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetPrevGroup" (ByVal nId As Int32) As Int32
    Private Declare Function OblanorGetPrevGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetPrevGroup" (ByVal nId As Int32) As Int32
#End Region

#Region " OblanorGetFirstNameInGroup "
    ''' <summary>
    ''' Declare without an Ansi, Unicode or Auto modifier marshals String as Ansi. sName is
    ''' therefore converted to the system ANSI code page before the call, and characters outside
    ''' that code page may not survive. Titles read by OblanorGetTitle come back as UTF-16.
    ''' </summary>
    Public Function OblanorGetFirstNameInGroup(ByVal nGroupId As Int32, ByVal sName As String) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstNameInGroup_32(nGroupId, sName)
        Else
            Return OblanorGetFirstNameInGroup_64(nGroupId, sName)
        End If
    End Function
    Private Declare Function OblanorGetFirstNameInGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetFirstNameInGroup" (ByVal nGroupId As Int32, ByVal sName As String) As Int32
    Private Declare Function OblanorGetFirstNameInGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetFirstNameInGroup" (ByVal nGroupId As Int32, ByVal sName As String) As Int32
#End Region

#Region " OblanorGetNextName "
    ''' <summary>
    ''' The search steps from nId and matches sName after the same Ansi conversion as
    ''' OblanorGetFirstNameInGroup.
    ''' </summary>
    Public Function OblanorGetNextName(ByVal nId As Int32, ByVal sName As String) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextName_32(nId, sName)
        Else
            Return OblanorGetNextName_64(nId, sName)
        End If
    End Function
    Private Declare Function OblanorGetNextName_32 Lib "BelriZo32.dll" Alias "OblanorGetNextName" (ByVal nId As Int32, ByVal sName As String) As Int32
    Private Declare Function OblanorGetNextName_64 Lib "BelriZo64.dll" Alias "OblanorGetNextName" (ByVal nId As Int32, ByVal sName As String) As Int32
#End Region

#Region " OblanorGetLastNameInGroup "
    ''' <summary>
    ''' Starts a backward name-filtered walk, and sName gets the same Ansi conversion as
    ''' OblanorGetFirstNameInGroup. Continue it with OblanorGetPrevName, passing the same sName.
    ''' </summary>
    Public Function OblanorGetLastNameInGroup(ByVal nGroupId As Int32, ByVal sName As String) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastNameInGroup_32(nGroupId, sName)
        Else
            Return OblanorGetLastNameInGroup_64(nGroupId, sName)
        End If
    End Function
    Private Declare Function OblanorGetLastNameInGroup_32 Lib "BelriZo32.dll" Alias "OblanorGetLastNameInGroup" (ByVal nGroupId As Int32, ByVal sName As String) As Int32
    Private Declare Function OblanorGetLastNameInGroup_64 Lib "BelriZo64.dll" Alias "OblanorGetLastNameInGroup" (ByVal nGroupId As Int32, ByVal sName As String) As Int32
#End Region

#Region " OblanorGetPrevName "
    ''' <summary>
    ''' Steps backward from nId. Since nothing is remembered between calls, the name filter must be
    ''' passed again on every step.
    ''' </summary>
    Public Function OblanorGetPrevName(ByVal nId As Int32, ByVal sName As String) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorGetPrevName_32(nId, sName)
        Else
            Return OblanorGetPrevName_64(nId, sName)
        End If
    End Function
    Private Declare Function OblanorGetPrevName_32 Lib "BelriZo32.dll" Alias "OblanorGetPrevName" (ByVal nId As Int32, ByVal sName As String) As Int32
    Private Declare Function OblanorGetPrevName_64 Lib "BelriZo64.dll" Alias "OblanorGetPrevName" (ByVal nId As Int32, ByVal sName As String) As Int32
#End Region


#Region " OblanorGetBBox "
    ''' <summary>
    ''' nFlag is a raw Int32 with no enum, so its meaning is agreed only between the caller and the
    ''' native side. PtMin and PtMax are written by reference and are not reset when the call fails.
    ''' </summary>
    Public Function OblanorGetBBox(ByVal nId As Int32, ByVal nFlag As Int32, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorGetBBox_32(nId, nFlag, PtMin, PtMax)
        Else
            Return OblanorGetBBox_64(nId, nFlag, PtMin, PtMax)
        End If
    End Function
    Private Declare Function OblanorGetBBox_32 Lib "BelriZo32.dll" Alias "OblanorGetBBox" (ByVal nId As Int32, ByVal nFlag As Int32, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
    Private Declare Function OblanorGetBBox_64 Lib "BelriZo64.dll" Alias "OblanorGetBBox" (ByVal nId As Int32, ByVal nFlag As Int32, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
#End Region

#Region " OblanorGetBBox "
    ''' <summary>
    ''' This overload and the Point3d one differ only in the type of the third argument. It reuses
    ''' the same private bindings rather than declaring new ones.
    ''' </summary>
    Public Function OblanorGetBBox(ByVal nId As Int32, ByVal nFlag As Int32, ByRef b3Box As BBox3d) As Boolean
        Dim PtMin As Point3d, PtMax As Point3d
        ' Setup runs before the native call, so on a False return b3Box is left in its reset state
        ' rather than holding a box from earlier use.
        b3Box.Setup()
        If (IntPtr.Size = 4) Then
            If (OblanorGetBBox_32(nId, nFlag, PtMin, PtMax) = False) Then
                Return False
            End If
        Else
            If (OblanorGetBBox_64(nId, nFlag, PtMin, PtMax) = False) Then
                Return False
            End If
        End If
        ' On success the box is built from exactly the two corners the native side returned, in
        ' min-then-max order.
        b3Box.Add(PtMin)
        b3Box.Add(PtMax)
        Return True
    End Function
#End Region

#Region " OblanorGetBBoxGlob "
    ''' <summary>
    ''' Same arguments as OblanorGetBBox, but bound to a separate native entry point.
    ''' </summary>
    Public Function OblanorGetBBoxGlob(ByVal nId As Int32, ByVal nFlag As Int32, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorGetBBoxGlob_32(nId, nFlag, PtMin, PtMax)
        Else
            Return OblanorGetBBoxGlob_64(nId, nFlag, PtMin, PtMax)
        End If
    End Function
    Private Declare Function OblanorGetBBoxGlob_32 Lib "BelriZo32.dll" Alias "OblanorGetBBoxGlob" (ByVal nId As Int32, ByVal nFlag As Int32, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
    Private Declare Function OblanorGetBBoxGlob_64 Lib "BelriZo64.dll" Alias "OblanorGetBBoxGlob" (ByVal nId As Int32, ByVal nFlag As Int32, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
#End Region

#Region " OblanorGetBBoxGlob "
    ''' <summary>
    ''' Same steps as the BBox3d overload of OblanorGetBBox: reset first, then fill from the two
    ''' corners only on success.
    ''' </summary>
    Public Function OblanorGetBBoxGlob(ByVal nId As Int32, ByVal nFlag As Int32, ByRef b3Box As BBox3d) As Boolean
        Dim PtMin As Point3d, PtMax As Point3d
        ' As in the OblanorGetBBox overload, the reset comes first, so a failed call never leaves
        ' an old box in b3Box.
        b3Box.Setup()
        If (IntPtr.Size = 4) Then
            If (OblanorGetBBoxGlob_32(nId, nFlag, PtMin, PtMax) = False) Then
                Return False
            End If
        Else
            If (OblanorGetBBoxGlob_64(nId, nFlag, PtMin, PtMax) = False) Then
                Return False
            End If
        End If
        b3Box.Add(PtMin)
        b3Box.Add(PtMax)
        Return True
    End Function
#End Region

#Region " OblanorGetBBoxRef "
    ''' <summary>
    ''' The frame's origin and its three axes are passed as four separate ByRef arguments in the
    ''' order Orig, VersX, VersY, VersZ, which must match the native parameter order. The frame is
    ''' not checked here before the call.
    ''' </summary>
    Public Function OblanorGetBBoxRef(ByVal nId As Int32, ByVal nFlag As Int32, ByRef frRef As Frame3d, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorGetBBoxRef_32(nId, nFlag, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), PtMin, PtMax)
        Else
            Return OblanorGetBBoxRef_64(nId, nFlag, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), PtMin, PtMax)
        End If
    End Function
    Private Declare Function OblanorGetBBoxRef_32 Lib "BelriZo32.dll" Alias "OblanorGetBBoxRef" (ByVal nId As Int32, ByVal nFlag As Int32, ByRef OrigR As Point3d, ByRef VersX As Vector3d, ByRef VersY As Vector3d, ByRef VersZ As Vector3d, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
    Private Declare Function OblanorGetBBoxRef_64 Lib "BelriZo64.dll" Alias "OblanorGetBBoxRef" (ByVal nId As Int32, ByVal nFlag As Int32, ByRef OrigR As Point3d, ByRef VersX As Vector3d, ByRef VersY As Vector3d, ByRef VersZ As Vector3d, ByRef PtMin As Point3d, ByRef PtMax As Point3d) As Boolean
#End Region

#Region " OblanorGetBBoxRef "
    ''' <summary>
    ''' Combines the frame arguments of the point overload with the reset-then-fill steps of the
    ''' BBox3d overloads. On failure b3Box stays in its reset state.
    ''' </summary>
    Public Function OblanorGetBBoxRef(ByVal nId As Int32, ByVal nFlag As Int32, ByRef frRef As Frame3d, ByRef b3Box As BBox3d) As Boolean
        Dim PtMin As Point3d, PtMax As Point3d
        b3Box.Setup()
        If (IntPtr.Size = 4) Then
            If (OblanorGetBBoxRef_32(nId, nFlag, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), PtMin, PtMax) = False) Then
                Return False
            End If
        Else
            If (OblanorGetBBoxRef_64(nId, nFlag, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), PtMin, PtMax) = False) Then
                Return False
            End If
        End If
        b3Box.Add(PtMin)
        b3Box.Add(PtMax)
        Return True
    End Function
#End Region

#Region " OblanorCopy "
    ''' <summary>
    ''' Returns an Int32 from the native side. nSonBeforeAfter defaults to GDB_POS.LAST_SON and is
    ''' sent as its underlying integer value, with nRefId saying which object that position is
    ''' relative to.
    ''' </summary>
    Public Function OblanorCopy(ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorCopy_32(nId, nRefId, nSonBeforeAfter)
        Else
            Return OblanorCopy_64(nId, nRefId, nSonBeforeAfter)
        End If
    End Function
    Private Declare Function OblanorCopy_32 Lib "BelriZo32.dll" Alias "OblanorCopy" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
    Private Declare Function OblanorCopy_64 Lib "BelriZo64.dll" Alias "OblanorCopy" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
#End Region

#Region " OblanorCopyEx "
    ''' <summary>
    ''' The four leading arguments are all Int32: source context, id, destination context and
    ''' reference id. Putting them in the wrong order compiles without warning.
    ''' </summary>
    Public Function OblanorCopyEx(ByVal nSouCtx As Int32, ByVal nId As Int32, ByVal nDestCtx As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorCopyEx_32(nSouCtx, nId, nDestCtx, nRefId, nSonBeforeAfter)
        Else
            Return OblanorCopyEx_64(nSouCtx, nId, nDestCtx, nRefId, nSonBeforeAfter)
        End If
    End Function
    Private Declare Function OblanorCopyEx_32 Lib "BelriZo32.dll" Alias "OblanorCopyEx" (ByVal nSouCtx As Int32, ByVal nId As Int32, ByVal nDestCtx As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
    Private Declare Function OblanorCopyEx_64 Lib "BelriZo64.dll" Alias "OblanorCopyEx" (ByVal nSouCtx As Int32, ByVal nId As Int32, ByVal nDestCtx As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
#End Region

#Region " OblanorCopyGlob "
    ''' <summary>
    ''' Same arguments and default as OblanorCopy, but bound to the separate OblanorCopyGlob entry
    ''' point.
    ''' </summary>
    Public Function OblanorCopyGlob(ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
        ' The placement enum is always passed explicitly, so the binding's own Optional default is
        ' never used from here.
        If (IntPtr.Size = 4) Then
            Return OblanorCopyGlob_32(nId, nRefId, nSonBeforeAfter)
        Else
            Return OblanorCopyGlob_64(nId, nRefId, nSonBeforeAfter)
        End If
    End Function
    Private Declare Function OblanorCopyGlob_32 Lib "BelriZo32.dll" Alias "OblanorCopyGlob" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
    Private Declare Function OblanorCopyGlob_64 Lib "BelriZo64.dll" Alias "OblanorCopyGlob" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
#End Region

#Region " OblanorCopyGlobEx "
    ''' <summary>
    ''' Combines the context arguments of OblanorCopyEx with the OblanorCopyGlob entry point. The
    ''' argument order is the same as OblanorCopyEx.
    ''' </summary>
    Public Function OblanorCopyGlobEx(ByVal nSouCtx As Int32, ByVal nId As Int32, ByVal nDestCtx As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
        If (IntPtr.Size = 4) Then
            Return OblanorCopyGlobEx_32(nSouCtx, nId, nDestCtx, nRefId, nSonBeforeAfter)
        Else
            Return OblanorCopyGlobEx_64(nSouCtx, nId, nDestCtx, nRefId, nSonBeforeAfter)
        End If
    End Function
    Private Declare Function OblanorCopyGlobEx_32 Lib "BelriZo32.dll" Alias "OblanorCopyGlobEx" (ByVal nSouCtx As Int32, ByVal nId As Int32, ByVal nDestCtx As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
    Private Declare Function OblanorCopyGlobEx_64 Lib "BelriZo64.dll" Alias "OblanorCopyGlobEx" (ByVal nSouCtx As Int32, ByVal nId As Int32, ByVal nDestCtx As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Int32
#End Region

#Region " OblanorRelocate "
    ''' <summary>
    ''' Takes the same arguments as OblanorCopy but returns a Boolean instead of an Int32, so the
    ''' moved object is identified only by the nId the caller already holds.
    ''' </summary>
    Public Function OblanorRelocate(ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorRelocate_32(nId, nRefId, nSonBeforeAfter)
        Else
            Return OblanorRelocate_64(nId, nRefId, nSonBeforeAfter)
        End If
    End Function
    Private Declare Function OblanorRelocate_32 Lib "BelriZo32.dll" Alias "OblanorRelocate" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Boolean
    Private Declare Function OblanorRelocate_64 Lib "BelriZo64.dll" Alias "OblanorRelocate" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Boolean
#End Region


#Region " OblanorRelocateGlob "
    ''' <summary>
    ''' Same arguments and default as OblanorRelocate, but bound to a separate native entry point.
    ''' </summary>
    Public Function OblanorRelocateGlob(ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorRelocateGlob_32(nId, nRefId, nSonBeforeAfter)
        Else
            Return OblanorRelocateGlob_64(nId, nRefId, nSonBeforeAfter)
        End If
    End Function
    Private Declare Function OblanorRelocateGlob_32 Lib "BelriZo32.dll" Alias "OblanorRelocateGlob" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Boolean
    Private Declare Function OblanorRelocateGlob_64 Lib "BelriZo64.dll" Alias "OblanorRelocateGlob" (ByVal nId As Int32, ByVal nRefId As Int32, Optional ByVal nSonBeforeAfter As GDB_POS = GDB_POS.LAST_SON) As Boolean
#End Region

#Region " OblanorGroupSwap "
    ''' <summary>
    ''' bSwapRef and bMark are adjacent Booleans marshalled as 4-byte BOOLs. Swapping them compiles
    ''' but exchanges their meaning.
    ''' </summary>
    Public Function OblanorGroupSwap(ByVal nId1 As Int32, ByVal nId2 As Int32, ByVal bSwapRef As Boolean, ByVal bMark As Boolean) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorGroupSwap_32(nId1, nId2, bSwapRef, bMark)
        Else
            Return OblanorGroupSwap_64(nId1, nId2, bSwapRef, bMark)
        End If
    End Function
    Private Declare Function OblanorGroupSwap_32 Lib "BelriZo32.dll" Alias "OblanorGroupSwap" (ByVal nId1 As Int32, ByVal nId2 As Int32, ByVal bSwapRef As Boolean, ByVal bMark As Boolean) As Boolean
    Private Declare Function OblanorGroupSwap_64 Lib "BelriZo64.dll" Alias "OblanorGroupSwap" (ByVal nId1 As Int32, ByVal nId2 As Int32, ByVal bSwapRef As Boolean, ByVal bMark As Boolean) As Boolean
#End Region

#Region " OblanorChangeId "
    ''' <summary>
    ''' Both ids are plain Int32, and the wrapper checks neither whether nId exists nor whether
    ''' nNewId is already in use.
    ''' </summary>
    Public Function OblanorChangeId(ByVal nId As Int32, ByVal nNewId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorChangeId_32(nId, nNewId)
        Else
            Return OblanorChangeId_64(nId, nNewId)
        End If
    End Function
    Private Declare Function OblanorChangeId_32 Lib "BelriZo32.dll" Alias "OblanorChangeId" (ByVal nId As Int32, ByVal nNewId As Int32) As Boolean
    Private Declare Function OblanorChangeId_64 Lib "BelriZo64.dll" Alias "OblanorChangeId" (ByVal nId As Int32, ByVal nNewId As Int32) As Boolean
#End Region

#Region " OblanorErase "
    ''' <summary>
    ''' Forwards a single id and returns the native Boolean. Ids a caller holds for the erased
    ''' object are not cleared here.
    ''' </summary>
    Public Function OblanorErase(ByVal nId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorErase_32(nId)
        Else
            Return OblanorErase_64(nId)
        End If
    End Function
    Private Declare Function OblanorErase_32 Lib "BelriZo32.dll" Alias "OblanorErase" (ByVal nId As Int32) As Boolean
    Private Declare Function OblanorErase_64 Lib "BelriZo64.dll" Alias "OblanorErase" (ByVal nId As Int32) As Boolean
#End Region

#Region " OblanorEmptyGroup "
    ''' <summary>
    ''' Same shape as OblanorErase, with its own entry point.
    ''' </summary>
    Public Function OblanorEmptyGroup(ByVal nId As Int32) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorEmptyGroup_32(nId)
        Else
            Return OblanorEmptyGroup_64(nId)
        End If
    End Function
    Private Declare Function OblanorEmptyGroup_32 Lib "BelriZo32.dll" Alias "OblanorEmptyGroup" (ByVal nId As Int32) As Boolean
    Private Declare Function OblanorEmptyGroup_64 Lib "BelriZo64.dll" Alias "OblanorEmptyGroup" (ByVal nId As Int32) As Boolean
#End Region

#Region " OblanorGetType "
    ''' <summary>
    ''' The native integer is returned as GDB_TY. A VB enum can hold any value of its underlying
    ''' type, so a value outside the named members still comes through unchanged.
    ''' </summary>
    Public Function OblanorGetType(ByVal nId As Int32) As GDB_TY
        If (IntPtr.Size = 4) Then
            Return OblanorGetType_32(nId)
        Else
            Return OblanorGetType_64(nId)
        End If
    End Function
    Private Declare Function OblanorGetType_32 Lib "BelriZo32.dll" Alias "OblanorGetType" (ByVal nId As Int32) As GDB_TY
    Private Declare Function OblanorGetType_64 Lib "BelriZo64.dll" Alias "OblanorGetType" (ByVal nId As Int32) As GDB_TY
#End Region

#Region " OblanorGetTitle "
    ''' <summary>
    ''' sTitle is always assigned, either to the decoded text or to String.Empty, so the caller
    ''' never keeps a stale title after a failed call. The pointer is freed only on success.
    ''' </summary>
    Public Function OblanorGetTitle(ByVal nId As Int32, ByRef sTitle As String) As Boolean
        Dim ip As IntPtr
        Dim bRes As Boolean
        If (IntPtr.Size = 4) Then
            bRes = OblanorGetTitle_32(nId, ip)
        Else
            bRes = OblanorGetTitle_64(nId, ip)
        End If
        If (bRes) Then
            ' PtrToStringUni reads UTF-16 characters up to the first null. If the call succeeded
            ' but wrote a zero pointer, the result is Nothing rather than an empty string.
            sTitle = Marshal.PtrToStringUni(ip)
            ' The buffer is released through the library's own OblanorFreeMemory, and ip must not
            ' be read after this.
            OblanorFreeMemory(ip)
        Else
            sTitle = String.Empty
        End If
        Return bRes
    End Function
    Private Declare Function OblanorGetTitle_32 Lib "BelriZo32.dll" Alias "OblanorGetTitle" (ByVal nId As Int32, ByRef ip As IntPtr) As Boolean
    Private Declare Function OblanorGetTitle_64 Lib "BelriZo64.dll" Alias "OblanorGetTitle" (ByVal nId As Int32, ByRef ip As IntPtr) As Boolean
#End Region

#End Region

End Module
