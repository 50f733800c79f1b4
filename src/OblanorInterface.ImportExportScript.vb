Option Strict On
Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

#Region "3D Direct Modeling"

#Region "IMPORT"

  ''' <summary>
  ''' Every public wrapper here picks its native entry point from IntPtr.Size: 4 bytes means a
  ''' 32-bit process and the _32 declarations, anything else the _64 ones. Only the declarations
  ''' matching the running process are ever called, so one assembly serves both builds of the
  ''' kernel.
  ''' </summary>
  Public Function OblanorImportPnt(sFilePath As String, Optional nFlag As Integer = 0) As Boolean
    ' nFlag is forwarded untouched, so omitting it sends the default 0. The Boolean handed back is
    ' exactly what the native entry point reports; this wrapper adds no check or logging of its
    ' own.
    If IntPtr.Size = 4 Then
      Return OblanorImportPnt_32(sFilePath, nFlag)
    Else
      ' The 64-bit branch passes the same arguments in the same order. The _32 and _64 declaration
      ' sets share entry-point names and differ only in the library constant, so any signature
      ' change must be made to both or one build will call the kernel wrongly.
      Return OblanorImportPnt_64(sFilePath, nFlag)
    End If
  End Function

  ''' <summary>
  ''' dScaleFactor has no default and is passed by value as a Double. No range check happens here,
  ''' so zero or negative factors reach the kernel exactly as given, and the kernel's Boolean is the
  ''' only report of success.
  ''' </summary>
  Public Function OblanorImportStl(sFilePath As String, dScaleFactor As Double) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorImportStl_32(sFilePath, dScaleFactor)
    Else
      Return OblanorImportStl_64(sFilePath, dScaleFactor)
    End If
  End Function

  ''' <summary>
  ''' This has the same shape as OblanorImportStl: a path plus a required scale factor. Nothing is
  ''' validated on this side, and the result comes straight from the kernel.
  ''' </summary>
  Public Function OblanorImportOff(sFilePath As String, dScaleFactor As Double) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorImportOff_32(sFilePath, dScaleFactor)
    Else
      Return OblanorImportOff_64(sFilePath, dScaleFactor)
    End If
  End Function

  ''' <summary>
  ''' This also takes a required scale factor. Like the other mesh importers, it performs no managed
  ''' work beyond choosing the 32-bit or 64-bit entry point.
  ''' </summary>
  Public Function OblanorImportPly(sFilePath As String, dScaleFactor As Double) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorImportPly_32(sFilePath, dScaleFactor)
    Else
      Return OblanorImportPly_64(sFilePath, dScaleFactor)
    End If
  End Function

  ''' <summary>
  ''' Unlike the STL, OFF and PLY importers, this one takes a flag instead of a scale factor. Its
  ''' default of 0 matches OblanorImportPnt.
  ''' </summary>
  Public Function OblanorImport3MF(sFilePath As String, Optional nFlag As Integer = 0) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorImport3MF_32(sFilePath, nFlag)
    Else
      Return OblanorImport3MF_64(sFilePath, nFlag)
    End If
  End Function

  ''' <summary>
  ''' The path is the only value that crosses to the kernel here. There is no flag, scale factor or
  ''' tolerance to set.
  ''' </summary>
  Public Function OblanorImport3dm(sFilePath As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorImport3dm_32(sFilePath)
    Else
      Return OblanorImport3dm_64(sFilePath)
    End If
  End Function

#End Region

#Region "ADVANCED IMPORT"

  ''' <summary>
  ''' No string crosses, so its declarations carry no CharSet. The answer comes straight from the
  ''' kernel and is not cached, so each call asks again.
  ''' </summary>
  Public Function OblanorAdvancedImportIsEnabled() As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorAdvancedImportIsEnabled_32()
    Else
      Return OblanorAdvancedImportIsEnabled_64()
    End If
  End Function

  ''' <summary>
  ''' The linear tolerance defaults to 0.05 when the caller gives none.
  ''' </summary>
  Public Function OblanorAdvancedImport(sFilePath As String,
                                    Optional dLinTol As Double = 0.05,
                                    Optional nFlag As Integer = 0) As Boolean
    ' dLinTol and nFlag pass through unchanged. Nothing here rejects a zero or negative tolerance,
    ' so any such value reaches the kernel as given.
    If IntPtr.Size = 4 Then
      Return OblanorAdvancedImport_32(sFilePath, dLinTol, nFlag)
    Else
      Return OblanorAdvancedImport_64(sFilePath, dLinTol, nFlag)
    End If
  End Function

#End Region

#Region "EXPORT"

  ''' <summary>
  ''' The default filter 393 is the same value every exporter in this region uses.
  ''' </summary>
  Public Function OblanorExportDxf(nId As Integer, sFilePath As String, Optional nFlag As Integer = 1,
                               Optional nFilter As Integer = 393) As Boolean
    ' nFlag defaults to 1 here, while the import flags default to 0. It comes before nFilter in
    ' the native argument list, so positional callers must keep that order.
    If IntPtr.Size = 4 Then
      Return OblanorExportDxf_32(nId, sFilePath, nFlag, nFilter)
    Else
      Return OblanorExportDxf_64(nId, sFilePath, nFlag, nFilter)
    End If
  End Function

  ''' <summary>
  ''' The native order is nId, path, filter. nId is forwarded as a plain Integer with no check that
  ''' it names anything.
  ''' </summary>
  Public Function OblanorExportStl(nId As Integer, sFilePath As String, Optional nFilter As Integer = 393) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorExportStl_32(nId, sFilePath, nFilter)
    Else
      Return OblanorExportStl_64(nId, sFilePath, nFilter)
    End If
  End Function

  ''' <summary>
  ''' This has the same three-argument shape as OblanorExportStl, and the filter defaults to 393
  ''' when omitted.
  ''' </summary>
  Public Function OblanorExport3MF(nId As Integer, sFilePath As String, Optional nFilter As Integer = 393) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorExport3MF_32(nId, sFilePath, nFilter)
    Else
      Return OblanorExport3MF_64(nId, sFilePath, nFilter)
    End If
  End Function

  ''' <summary>
  ''' This is identical in shape to the other single-filter exporters. Only the entry-point name
  ''' differs.
  ''' </summary>
  Public Function OblanorExport3dm(nId As Integer, sFilePath As String, Optional nFilter As Integer = 393) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorExport3dm_32(nId, sFilePath, nFilter)
    Else
      Return OblanorExport3dm_64(nId, sFilePath, nFilter)
    End If
  End Function

  ''' <summary>
  ''' The id, path and filter are forwarded as given. Success or failure is reported only through
  ''' the Boolean result.
  ''' </summary>
  Public Function OblanorExportSvg(nId As Integer, sFilePath As String, Optional nFilter As Integer = 393) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorExportSvg_32(nId, sFilePath, nFilter)
    Else
      Return OblanorExportSvg_64(nId, sFilePath, nFilter)
    End If
  End Function

  ''' <summary>
  ''' The directory crosses as a UTF-16 string. It is not checked for existence or for a trailing
  ''' separator on this side.
  ''' </summary>
  Public Function OblanorSetThreeJSLibDir(sThreeJSLibDir As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorSetThreeJSLibDir_32(sThreeJSLibDir)
    Else
      Return OblanorSetThreeJSLibDir_64(sThreeJSLibDir)
    End If
  End Function

  ''' <summary>
  ''' This has the same shape as the other exporters. The directory set through
  ''' OblanorSetThreeJSLibDir is not passed here, so any link between the two calls is kept by the
  ''' kernel.
  ''' </summary>
  Public Function OblanorExportThreeJS(nId As Integer, sFilePath As String, Optional nFilter As Integer = 393) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorExportThreeJS_32(nId, sFilePath, nFilter)
    Else
      Return OblanorExportThreeJS_64(nId, sFilePath, nFilter)
    End If
  End Function

#End Region

#End Region

#Region "BeamMgr"

  ''' <summary>
  ''' nFlag has no default here, so callers must always choose it explicitly. It crosses as a plain
  ''' Integer.
  ''' </summary>
  Public Function OblanorInitBeamMgr(nFlag As Integer) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorInitBeamMgr_32(nFlag)
    Else
      Return OblanorInitBeamMgr_64(nFlag)
    End If
  End Function

  ''' <summary>
  ''' This sends a new flag value without any of the part-related arguments. This module keeps no
  ''' copy of the value, so nothing on the managed side can report the current flag.
  ''' </summary>
  Public Function OblanorBeamSetFlag(nFlag As Integer) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamSetFlag_32(nFlag)
    Else
      Return OblanorBeamSetFlag_64(nFlag)
    End If
  End Function

  ''' <summary>
  ''' This returns an Integer id rather than a Boolean. The value comes straight from the kernel and
  ''' is not tested here, so callers must check it themselves before passing it to
  ''' OblanorBeamSetPart or the solid calls.
  ''' </summary>
  Public Function OblanorBeamCreatePart() As Integer
    If IntPtr.Size = 4 Then
      Return OblanorBeamCreatePart_32()
    Else
      Return OblanorBeamCreatePart_64()
    End If
  End Function

  ''' <summary>
  ''' This takes a part id, such as the one returned by OblanorBeamCreatePart. No managed state
  ''' changes, so the later part calls that take no id act on whatever part the kernel now holds.
  ''' </summary>
  Public Function OblanorBeamSetPart(nPartId As Integer) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamSetPart_32(nPartId)
    Else
      Return OblanorBeamSetPart_64(nPartId)
    End If
  End Function

  ''' <summary>
  ''' This takes no part id, so the part erased is the one selected on the kernel side, usually
  ''' through OblanorBeamSetPart or OblanorBeamCreatePart.
  ''' </summary>
  Public Function OblanorBeamErasePart() As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamErasePart_32()
    Else
      Return OblanorBeamErasePart_64()
    End If
  End Function

  ''' <summary>
  ''' Like OblanorBeamErasePart, this takes no id, so its target is chosen by earlier calls and not
  ''' by anything passed here.
  ''' </summary>
  Public Function OblanorBeamUpdatePart() As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamUpdatePart_32()
    Else
      Return OblanorBeamUpdatePart_64()
    End If
  End Function

  ''' <summary>
  ''' This acts on the part selected on the kernel side. The number is sent as an Integer with no
  ''' range check.
  ''' </summary>
  Public Function OblanorBeamSetPartProdNbr(nProdNbr As Integer) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamSetPartProdNbr_32(nProdNbr)
    Else
      Return OblanorBeamSetPartProdNbr_64(nProdNbr)
    End If
  End Function

  ''' <summary>
  ''' The name crosses as UTF-16, because the declarations set CharSet.Unicode.
  ''' </summary>
  Public Function OblanorBeamSetPartName(sName As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamSetPartName_32(sName)
    Else
      Return OblanorBeamSetPartName_64(sName)
    End If
  End Function

  ''' <summary>
  ''' The count is forwarded as given. Zero and negative values are not filtered here.
  ''' </summary>
  Public Function OblanorBeamSetPartCount(nCount As Integer) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamSetPartCount_32(nCount)
    Else
      Return OblanorBeamSetPartCount_64(nCount)
    End If
  End Function

  ''' <summary>
  ''' The argument order is length, height, width. OblanorBeamGetSideData returns length, width,
  ''' height, so copying values between the two by position silently swaps width and height.
  ''' </summary>
  Public Function OblanorBeamSetPartBox(dLength As Double, dHeight As Double, dWidth As Double,
                                    Optional bUpdate As Boolean = True) As Boolean
    ' bUpdate defaults to True, so a call that omits it asks the kernel to update at once. Pass
    ' False to batch several changes before OblanorBeamUpdatePart.
    If IntPtr.Size = 4 Then
      Return OblanorBeamSetPartBox_32(dLength, dHeight, dWidth, bUpdate)
    Else
      Return OblanorBeamSetPartBox_64(dLength, dHeight, dWidth, bUpdate)
    End If
  End Function

  ''' <summary>
  ''' A failed native call resets frFrame to the global frame and returns False. On success the
  ''' result is whatever Setup returns, so this can still be False when the kernel answered but
  ''' the four values do not form a valid frame. The length, width and height are written by the
  ''' native call directly, and nothing here resets them on failure.
  ''' </summary>
  Public Function OblanorBeamGetSideData(nSide As Integer, ByRef frFrame As Frame3d, ByRef dLength As Double,
                                     ByRef dWidth As Double, ByRef dHeight As Double) As Boolean
    Dim bRes As Boolean
    ' These locals start at their structure defaults and are filled by the native call through
    ' ByRef. On failure they are discarded unread.
    Dim ptOri As Point3d
    Dim vtLen, vtTkt, vtDir As Vector3d
    Dim bGot As Boolean
    ' The three dimensions are passed straight through the caller's ByRef variables, so the native
    ' side writes them in place whatever the outcome.
    If IntPtr.Size = 4 Then
      bGot = OblanorBeamGetSideData_32(nSide, ptOri, vtLen, vtTkt, vtDir, dLength, dWidth, dHeight)
    Else
      bGot = OblanorBeamGetSideData_64(nSide, ptOri, vtLen, vtTkt, vtDir, dLength, dWidth, dHeight)
    End If
    If Not bGot Then
      frFrame = Frame3d.GLOB()
      bRes = False
    Else
      ' Setup receives the origin and the three vectors in the order the kernel produced them. No
      ' normalisation or orthogonality check is done here first.
      bRes = frFrame.Setup(ptOri, vtLen, vtTkt, vtDir)
    End If
    Return bRes
  End Function

  ''' <summary>
  ''' This overload takes the same path as the one above but keeps only the frame. The side
  ''' dimensions are read into locals and dropped.
  ''' </summary>
  Public Function OblanorBeamGetSideData(nSide As Integer, ByRef frFrame As Frame3d) As Boolean
    Dim bRes As Boolean
    Dim ptOri As Point3d
    Dim vtLen, vtTkt, vtDir As Vector3d
    ' These three locals exist only because the native signature needs somewhere to write the
    ' dimensions. Their values never leave this method.
    Dim dLength, dWidth, dHeight As Double
    Dim bGot As Boolean
    If IntPtr.Size = 4 Then
      bGot = OblanorBeamGetSideData_32(nSide, ptOri, vtLen, vtTkt, vtDir, dLength, dWidth, dHeight)
    Else
      bGot = OblanorBeamGetSideData_64(nSide, ptOri, vtLen, vtTkt, vtDir, dLength, dWidth, dHeight)
    End If
    If Not bGot Then
      frFrame = Frame3d.GLOB()
      bRes = False
    Else
      ' This is the same frame construction as the longer overload, so a change to how the frame
      ' is built belongs in both overloads.
      bRes = frFrame.Setup(ptOri, vtLen, vtTkt, vtDir)
    End If
    Return bRes
  End Function

  ''' <summary>
  ''' This forwards a single display switch. The Boolean crosses as a four-byte value, like every
  ''' Boolean in these declarations.
  ''' </summary>
  Public Function OblanorBeamShowFacesName(bShow As Boolean) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamShowFacesName_32(bShow)
    Else
      Return OblanorBeamShowFacesName_64(bShow)
    End If
  End Function

  ''' <summary>
  ''' Both switches cross by value. bFromLeft is sent even when bShow is False.
  ''' </summary>
  Public Function OblanorBeamShowLoadingSide(bShow As Boolean, bFromLeft As Boolean) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamShowLoadingSide_32(bShow, bFromLeft)
    Else
      Return OblanorBeamShowLoadingSide_64(bShow, bFromLeft)
    End If
  End Function

  ''' <summary>
  ''' The reference frame crosses to the kernel as its origin and three axis vectors. The
  ''' parameter array crosses with its element count, so vPar must not be Nothing, and the count
  ''' sent always matches the array.
  ''' </summary>
  Public Function OblanorBeamAddProcess(nGroup As Integer, nProc As Integer, nSide As Integer, sDes As String,
                                    nProcId As Integer, ByRef frRef As Frame3d, vPar As Double(), sPar As String,
                                    vsUAtts As String(), nCrvId As Integer, nCrv2Id As Integer,
                                    Optional bUpdate As Boolean = True) As Integer
    ' User attributes are joined into one line-feed separated string. Nothing gives an empty
    ' string. The separator is added only once the text is non-empty, so leading empty entries
    ' disappear. {"", "b"} gives "b", while {"a", "", "b"} gives "a", LF, LF, "b". An attribute
    ' that itself contains a line feed cannot be told apart from two attributes.
    Dim sUAtts = ""
    If Not IsNothing(vsUAtts) Then
      ' Entries are appended in array order. A Nothing entry adds nothing, because VB string
      ' concatenation treats Nothing as empty.
      For Each sAtt In vsUAtts
        If sUAtts <> "" Then sUAtts += ControlChars.Lf
        sUAtts += sAtt
      Next
    End If
    ' frRef.Orig() and the VersX, VersY and VersZ results are function results, so VB passes
    ' temporaries to the ByRef native parameters. Anything the kernel writes through them never
    ' reaches frRef.
    If IntPtr.Size = 4 Then
      Return OblanorBeamAddProcess_32(nGroup, nProc, nSide, sDes, nProcId, frRef.Orig(), frRef.VersX(),
                                  frRef.VersY(), frRef.VersZ(), vPar.Count(), vPar, sPar, sUAtts, nCrvId,
                                  nCrv2Id, bUpdate)
    Else
      ' vPar.Count() is the Enumerable extension, which for an array equals its Length. An empty
      ' array sends 0 together with a pointer to no elements.
      Return OblanorBeamAddProcess_64(nGroup, nProc, nSide, sDes, nProcId, frRef.Orig(), frRef.VersX(),
                                  frRef.VersY(), frRef.VersZ(), vPar.Count(), vPar, sPar, sUAtts, nCrvId,
                                  nCrv2Id, bUpdate)
    End If
  End Function

  ''' <summary>
  ''' This packs its arguments the same way as OblanorBeamAddProcess, with nGeomId first to name
  ''' the process being replaced.
  ''' </summary>
  Public Function OblanorBeamModifyProcess(nGeomId As Integer, nGroup As Integer, nProc As Integer, nSide As Integer,
                                       sDes As String, nProcId As Integer, ByRef frRef As Frame3d, vPar As Double(),
                                       sPar As String, vsUAtts As String(), nCrvId As Integer, nCrv2Id As Integer,
                                       Optional bUpdate As Boolean = True) As Integer
    ' The joining here matches OblanorBeamAddProcess exactly. Change both together, or added
    ' and modified processes will encode their attributes differently.
    Dim sUAtts = ""
    ' The joined text is rebuilt from scratch on each call. Nothing from an earlier add or modify
    ' call is carried over.
    If Not IsNothing(vsUAtts) Then
      For Each sAtt In vsUAtts
        If sUAtts <> "" Then sUAtts += ControlChars.Lf
        sUAtts += sAtt
      Next
    End If
    ' The argument list is the AddProcess list with nGeomId in front. The Integer result is
    ' returned unchanged, as in OblanorBeamAddProcess.
    If IntPtr.Size = 4 Then
      Return OblanorBeamModifyProcess_32(nGeomId, nGroup, nProc, nSide, sDes, nProcId, frRef.Orig(), frRef.VersX(),
                                     frRef.VersY(), frRef.VersZ(), vPar.Count(), vPar, sPar, sUAtts, nCrvId, nCrv2Id,
                                     bUpdate)
    Else
      Return OblanorBeamModifyProcess_64(nGeomId, nGroup, nProc, nSide, sDes, nProcId, frRef.Orig(), frRef.VersX(),
                                     frRef.VersY(), frRef.VersZ(), vPar.Count(), vPar, sPar, sUAtts, nCrvId, nCrv2Id,
                                     bUpdate)
    End If
  End Function

  ''' <summary>
  ''' This takes the same nGeomId that OblanorBeamModifyProcess uses. bUpdate defaults to True, like
  ''' the other process calls.
  ''' </summary>
  Public Function OblanorBeamEraseProcess(nGeomId As Integer, Optional bUpdate As Boolean = True) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamEraseProcess_32(nGeomId, bUpdate)
    Else
      Return OblanorBeamEraseProcess_64(nGeomId, bUpdate)
    End If
  End Function

  ''' <summary>
  ''' bEnable and bUpdate both cross by value. Disabling and re-enabling go through the same entry
  ''' point, with only bEnable differing.
  ''' </summary>
  Public Function OblanorBeamEnableProcess(nGeomId As Integer, bEnable As Boolean, Optional bUpdate As Boolean = True) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamEnableProcess_32(nGeomId, bEnable, bUpdate)
    Else
      Return OblanorBeamEnableProcess_64(nGeomId, bEnable, bUpdate)
    End If
  End Function

  ''' <summary>
  ''' bRecalc defaults to False, so a call with only bShow sends False for it. Pass True to request
  ''' a recalculation explicitly.
  ''' </summary>
  Public Function OblanorBeamCalcAllSolids(bShow As Boolean, Optional bRecalc As Boolean = False) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamCalcAllSolids_32(bShow, bRecalc)
    Else
      Return OblanorBeamCalcAllSolids_64(bShow, bRecalc)
    End If
  End Function

  ''' <summary>
  ''' This differs from OblanorBeamCalcAllSolids in sending only the show switch, with no
  ''' recalculation flag.
  ''' </summary>
  Public Function OblanorBeamShowAllSolids(bShow As Boolean) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamShowAllSolids_32(bShow)
    Else
      Return OblanorBeamShowAllSolids_64(bShow)
    End If
  End Function

  ''' <summary>
  ''' This is the single-part version of OblanorBeamCalcAllSolids. Here bRecalc also defaults to
  ''' False.
  ''' </summary>
  Public Function OblanorBeamCalcSolid(nPartId As Integer, Optional bRecalc As Boolean = False) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamCalcSolid_32(nPartId, bRecalc)
    Else
      Return OblanorBeamCalcSolid_64(nPartId, bRecalc)
    End If
  End Function

  ''' <summary>
  ''' This returns the kernel's Integer for the part's solid without interpretation. The caller
  ''' decides how to treat the value.
  ''' </summary>
  Public Function OblanorBeamGetSolid(nPartId As Integer) As Integer
    If IntPtr.Size = 4 Then
      Return OblanorBeamGetSolid_32(nPartId)
    Else
      Return OblanorBeamGetSolid_64(nPartId)
    End If
  End Function

  ''' <summary>
  ''' bShow defaults to False here, so a call with only a part id sends False. That differs from the
  ''' Boolean-only calls above, where the switch is required.
  ''' </summary>
  Public Function OblanorBeamShowSolid(nPartId As Integer, Optional bShow As Boolean = False) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamShowSolid_32(nPartId, bShow)
    Else
      Return OblanorBeamShowSolid_64(nPartId, bShow)
    End If
  End Function

  ''' <summary>
  ''' The default of -1 is the same id that the parameterless OblanorBeamShowBuilding passes.
  ''' </summary>
  Public Function OblanorBeamGetBuildingIsOn(Optional nAssGrpId As Integer = -1) As Boolean
    ' nAssGrpId is forwarded as given. The default applies only when the argument is omitted.
    If IntPtr.Size = 4 Then
      Return OblanorBeamGetBuildingIsOn_32(nAssGrpId)
    Else
      Return OblanorBeamGetBuildingIsOn_64(nAssGrpId)
    End If
  End Function

  ''' <summary>
  ''' This overload requires the group id. The one below always sends -1 in its place.
  ''' </summary>
  Public Function OblanorBeamShowBuilding(nAssGrpId As Integer, Optional bShow As Boolean = False) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorBeamShowBuilding_32(nAssGrpId, bShow)
    Else
      Return OblanorBeamShowBuilding_64(nAssGrpId, bShow)
    End If
  End Function

  ''' <summary>
  ''' This overload always passes -1 as the assembly group id, matching the default of
  ''' OblanorBeamGetBuildingIsOn.
  ''' </summary>
  Public Function OblanorBeamShowBuilding(Optional bShow As Boolean = False) As Boolean
    ' Because both overloads take an optional Boolean, a call with a single Boolean argument
    ' resolves to this overload.
    If IntPtr.Size = 4 Then
      Return OblanorBeamShowBuilding_32(-1, bShow)
    Else
      Return OblanorBeamShowBuilding_64(-1, bShow)
    End If
  End Function

#End Region

#Region "Tsc command file"

  ''' <summary>
  ''' No arguments and no strings cross. The result is the kernel's Boolean as returned.
  ''' </summary>
  Public Function OblanorInitTscExec() As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorInitTscExec_32()
    Else
      Return OblanorInitTscExec_64()
    End If
  End Function

  ''' <summary>
  ''' The path crosses as UTF-16. Whether the file exists is left to the kernel to report through
  ''' the Boolean.
  ''' </summary>
  Public Function OblanorTscExecFile(sFilePath As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorTscExecFile_32(sFilePath)
    Else
      Return OblanorTscExecFile_64(sFilePath)
    End If
  End Function

  ''' <summary>
  ''' This runs one line of text, where OblanorTscExecFile runs a whole file. Both cross their text
  ''' the same way.
  ''' </summary>
  Public Function OblanorTscExecLine(sLine As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorTscExecLine_32(sLine)
    Else
      Return OblanorTscExecLine_64(sLine)
    End If
  End Function

#End Region

#Region "Lua Script"

  ''' <summary>
  ''' Only the variable name crosses. Later setters and getters in this region identify variables by
  ''' the same kind of name string.
  ''' </summary>
  Public Function OblanorLuaCreateGlobTable(sVar As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaCreateGlobTable_32(sVar)
    Else
      Return OblanorLuaCreateGlobTable_64(sVar)
    End If
  End Function

  ''' <summary>
  ''' The name crosses as UTF-16 and the value as a four-byte Boolean. The result reports only
  ''' whether the kernel accepted the assignment.
  ''' </summary>
  Public Function OblanorLuaSetGlobBoolVar(sVar As String, bVal As Boolean) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaSetGlobBoolVar_32(sVar, bVal)
    Else
      Return OblanorLuaSetGlobBoolVar_64(sVar, bVal)
    End If
  End Function

  ''' <summary>
  ''' The Integer value crosses by value with no conversion.
  ''' </summary>
  Public Function OblanorLuaSetGlobIntVar(sVar As String, nVal As Integer) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaSetGlobIntVar_32(sVar, nVal)
    Else
      Return OblanorLuaSetGlobIntVar_64(sVar, nVal)
    End If
  End Function

  ''' <summary>
  ''' The Double crosses unchanged. Its separate entry point keeps numbers distinct from integers on
  ''' the native side.
  ''' </summary>
  Public Function OblanorLuaSetGlobNumVar(sVar As String, dVal As Double) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaSetGlobNumVar_32(sVar, dVal)
    Else
      Return OblanorLuaSetGlobNumVar_64(sVar, dVal)
    End If
  End Function

  ''' <summary>
  ''' Both the name and the value cross as UTF-16 strings. The kernel does not take ownership of any
  ''' managed buffer.
  ''' </summary>
  Public Function OblanorLuaSetGlobStringVar(sVar As String, sVal As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaSetGlobStringVar_32(sVar, sVal)
    Else
      Return OblanorLuaSetGlobStringVar_64(sVar, sVal)
    End If
  End Function

  ''' <summary>
  ''' vtVal is ByVal in the wrapper but ByRef in the native declaration, so the kernel gets a
  ''' pointer to this wrapper's copy. The caller's vector cannot be changed through it.
  ''' </summary>
  Public Function OblanorLuaSetGlobVectorVar(sVar As String, vtVal As Vector3d) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaSetGlobVectorVar_32(sVar, vtVal)
    Else
      Return OblanorLuaSetGlobVectorVar_64(sVar, vtVal)
    End If
  End Function

  ''' <summary>
  ''' This works like OblanorLuaSetGlobVectorVar. The point is copied into the parameter, then
  ''' passed to the native side by reference.
  ''' </summary>
  Public Function OblanorLuaSetGlobPointVar(sVar As String, ptVal As Point3d) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaSetGlobPointVar_32(sVar, ptVal)
    Else
      Return OblanorLuaSetGlobPointVar_64(sVar, ptVal)
    End If
  End Function

  ''' <summary>
  ''' bVal is ByRef end to end, so the native side writes the caller's variable directly. Unlike the
  ''' string getters, this wrapper does not reset it when the result is False.
  ''' </summary>
  Public Function OblanorLuaGetGlobBoolVar(sVar As String, ByRef bVal As Boolean) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaGetGlobBoolVar_32(sVar, bVal)
    Else
      Return OblanorLuaGetGlobBoolVar_64(sVar, bVal)
    End If
  End Function

  ''' <summary>
  ''' This works like OblanorLuaGetGlobBoolVar. On a False result nVal keeps whatever the native
  ''' side left in it, and nothing here overwrites it.
  ''' </summary>
  Public Function OblanorLuaGetGlobIntVar(sVar As String, ByRef nVal As Integer) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaGetGlobIntVar_32(sVar, nVal)
    Else
      Return OblanorLuaGetGlobIntVar_64(sVar, nVal)
    End If
  End Function

  ''' <summary>
  ''' dVal is written in place by the native call. No default is applied on failure.
  ''' </summary>
  Public Function OblanorLuaGetGlobNumVar(sVar As String, ByRef dVal As Double) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaGetGlobNumVar_32(sVar, dVal)
    Else
      Return OblanorLuaGetGlobNumVar_64(sVar, dVal)
    End If
  End Function

  ''' <summary>
  ''' The kernel hands back a pointer to a UTF-16 buffer that it allocated. The text is copied
  ''' into a managed string first and the buffer is released afterwards. Reversing those two steps
  ''' would read freed memory.
  ''' </summary>
  Public Function OblanorLuaGetGlobStringVar(sVar As String, ByRef sVal As String) As Boolean
    Dim psVal As IntPtr
    Dim bRet As Boolean
    ' psVal is filled through ByRef. The wrapper never reads it unless bRet is True.
    If IntPtr.Size = 4 Then
      bRet = OblanorLuaGetGlobStringVar_32(sVar, psVal)
    Else
      bRet = OblanorLuaGetGlobStringVar_64(sVar, psVal)
    End If
    ' The pointer is read and freed only when the call reports success. On failure sVal becomes
    ' String.Empty, so callers never receive Nothing.
    If bRet Then
      ' PtrToStringUni reads up to the first null character, so the text ends at the first
      ' embedded null in the kernel's buffer.
      sVal = Marshal.PtrToStringUni(psVal)
      OblanorFreeMemory(psVal)
    Else
      sVal = String.Empty
    End If
    Return bRet
  End Function

  ''' <summary>
  ''' The vector is written straight into the caller's variable through ByRef. No reset happens here
  ''' on failure.
  ''' </summary>
  Public Function OblanorLuaGetGlobVectorVar(sVar As String, ByRef vtVal As Vector3d) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaGetGlobVectorVar_32(sVar, vtVal)
    Else
      Return OblanorLuaGetGlobVectorVar_64(sVar, vtVal)
    End If
  End Function

  ''' <summary>
  ''' This is the point counterpart of OblanorLuaGetGlobVectorVar and follows the same ByRef rule.
  ''' </summary>
  Public Function OblanorLuaGetGlobPointVar(sVar As String, ByRef ptVal As Point3d) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaGetGlobPointVar_32(sVar, ptVal)
    Else
      Return OblanorLuaGetGlobPointVar_64(sVar, ptVal)
    End If
  End Function

  ''' <summary>
  ''' Only the name crosses. Pair it with OblanorLuaCreateGlobTable or the setters when a variable
  ''' must be cleared before reuse.
  ''' </summary>
  Public Function OblanorLuaResetGlobVar(sVar As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaResetGlobVar_32(sVar)
    Else
      Return OblanorLuaResetGlobVar_64(sVar)
    End If
  End Function

  ''' <summary>
  ''' Callers can test a name with this before OblanorLuaCallFunction. Both take the function name
  ''' as a UTF-16 string.
  ''' </summary>
  Public Function OblanorLuaExistsFunction(sFun As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaExistsFunction_32(sFun)
    Else
      Return OblanorLuaExistsFunction_64(sFun)
    End If
  End Function

  ''' <summary>
  ''' Only the function name crosses, with no arguments or return values. Data must go through the
  ''' global-variable setters and getters before and after.
  ''' </summary>
  Public Function OblanorLuaCallFunction(sFun As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaCallFunction_32(sFun)
    Else
      Return OblanorLuaCallFunction_64(sFun)
    End If
  End Function

  ''' <summary>
  ''' The expression result comes back through dVal ByRef. As with the numeric getters, dVal is not
  ''' reset here when the result is False.
  ''' </summary>
  Public Function OblanorLuaEvalNumExpr(sLine As String, ByRef dVal As Double) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaEvalNumExpr_32(sLine, dVal)
    Else
      Return OblanorLuaEvalNumExpr_64(sLine, dVal)
    End If
  End Function

  ''' <summary>
  ''' This follows the same ownership rule as OblanorLuaGetGlobStringVar: copy the returned
  ''' UTF-16 buffer, then release it with OblanorFreeMemory. On failure the result is an empty
  ''' string.
  ''' </summary>
  Public Function OblanorLuaEvalStringExpr(sLine As String, ByRef sVal As String) As Boolean
    Dim psVal As IntPtr
    Dim bRet As Boolean
    If IntPtr.Size = 4 Then
      ' Only the expression text goes in. The result text comes back as a kernel pointer, not a
      ' managed string.
      bRet = OblanorLuaEvalStringExpr_32(sLine, psVal)
    Else
      bRet = OblanorLuaEvalStringExpr_64(sLine, psVal)
    End If
    ' If the copy were skipped, the freed buffer would be gone. If the free were skipped, the
    ' buffer would leak on every evaluation.
    If bRet Then
      sVal = Marshal.PtrToStringUni(psVal)
      OblanorFreeMemory(psVal)
    Else
      sVal = String.Empty
    End If
    Return bRet
  End Function

  ''' <summary>
  ''' This runs a single line of text. Any value it produces must be read back through the getters
  ''' or the Eval functions.
  ''' </summary>
  Public Function OblanorLuaExecLine(sLine As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaExecLine_32(sLine)
    Else
      Return OblanorLuaExecLine_64(sLine)
    End If
  End Function

  ''' <summary>
  ''' bLogInfo defaults to True and is the only option that crosses with the path.
  ''' </summary>
  Public Function OblanorLuaExecFile(sFilePath As String, Optional bLogInfo As Boolean = True) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaExecFile_32(sFilePath, bLogInfo)
    Else
      Return OblanorLuaExecFile_64(sFilePath, bLogInfo)
    End If
  End Function

  ''' <summary>
  ''' This takes a file path the same way OblanorLuaExecFile does, but without the logging switch.
  ''' </summary>
  Public Function OblanorLuaRequire(sFilePath As String) As Boolean
    If IntPtr.Size = 4 Then
      Return OblanorLuaRequire_32(sFilePath)
    Else
      Return OblanorLuaRequire_64(sFilePath)
    End If
  End Function

  ''' <summary>
  ''' The error text is returned through a kernel-owned buffer, handled the same way as the other
  ''' string getters. A False result leaves sError empty rather than Nothing.
  ''' </summary>
  Public Function OblanorLuaGetLastError(ByRef sError As String) As Boolean
    Dim psVal As IntPtr
    Dim bRet As Boolean
    ' No name or expression crosses here. The kernel alone decides which error text to hand back.
    If IntPtr.Size = 4 Then
      bRet = OblanorLuaGetLastError_32(psVal)
    Else
      bRet = OblanorLuaGetLastError_64(psVal)
    End If
    ' The buffer is released only after PtrToStringUni has copied it.
    If bRet Then
      sError = Marshal.PtrToStringUni(psVal)
      OblanorFreeMemory(psVal)
    Else
      sError = String.Empty
    End If
    Return bRet
  End Function

#End Region

#Region "Group and elementary entity creation"

  ''' <summary>
  ''' The frame crosses as origin plus X, Y and Z axis vectors. nRefType says which reference the
  ''' frame is expressed in and defaults to GDB_RT.LOC.
  ''' </summary>
  Public Function OblanorCreateGroup(nParentId As Integer, ByRef frRef As Frame3d,
                                 Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    ' As in OblanorBeamAddProcess, the four accessor results are temporaries passed by reference,
    ' so frRef itself is never written. The Integer result is returned unchecked.
    If IntPtr.Size = 4 Then
      Return OblanorCreateGroup_32(nParentId, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), nRefType)
    Else
      Return OblanorCreateGroup_64(nParentId, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), nRefType)
    End If
  End Function

  ''' <summary>
  ''' This overload places the group on an identity frame: origin with X_AX, Y_AX and Z_AX,
  ''' expressed in GDB_RT.LOC. It gives the same result as passing such a frame to the overload
  ''' above.
  ''' </summary>
  Public Function OblanorCreateGroup(nParentId As Integer) As Integer
    If IntPtr.Size = 4 Then
      ' The four identity values are built inline and passed as temporaries, so no Frame3d object
      ' is created for this call.
      Return OblanorCreateGroup_32(nParentId, Point3d.ORIG(), Vector3d.X_AX(), Vector3d.Y_AX(), Vector3d.Z_AX(),
                               GDB_RT.LOC)
    Else
      Return OblanorCreateGroup_64(nParentId, Point3d.ORIG(), Vector3d.X_AX(), Vector3d.Y_AX(), Vector3d.Z_AX(),
                               GDB_RT.LOC)
    End If
  End Function

  ''' <summary>
  ''' PtP is ByRef through to the native side, so the kernel receives the caller's own point storage
  ''' rather than a copy.
  ''' </summary>
  Public Function OblanorCreateGeoPoint(nParentId As Integer, ByRef PtP As Point3d,
                                    Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    If IntPtr.Size = 4 Then
      Return OblanorCreateGeoPoint_32(nParentId, PtP, nRefType)
    Else
      Return OblanorCreateGeoPoint_64(nParentId, PtP, nRefType)
    End If
  End Function

  ''' <summary>
  ''' The vector comes first, then its base point. Both cross by reference, and nRefType crosses as
  ''' the enum's underlying integer.
  ''' </summary>
  Public Function OblanorCreateGeoVector(nParentId As Integer, ByRef vtV As Vector3d, ByRef PtB As Point3d,
                                     Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    If IntPtr.Size = 4 Then
      Return OblanorCreateGeoVector_32(nParentId, vtV, PtB, nRefType)
    Else
      Return OblanorCreateGeoVector_64(nParentId, vtV, PtB, nRefType)
    End If
  End Function

  ''' <summary>
  ''' Like OblanorCreateGroup, the frame is split into origin and three axes before crossing to
  ''' the kernel.
  ''' </summary>
  Public Function OblanorCreateGeoFrame(nParentId As Integer, ByRef frRef As Frame3d,
                                    Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    If IntPtr.Size = 4 Then
      ' The argument list is identical to OblanorCreateGroup's, so the two can be switched by
      ' changing only the call.
      Return OblanorCreateGeoFrame_32(nParentId, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), nRefType)
    Else
      Return OblanorCreateGeoFrame_64(nParentId, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), nRefType)
    End If
  End Function

  ''' <summary>
  ''' Both end points cross ByRef in start-then-end order. The created entity's id is returned as
  ''' the kernel gives it.
  ''' </summary>
  Public Function OblanorCreateLine(nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d,
                                Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    If IntPtr.Size = 4 Then
      Return OblanorCreateLine_32(nParentId, PtStart, PtEnd, nRefType)
    Else
      Return OblanorCreateLine_64(nParentId, PtStart, PtEnd, nRefType)
    End If
  End Function

  ''' <summary>
  ''' Each end point carries its own SEP value and id alongside its coordinates, so start and end
  ''' are described independently.
  ''' </summary>
  Public Function OblanorCreateLineEx(nParentId As Integer, ByRef PtStart As Point3d, nSepS As SEP, nIdS As Integer,
                                  ByRef PtEnd As Point3d, nSepE As SEP, nIdE As Integer,
                                  Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    If IntPtr.Size = 4 Then
      ' The order is start point, SEP, id, then the end point's three values, then nRefType.
      ' Passing the pairs in the wrong order would silently swap the descriptions of the two ends.
      Return OblanorCreateLineEx_32(nParentId, PtStart, nSepS, nIdS, PtEnd, nSepE, nIdE, nRefType)
    Else
      Return OblanorCreateLineEx_64(nParentId, PtStart, nSepS, nIdS, PtEnd, nSepE, nIdE, nRefType)
    End If
  End Function

  ''' <summary>
  ''' The direction is given as an angle, dDirDeg, together with a length, instead of an end
  ''' point.
  ''' </summary>
  Public Function OblanorCreateLinePDL(nParentId As Integer, ByRef PtStart As Point3d, dDirDeg As Double, dLen As Double,
                                   Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    If IntPtr.Size = 4 Then
      ' dDirDeg crosses unchanged as a Double, with no conversion from degrees to radians on this
      ' side.
      Return OblanorCreateLinePDL_32(nParentId, PtStart, dDirDeg, dLen, nRefType)
    Else
      Return OblanorCreateLinePDL_64(nParentId, PtStart, dDirDeg, dLen, nRefType)
    End If
  End Function

  ''' <summary>
  ''' The direction is given as a vector, together with a separate length.
  ''' </summary>
  Public Function OblanorCreateLinePVL(nParentId As Integer, ByRef PtStart As Point3d, ByRef VtDir As Vector3d,
                                   dLen As Double, Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    If IntPtr.Size = 4 Then
      ' VtDir crosses ByRef and dLen by value. The wrapper neither normalises the vector nor
      ' checks that it is non-zero.
      Return OblanorCreateLinePVL_32(nParentId, PtStart, VtDir, dLen, nRefType)
    Else
      Return OblanorCreateLinePVL_64(nParentId, PtStart, VtDir, dLen, nRefType)
    End If
  End Function

  Public Function OblanorCreateCircle(nParentId As Integer, ByRef PtCen As Point3d, dRad As Double,
                                  Optional nRefType As GDB_RT = GDB_RT.LOC) As Integer
    ' The centre crosses ByRef and the radius by value. A zero or negative radius is not rejected
    ' here.
    If IntPtr.Size = 4 Then
      Return OblanorCreateCircle_32(nParentId, PtCen, dRad, nRefType)
    Else
      Return OblanorCreateCircle_64(nParentId, PtCen, dRad, nRefType)
    End If
  End Function

#End Region

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportPnt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportPnt_32(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' EntryPoint is needed because the managed name carries the _32 suffix. Without it, P/Invoke
    ''' would look for an export named OblanorImportStl_32.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportStl", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportStl_32(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportOff", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportOff_32(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportPly", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportPly_32(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode makes String parameters cross as null-terminated UTF-16. Declarations with
    ''' no string parameter leave CharSet unset.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImport3MF", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImport3MF_32(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImport3dm", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImport3dm_32(ByVal sFilePath As String) As Boolean
    End Function
    ''' <summary>
    ''' With no MarshalAs attribute, a Boolean return is read as a four-byte Win32 BOOL, so any
    ''' nonzero value becomes True.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAdvancedImportIsEnabled", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdvancedImportIsEnabled_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAdvancedImport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAdvancedImport_32(ByVal sFilePath As String, ByVal dLinTol As Double, ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Parameter order here must match the native export exactly. The wrapper passes nFlag before
    ''' nFilter to fit it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExportDxf", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportDxf_32(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFlag As Integer, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExportStl", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportStl_32(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExport3MF", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExport3MF_32(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExport3dm", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExport3dm_32(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExportSvg", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportSvg_32(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetThreeJSLibDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetThreeJSLibDir_32(ByVal sThreeJSLibDir As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExportThreeJS", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportThreeJS_32(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInitBeamMgr", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitBeamMgr_32(ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamSetFlag", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetFlag_32(ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This returns an Integer where most declarations return Boolean, so the wrapper hands back
    ''' the raw value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamCreatePart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamCreatePart_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamSetPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPart_32(ByVal nPartId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamErasePart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamErasePart_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamUpdatePart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamUpdatePart_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamSetPartProdNbr", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPartProdNbr_32(ByVal nProdNbr As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamSetPartName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorBeamSetPartName_32(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamSetPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPartCount_32(ByVal nCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The native export receives length, height, width in that order, which the wrapper preserves.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamSetPartBox", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPartBox_32(ByVal dLength As Double, ByVal dHeight As Double, ByVal dWidth As Double, ByVal bUpdate As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Each ByRef structure crosses as a pointer to the caller's storage, and each ByRef Double as
    ''' a pointer to a Double that the native side fills.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamGetSideData", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamGetSideData_32(ByVal nSide As Integer, ByRef ptOri As Point3d, ByRef vtLen As Vector3d, ByRef vtTkt As Vector3d, ByRef vtDir As Vector3d, ByRef dLength As Double, ByRef dWidth As Double, ByRef dHeight As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamShowFacesName", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowFacesName_32(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamShowLoadingSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowLoadingSide_32(ByVal bShow As Boolean, ByVal bFromLeft As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' A Double array passed ByVal crosses as a pointer to its first element. The native side
    ''' learns its length only from nVParCount, which is why the count comes just before it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamAddProcess", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorBeamAddProcess_32(ByVal nGroup As Integer, ByVal nProc As Integer, ByVal nSide As Integer, ByVal sDes As String, ByVal nProcId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nVParCount As Integer, ByVal vPar() As Double, ByVal sPar As String, ByVal sUAtts As String, ByVal nCrvId As Integer, ByVal nCrv2Id As Integer, ByVal bUpdate As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamModifyProcess", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorBeamModifyProcess_32(ByVal nGeomId As Integer, ByVal nGroup As Integer, ByVal nProc As Integer, ByVal nSide As Integer, ByVal sDes As String, ByVal nProcId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nVParCount As Integer, ByVal vPar() As Double, ByVal sPar As String, ByVal sUAtts As String, ByVal nCrvId As Integer, ByVal nCrv2Id As Integer, ByVal bUpdate As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamEraseProcess", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamEraseProcess_32(ByVal nGeomId As Integer, ByVal bUpdate As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamEnableProcess", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamEnableProcess_32(ByVal nGeomId As Integer, ByVal bEnable As Boolean, ByVal bUpdate As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamCalcAllSolids", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamCalcAllSolids_32(ByVal bShow As Boolean, ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamShowAllSolids", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowAllSolids_32(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamCalcSolid", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamCalcSolid_32(ByVal nPartId As Integer, ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamGetSolid", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamGetSolid_32(ByVal nPartId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamShowSolid", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowSolid_32(ByVal nPartId As Integer, ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamGetBuildingIsOn", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamGetBuildingIsOn_32(ByVal nAssGrpId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorBeamShowBuilding", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowBuilding_32(ByVal nAssGrpId As Integer, ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInitTscExec", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitTscExec_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTscExecFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTscExecFile_32(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTscExecLine", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTscExecLine_32(ByVal sLine As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaCreateGlobTable", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaCreateGlobTable_32(ByVal sVar As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaSetGlobBoolVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobBoolVar_32(ByVal sVar As String, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaSetGlobIntVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobIntVar_32(ByVal sVar As String, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaSetGlobNumVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobNumVar_32(ByVal sVar As String, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaSetGlobStringVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobStringVar_32(ByVal sVar As String, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaSetGlobVectorVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobVectorVar_32(ByVal sVar As String, ByRef vtVal As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaSetGlobPointVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobPointVar_32(ByVal sVar As String, ByRef ptVal As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaGetGlobBoolVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobBoolVar_32(ByVal sVar As String, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaGetGlobIntVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobIntVar_32(ByVal sVar As String, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaGetGlobNumVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobNumVar_32(ByVal sVar As String, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' psVal is declared IntPtr, not String, so the marshaler neither copies nor frees the buffer.
    ''' The wrapper does both itself, using OblanorFreeMemory.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaGetGlobStringVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobStringVar_32(ByVal sVar As String, ByRef psVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaGetGlobVectorVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobVectorVar_32(ByVal sVar As String, ByRef vtVal As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaGetGlobPointVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobPointVar_32(ByVal sVar As String, ByRef ptVal As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaResetGlobVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaResetGlobVar_32(ByVal sVar As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaExistsFunction", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaExistsFunction_32(ByVal sFun As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaCallFunction", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaCallFunction_32(ByVal sFun As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaEvalNumExpr", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaEvalNumExpr_32(ByVal sLine As String, ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaEvalStringExpr", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaEvalStringExpr_32(ByVal sLine As String, ByRef psVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaExecLine", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaExecLine_32(ByVal sLine As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaExecFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaExecFile_32(ByVal sFilePath As String, ByVal bLogInfo As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaRequire", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaRequire_32(ByVal sFilePath As String) As Boolean
    End Function
    ''' <summary>
    ''' The only parameter is a pointer output, so no string crosses inward and CharSet is left
    ''' unset.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorLuaGetLastError", CallingConvention:=C_nCallConv)>
    Private Function OblanorLuaGetLastError_32(ByRef psVal As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' GDB_RT crosses by value as its underlying integer, and the frame crosses as four pointers.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGroup_32(ByVal nParentId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateGeoPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGeoPoint_32(ByVal nParentId As Integer, ByRef PtP As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateGeoVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGeoVector_32(ByVal nParentId As Integer, ByRef vtV As Vector3d, ByRef PtB As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateGeoFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGeoFrame_32(ByVal nParentId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLine_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' Both SEP arguments cross by value as enum integers, between each point and its id.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateLineEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLineEx_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByVal nSepS As SEP, ByVal nIdS As Integer, ByRef PtEnd As Point3d, ByVal nSepE As SEP, ByVal nIdE As Integer, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateLinePDL", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLinePDL_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByVal dDirDeg As Double, ByVal dLen As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateLinePVL", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLinePVL_32(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef VtDir As Vector3d, ByVal dLen As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateCircle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircle_32(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByVal dRad As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportPnt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportPnt_64(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This is the 64-bit twin of OblanorImportStl_32. It has the same entry point, bound to
    ''' C_sDllEgn64, and its parameters must stay identical to the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportStl", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportStl_64(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportOff", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportOff_64(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportPly", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportPly_64(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImport3MF", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImport3MF_64(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImport3dm", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImport3dm_64(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAdvancedImportIsEnabled", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdvancedImportIsEnabled_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAdvancedImport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAdvancedImport_64(ByVal sFilePath As String, ByVal dLinTol As Double, ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' This has the same four parameters in the same order as the 32-bit DXF declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExportDxf", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportDxf_64(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFlag As Integer, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExportStl", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportStl_64(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExport3MF", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExport3MF_64(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExport3dm", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExport3dm_64(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExportSvg", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportSvg_64(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetThreeJSLibDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetThreeJSLibDir_64(ByVal sThreeJSLibDir As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExportThreeJS", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorExportThreeJS_64(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFilter As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInitBeamMgr", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitBeamMgr_64(ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamSetFlag", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetFlag_64(ByVal nFlag As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Like its 32-bit twin, this returns the raw Integer from the kernel.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamCreatePart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamCreatePart_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamSetPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPart_64(ByVal nPartId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamErasePart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamErasePart_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamUpdatePart", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamUpdatePart_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamSetPartProdNbr", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPartProdNbr_64(ByVal nProdNbr As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamSetPartName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorBeamSetPartName_64(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamSetPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPartCount_64(ByVal nCount As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamSetPartBox", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamSetPartBox_64(ByVal dLength As Double, ByVal dHeight As Double, ByVal dWidth As Double, ByVal bUpdate As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' This uses the same pointer outputs as the 32-bit declaration, so both branches of the
    ''' wrapper fill the same locals the same way.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamGetSideData", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamGetSideData_64(ByVal nSide As Integer, ByRef ptOri As Point3d, ByRef vtLen As Vector3d, ByRef vtTkt As Vector3d, ByRef vtDir As Vector3d, ByRef dLength As Double, ByRef dWidth As Double, ByRef dHeight As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamShowFacesName", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowFacesName_64(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamShowLoadingSide", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowLoadingSide_64(ByVal bShow As Boolean, ByVal bFromLeft As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' As in the 32-bit set, the array crosses as a pointer, and nVParCount supplies its length.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamAddProcess", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorBeamAddProcess_64(ByVal nGroup As Integer, ByVal nProc As Integer, ByVal nSide As Integer, ByVal sDes As String, ByVal nProcId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nVParCount As Integer, ByVal vPar() As Double, ByVal sPar As String, ByVal sUAtts As String, ByVal nCrvId As Integer, ByVal nCrv2Id As Integer, ByVal bUpdate As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamModifyProcess", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorBeamModifyProcess_64(ByVal nGeomId As Integer, ByVal nGroup As Integer, ByVal nProc As Integer, ByVal nSide As Integer, ByVal sDes As String, ByVal nProcId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nVParCount As Integer, ByVal vPar() As Double, ByVal sPar As String, ByVal sUAtts As String, ByVal nCrvId As Integer, ByVal nCrv2Id As Integer, ByVal bUpdate As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamEraseProcess", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamEraseProcess_64(ByVal nGeomId As Integer, ByVal bUpdate As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamEnableProcess", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamEnableProcess_64(ByVal nGeomId As Integer, ByVal bEnable As Boolean, ByVal bUpdate As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamCalcAllSolids", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamCalcAllSolids_64(ByVal bShow As Boolean, ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamShowAllSolids", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowAllSolids_64(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamCalcSolid", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamCalcSolid_64(ByVal nPartId As Integer, ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamGetSolid", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamGetSolid_64(ByVal nPartId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamShowSolid", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowSolid_64(ByVal nPartId As Integer, ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamGetBuildingIsOn", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamGetBuildingIsOn_64(ByVal nAssGrpId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorBeamShowBuilding", CallingConvention:=C_nCallConv)>
    Private Function OblanorBeamShowBuilding_64(ByVal nAssGrpId As Integer, ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInitTscExec", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitTscExec_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTscExecFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTscExecFile_64(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTscExecLine", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTscExecLine_64(ByVal sLine As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaCreateGlobTable", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaCreateGlobTable_64(ByVal sVar As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaSetGlobBoolVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobBoolVar_64(ByVal sVar As String, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaSetGlobIntVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobIntVar_64(ByVal sVar As String, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaSetGlobNumVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobNumVar_64(ByVal sVar As String, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaSetGlobStringVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobStringVar_64(ByVal sVar As String, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaSetGlobVectorVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobVectorVar_64(ByVal sVar As String, ByRef vtVal As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaSetGlobPointVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaSetGlobPointVar_64(ByVal sVar As String, ByRef ptVal As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaGetGlobBoolVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobBoolVar_64(ByVal sVar As String, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaGetGlobIntVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobIntVar_64(ByVal sVar As String, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaGetGlobNumVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobNumVar_64(ByVal sVar As String, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' The output is a raw pointer here too, released by the wrapper only after copying.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaGetGlobStringVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobStringVar_64(ByVal sVar As String, ByRef psVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaGetGlobVectorVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobVectorVar_64(ByVal sVar As String, ByRef vtVal As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaGetGlobPointVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaGetGlobPointVar_64(ByVal sVar As String, ByRef ptVal As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaResetGlobVar", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaResetGlobVar_64(ByVal sVar As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaExistsFunction", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaExistsFunction_64(ByVal sFun As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaCallFunction", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaCallFunction_64(ByVal sFun As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaEvalNumExpr", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaEvalNumExpr_64(ByVal sLine As String, ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaEvalStringExpr", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaEvalStringExpr_64(ByVal sLine As String, ByRef psVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaExecLine", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaExecLine_64(ByVal sLine As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaExecFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaExecFile_64(ByVal sFilePath As String, ByVal bLogInfo As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaRequire", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorLuaRequire_64(ByVal sFilePath As String) As Boolean
    End Function
    ''' <summary>
    ''' Its single parameter is a pointer output, as in the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorLuaGetLastError", CallingConvention:=C_nCallConv)>
    Private Function OblanorLuaGetLastError_64(ByRef psVal As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' This is the 64-bit group creation, with the frame crossing as origin and three axis
    ''' pointers.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGroup_64(ByVal nParentId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateGeoPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGeoPoint_64(ByVal nParentId As Integer, ByRef PtP As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateGeoVector", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGeoVector_64(ByVal nParentId As Integer, ByRef vtV As Vector3d, ByRef PtB As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateGeoFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateGeoFrame_64(ByVal nParentId As Integer, ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateLine", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLine_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef PtEnd As Point3d, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' The argument order matches OblanorCreateLineEx_32, so both branches of the wrapper forward
    ''' identically.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateLineEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLineEx_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByVal nSepS As SEP, ByVal nIdS As Integer, ByRef PtEnd As Point3d, ByVal nSepE As SEP, ByVal nIdE As Integer, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateLinePDL", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLinePDL_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByVal dDirDeg As Double, ByVal dLen As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateLinePVL", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateLinePVL_64(ByVal nParentId As Integer, ByRef PtStart As Point3d, ByRef VtDir As Vector3d, ByVal dLen As Double, ByVal nRefType As GDB_RT) As Integer
    End Function
    ''' <summary>
    ''' This is the last 64-bit declaration. Like every declaration in this set, it shares its
    ''' export name with the matching _32 declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateCircle", CallingConvention:=C_nCallConv)>
    Private Function OblanorCreateCircle_64(ByVal nParentId As Integer, ByRef PtCen As Point3d, ByVal dRad As Double, ByVal nRefType As GDB_RT) As Integer
    End Function

End Module
