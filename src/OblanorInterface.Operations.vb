Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface
#Region "Classe di oggetti o funzioni"


#End Region



#Region "Gestione Operations"

    ''' <summary>
    ''' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so each call goes to the _32 or
    ''' _64 import that matches the running process. Every wrapper below repeats this choice and
    ''' returns the native result unchanged.
    ''' </summary>
    Public Function OblanorIsOperationEmpty(nId As Integer, nEmptyType As Integer) As Boolean
        ' DllImport resolves its library on the first call to each import, so the branch that is
        ' not taken never loads its DLL. A 32-bit process therefore needs only the C_sDllEgn
        ' library, and a 64-bit process only the C_sDllEgn64 one. Both declaration sets use the
        ' same EntryPoint strings, so each export has to be spelled the same way in the two
        ' libraries.
        If IntPtr.Size = 4 Then
            ' Worked case: in a 32-bit process IntPtr.Size is 4, so OblanorIsOperationEmpty(10, 2)
            ' becomes OblanorIsOperationEmpty_32(10, 2). In a 64-bit process the same two values
            ' go to OblanorIsOperationEmpty_64. Nothing is changed on the way.
            Return OblanorIsOperationEmpty_32(nId, nEmptyType)
        Else
            Return OblanorIsOperationEmpty_64(nId, nEmptyType)
        End If
    End Function

    ''' <summary>
    ''' VB picks this overload by argument count alone. OblanorIsOperationEmpty(10) and
    ''' OblanorIsOperationEmpty(10, 0) therefore reach the native export with the same arguments, so
    ''' a caller cannot tell them apart by their effect.
    ''' </summary>
    Public Function OblanorIsOperationEmpty(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' This overload without an empty type always passes 0 as nEmptyType.
            Return OblanorIsOperationEmpty_32(nId, 0)
        Else
            Return OblanorIsOperationEmpty_64(nId, 0)
        End If
    End Function

    ''' <summary>
    ''' nId is forwarded with no lookup or range check on the managed side. An unknown or negative
    ''' id is handled only by the native export, and the caller learns the outcome only from the
    ''' Boolean.
    ''' </summary>
    Public Function OblanorRemoveOperation(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorRemoveOperation_32(nId)
        Else
            Return OblanorRemoveOperation_64(nId)
        End If
    End Function

    ''' <summary>
    ''' The argument is a phase number, not an operation id. Both are plain Integers, so passing an
    ''' id here, or a phase to OblanorRemoveOperation, compiles without any warning.
    ''' </summary>
    Public Function OblanorRemoveAllPhaseOperations(nPhase As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorRemoveAllPhaseOperations_32(nPhase)
        Else
            Return OblanorRemoveAllPhaseOperations_64(nPhase)
        End If
    End Function

    ''' <summary>
    ''' This wrapper takes no arguments and gives back only the Boolean. The import reads that
    ''' Boolean as a 4-byte BOOL, so any nonzero native value becomes True.
    ''' </summary>
    Public Function OblanorRemoveAllOperations() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorRemoveAllOperations_32()
        Else
            Return OblanorRemoveAllOperations_64()
        End If
    End Function

    ''' <summary>
    ''' No MarshalAs attribute is set, so bActive crosses as a 4-byte BOOL: True is sent as 1 and
    ''' False as 0. The id goes first, matching the order in the import.
    ''' </summary>
    Public Function OblanorSetOperationMode(nId As Integer, bActive As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetOperationMode_32(nId, bActive)
        Else
            Return OblanorSetOperationMode_64(nId, bActive)
        End If
    End Function

    ''' <summary>
    ''' The mode is the function result itself, not a ByRef output. There is no separate success
    ''' flag to check alongside it.
    ''' </summary>
    Public Function OblanorGetOperationMode(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetOperationMode_32(nId)
        Else
            Return OblanorGetOperationMode_64(nId)
        End If
    End Function

    ''' <summary>
    ''' No id is sent and no managed loop runs over ids. Which operations the flag reaches is
    ''' decided entirely by the native export.
    ''' </summary>
    Public Function OblanorSetAllOperationsMode(bActive As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetAllOperationsMode_32(bActive)
        Else
            Return OblanorSetAllOperationsMode_64(bActive)
        End If
    End Function

    ''' <summary>
    ''' bShow goes to a different export than bActive in OblanorSetOperationMode. Setting one flag
    ''' here never calls the other setter.
    ''' </summary>
    Public Function OblanorSetOperationStatus(nId As Integer, bShow As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetOperationStatus_32(nId, bShow)
        Else
            Return OblanorSetOperationStatus_64(nId, bShow)
        End If
    End Function

    ''' <summary>
    ''' The flag comes back as the return value, as in OblanorGetOperationMode. There is no ByRef
    ''' success output.
    ''' </summary>
    Public Function OblanorGetOperationStatus(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetOperationStatus_32(nId)
        Else
            Return OblanorGetOperationStatus_64(nId)
        End If
    End Function

    ''' <summary>
    ''' This is the show-flag counterpart of OblanorSetAllOperationsMode. A single Boolean is sent,
    ''' with no operation id.
    ''' </summary>
    Public Function OblanorSetAllOperationsStatus(bShow As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetAllOperationsStatus_32(bShow)
        Else
            Return OblanorSetAllOperationsStatus_64(bShow)
        End If
    End Function

    ''' <summary>
    ''' Only the operation id is sent here. OblanorChangeOperationPhase, by contrast, passes the
    ''' target phase chosen by the caller.
    ''' </summary>
    Public Function OblanorAdjustOperationPhase(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorAdjustOperationPhase_32(nId)
        Else
            Return OblanorAdjustOperationPhase_64(nId)
        End If
    End Function

    ''' <summary>
    ''' The two Integers go through in the order id, then new phase, as the import declares them. If
    ''' the wrapper's parameters were reordered without changing the import, the values would be
    ''' swapped with no compile error.
    ''' </summary>
    Public Function OblanorChangeOperationPhase(nId As Integer, nNewPhase As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorChangeOperationPhase_32(nId, nNewPhase)
        Else
            Return OblanorChangeOperationPhase_64(nId, nNewPhase)
        End If
    End Function

    ''' <summary>
    ''' The Integer result is returned unchecked. Whatever value the native side uses when a phase
    ''' has no operation reaches the caller as is.
    ''' </summary>
    Public Function OblanorGetPhaseLastOperation(nPhase As Integer) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetPhaseLastOperation_32(nPhase)
        Else
            Return OblanorGetPhaseLastOperation_64(nPhase)
        End If
    End Function

    ''' <summary>
    ''' nId is forwarded without validation, and only the native Boolean comes back.
    ''' </summary>
    Public Function OblanorRemoveOperationHome(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorRemoveOperationHome_32(nId)
        Else
            Return OblanorRemoveOperationHome_64(nId)
        End If
    End Function

    ''' <summary>
    ''' Unlike most calls in this region, the result is an Integer rather than a success flag. It is
    ''' passed back unchanged.
    ''' </summary>
    Public Function OblanorGetPhaseDisposition(nPhase As Integer) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetPhaseDisposition_32(nPhase)
        Else
            Return OblanorGetPhaseDisposition_64(nPhase)
        End If
    End Function

    ''' <summary>
    ''' bRecalc travels as a 4-byte BOOL after the id. OblanorSpecialUpdateDisposition below sends
    ''' the id alone and has no recalculation flag.
    ''' </summary>
    Public Function OblanorSpecialApplyDisposition(nId As Integer, bRecalc As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSpecialApplyDisposition_32(nId, bRecalc)
        Else
            Return OblanorSpecialApplyDisposition_64(nId, bRecalc)
        End If
    End Function

    ''' <summary>
    ''' This sends the same single Integer shape as OblanorRemoveOperation, but to a different
    ''' export.
    ''' </summary>
    Public Function OblanorSpecialUpdateDisposition(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSpecialUpdateDisposition_32(nId)
        Else
            Return OblanorSpecialUpdateDisposition_64(nId)
        End If
    End Function

#End Region


#Region "Gestione Macchine"

    ''' <summary>
    ''' Both strings go through an import declared with CharSet.Unicode, so each crosses as a
    ''' null-terminated UTF-16 pointer. A Nothing string arrives on the native side as a null
    ''' pointer. The Integer result is passed back unchecked.
    ''' </summary>
    Public Function OblanorAddMachining(sName As String, sMachining As String) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorAddMachining_32(sName, sMachining)
        Else
            Return OblanorAddMachining_64(sName, sMachining)
        End If
    End Function

    ''' <summary>
    ''' sName and sTool are UTF-16 strings with the 32-bit nType between them, matching the import's
    ''' parameter order. The Integer the native call returns is handed back as is, so any failure
    ''' value has to be recognised by the caller.
    ''' </summary>
    Public Function OblanorCreateMachining(sName As String, nType As Integer, sTool As String) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorCreateMachining_32(sName, nType, sTool)
        Else
            Return OblanorCreateMachining_64(sName, nType, sTool)
        End If
    End Function

    ''' <summary>
    ''' The new name comes first and the source name second. Both are Strings, so swapped arguments
    ''' compile without error.
    ''' </summary>
    Public Function OblanorCopyMachining(sName As String, sSouName As String) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorCopyMachining_32(sName, sSouName)
        Else
            Return OblanorCopyMachining_64(sName, sSouName)
        End If
    End Function

    ''' <summary>
    ''' No managed variable is set here. OblanorGetCurrMachining reads the current machining back
    ''' through its own native call each time.
    ''' </summary>
    Public Function OblanorSetCurrMachining(nId As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetCurrMachining_32(nId)
        Else
            Return OblanorSetCurrMachining_64(nId)
        End If
    End Function

    ''' <summary>
    ''' This takes no arguments and only reports success. No managed state is cleared alongside it.
    ''' </summary>
    Public Function OblanorResetCurrMachining() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorResetCurrMachining_32()
        Else
            Return OblanorResetCurrMachining_64()
        End If
    End Function

    ''' <summary>
    ''' The Integer comes straight from the native call, and nothing is cached on the managed side
    ''' between calls.
    ''' </summary>
    Public Function OblanorGetCurrMachining() As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetCurrMachining_32()
        Else
            Return OblanorGetCurrMachining_64()
        End If
    End Function


    ''' <summary>
    ''' Four overloads share this name, and VB picks one by the static type of the value. True goes
    ''' to the Bool entry, 5 to the Int entry, 5.0 to the Double entry and "x" to the String entry,
    ''' so the type of a literal decides which native setter runs.
    ''' </summary>
    Public Function OblanorSetMachiningParam(nType As Integer, nVal As Boolean) As Boolean
        ' Despite its prefix, nVal in this overload is a Boolean. It crosses to
        ' OblanorSetMachiningParamBool as a 4-byte BOOL.
        If IntPtr.Size = 4 Then
            Return OblanorSetMachiningParamBool_32(nType, nVal)
        Else
            Return OblanorSetMachiningParamBool_64(nType, nVal)
        End If
    End Function
    ''' <summary>
    ''' More overload resolution cases: a Short or Byte widens to both Integer and Double, and VB
    ''' prefers the narrower Integer. So OblanorSetMachiningParam(3, CShort(7)) reaches the Int
    ''' entry. A Long cannot widen to Integer, but it does widen to Double, so it lands in the
    ''' Double overload instead.
    ''' </summary>
    Public Function OblanorSetMachiningParam(nType As Integer, nVal As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetMachiningParamInt_32(nType, nVal)
        Else
            Return OblanorSetMachiningParamInt_64(nType, nVal)
        End If
    End Function
    ''' <summary>
    ''' A Single such as 1.5F widens only to Double among these four overloads, so it reaches
    ''' OblanorSetMachiningParamDouble as an 8-byte value.
    ''' </summary>
    Public Function OblanorSetMachiningParam(nType As Integer, dVal As Double) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetMachiningParamDouble_32(nType, dVal)
        Else
            Return OblanorSetMachiningParamDouble_64(nType, dVal)
        End If
    End Function
    ''' <summary>
    ''' Only the String overload's import uses CharSet.Unicode, so sVal crosses as UTF-16. The Bool,
    ''' Int and Double imports take no strings and carry no CharSet.
    ''' </summary>
    Public Function OblanorSetMachiningParam(nType As Integer, sVal As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetMachiningParamString_32(nType, sVal)
        Else
            Return OblanorSetMachiningParamString_64(nType, sVal)
        End If
    End Function

    ''' <summary>
    ''' Integer arrays are blittable. The marshaler passes a pointer to the first element and no
    ''' length, which is why the count travels as a separate first argument. Example: nId {12, 15}
    ''' with nSub {0, 3} sends a count of 2, while nId {12} with nSub {0, 3} returns False.
    ''' </summary>
    Public Function OblanorSetMachiningGeometry(ByVal nId() As Integer, ByVal nSub() As Integer) As Boolean
        ' Both arrays are sent with a single count, so their lengths must match. A mismatch
        ' returns False without calling the native side. Passing Nothing for either array throws
        ' NullReferenceException here.
        If nId.Length <> nSub.Length Then
            ' Leaving here means neither import is called, so this call sends nothing to the
            ' native side. The caller gets the same False it would get from a native failure.
            Return False
        End If
        If IntPtr.Size = 4 Then
            ' The count sent is nId.Length, which the check above makes equal to nSub.Length.
            Return OblanorSetMachiningGeometry_32(nId.Length, nId, nSub)
        Else
            Return OblanorSetMachiningGeometry_64(nId.Length, nId, nSub)
        End If
    End Function

    ' lavorazione senza subentities
    Public Function OblanorSetMachiningGeometry(ByVal nId() As Integer) As Boolean
        ' This overload is for machinings without subentities. Each id is paired with -1 in a
        ' parallel array, so ids {12, 15} are sent with subs {-1, -1}. An empty nId sends a count
        ' of 0 and two empty arrays.
        Dim temp As Integer() = New Integer(nId.Length - 1) {}

        ' Every slot must hold -1, because the native call reads nSub element by element alongside
        ' nId.
        For i As Integer = 0 To nId.Length - 1 Step 1
            temp(i) = -1
        Next
        If IntPtr.Size = 4 Then
            ' Only temp is built in this method. The caller's nId array is passed through as
            ' received and is not modified by the wrapper.
            Return OblanorSetMachiningGeometry_32(nId.Length, nId, temp)
        Else
            Return OblanorSetMachiningGeometry_64(nId.Length, nId, temp)
        End If
    End Function

    ''' <summary>
    ''' Preview and apply have the same bRecalc shape, and this wrapper adds nothing beyond choosing
    ''' the bitness. Any difference between the two lives in their native exports.
    ''' </summary>
    Public Function OblanorPreviewMachining(bRecalc As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorPreviewMachining_32(bRecalc)
        Else
            Return OblanorPreviewMachining_64(bRecalc)
        End If
    End Function

    ''' <summary>
    ''' bRecalc crosses as a 4-byte BOOL. The result is only the native success flag.
    ''' </summary>
    Public Function OblanorApplyMachining(bRecalc As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorApplyMachining_32(bRecalc)
        Else
            Return OblanorApplyMachining_64(bRecalc)
        End If
    End Function

    ''' <summary>
    ''' This takes no arguments. OblanorUpdateAllMachinings is the variant that also returns an
    ''' error list.
    ''' </summary>
    Public Function OblanorUpdateMachining() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorUpdateMachining_32()
        Else
            Return OblanorUpdateMachining_64()
        End If
    End Function

    ''' <summary>
    ''' nLookFlag is not interpreted here. The Integer goes through unchanged, whatever bits it
    ''' holds.
    ''' </summary>
    Public Function OblanorChangePreviewMachiningToolShow(nLookFlag As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorChangePreviewMachiningToolShow_32(nLookFlag)
        Else
            Return OblanorChangePreviewMachiningToolShow_64(nLookFlag)
        End If
    End Function

    ''' <summary>
    ''' The tool preview calls below share no managed state. Preparing, stepping and removing the
    ''' preview each go straight to their own native export.
    ''' </summary>
    Public Function OblanorPreparePreviewMachiningTool() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorPreparePreviewMachiningTool_32()
        Else
            Return OblanorPreparePreviewMachiningTool_64()
        End If
    End Function

    ''' <summary>
    ''' This takes no arguments. No managed handle is released here.
    ''' </summary>
    Public Function OblanorRemovePreviewMachiningTool() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorRemovePreviewMachiningTool_32()
        Else
            Return OblanorRemovePreviewMachiningTool_64()
        End If
    End Function

    ''' <summary>
    ''' The count is returned as an unchecked Integer. Callers that loop over
    ''' OblanorPreviewMachiningTool steps use this value as their only bound.
    ''' </summary>
    Public Function OblanorGetPreviewMachiningToolStepCount() As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetPreviewMachiningToolStepCount_32()
        Else
            Return OblanorGetPreviewMachiningToolStepCount_64()
        End If
    End Function

    ''' <summary>
    ''' nStep is not checked against OblanorGetPreviewMachiningToolStepCount. An out-of-range step
    ''' reaches the native side, and its Integer result is returned unchanged.
    ''' </summary>
    Public Function OblanorPreviewMachiningTool(nEntId As Integer, nStep As Integer) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorPreviewMachiningTool_32(nEntId, nStep)
        Else
            Return OblanorPreviewMachiningTool_64(nEntId, nStep)
        End If
    End Function

    ''' <summary>
    ''' These getters are chosen by the type of the ByRef variable, and the native call writes
    ''' straight into it. The return value only reports success.
    ''' </summary>
    Public Function OblanorGetMachiningParam(nType As Integer, ByRef bVal As Boolean) As Boolean
        ' A ByRef Boolean is not blittable. The marshaler passes a pointer to a temporary 4-byte
        ' BOOL and copies the result into bVal after the call returns.
        If IntPtr.Size = 4 Then
            Return OblanorGetMachiningParamBool_32(nType, bVal)
        Else
            Return OblanorGetMachiningParamBool_64(nType, bVal)
        End If
    End Function

    ''' <summary>
    ''' Integer is blittable, so the native side writes directly into the caller's variable through
    ''' the ByRef pointer.
    ''' </summary>
    Public Function OblanorGetMachiningParam(nType As Integer, ByRef nVal As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetMachiningParamInt_32(nType, nVal)
        Else
            Return OblanorGetMachiningParamInt_64(nType, nVal)
        End If
    End Function

    ''' <summary>
    ''' Double is blittable as well, and the 8-byte value lands directly in dVal.
    ''' </summary>
    Public Function OblanorGetMachiningParam(nType As Integer, ByRef dVal As Double) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetMachiningParamDouble_32(nType, dVal)
        Else
            Return OblanorGetMachiningParamDouble_64(nType, dVal)
        End If
    End Function

    Public Function OblanorGetMachiningParam(nType As Integer, ByRef sVal As String) As Boolean
        ' The native side hands back a pointer to a UTF-16 string instead of filling a managed
        ' buffer. Marshal.PtrToStringUni copies it up to the terminating null.
        Dim ptr As IntPtr
        ' bOk is kept in a variable instead of being returned at once, because the string still
        ' has to be copied and the pointer released after the native call.
        Dim bOk As Boolean
        ' ptr starts as IntPtr.Zero, because a declared IntPtr is zero-initialised.
        If IntPtr.Size = 4 Then
            bOk = OblanorGetMachiningParamString_32(nType, ptr)
        Else
            bOk = OblanorGetMachiningParamString_64(nType, ptr)
        End If
        ' On success the text is copied into a managed string before the pointer goes to
        ' OblanorFreeMemory, and that order must stay. On failure ptr is neither read nor freed,
        ' and sVal becomes empty.
        If bOk Then
            ' If the call succeeds but leaves ptr at zero, Marshal.PtrToStringUni returns Nothing.
            ' sVal can then be Nothing as well as empty.
            sVal = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
        Else
            sVal = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' One index goes in, and two Integers come back by reference. nInd is not bounded here, so an
    ''' out-of-range index is reported only through the Boolean.
    ''' </summary>
    Public Function OblanorGetMachiningGeometry(nInd As Integer, ByRef nId As Integer, ByRef nSub As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetMachiningGeometry_32(nInd, nId, nSub)
        Else
            Return OblanorGetMachiningGeometry_64(nInd, nId, nSub)
        End If
    End Function

    ''' <summary>
    ''' nEmptyType is forwarded as a plain Integer, and no current machining id is sent with it.
    ''' </summary>
    Public Function OblanorIsMachiningEmpty(nEmptyType As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorIsMachiningEmpty_32(nEmptyType)
        Else
            Return OblanorIsMachiningEmpty_64(nEmptyType)
        End If
    End Function

    Public Function OblanorIsMachiningEmpty() As Boolean
        If IntPtr.Size = 4 Then
            ' The overload without an argument always passes 0 as nEmptyType.
            Return OblanorIsMachiningEmpty_32(0)
        Else
            Return OblanorIsMachiningEmpty_64(0)
        End If
    End Function

    ''' <summary>
    ''' PtP is passed by reference and filled by the native side; the same holds for the end point
    ''' below.
    ''' </summary>
    Public Function OblanorGetMachiningStartPoint(ByRef PtP As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetMachiningStartPoint_32(PtP)
        Else
            Return OblanorGetMachiningStartPoint_64(PtP)
        End If
    End Function

    ''' <summary>
    ''' PtP is written the same way as in OblanorGetMachiningStartPoint. Whatever layout Point3d has
    ''' must match what the native export writes through the reference.
    ''' </summary>
    Public Function OblanorGetMachiningEndPoint(ByRef PtP As Point3d) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetMachiningEndPoint_32(PtP)
        Else
            Return OblanorGetMachiningEndPoint_64(PtP)
        End If
    End Function

    ''' <summary>
    ''' ptr starts at IntPtr.Zero, so if the native call never writes it, the check below leaves
    ''' sErrList empty. bRecalc and bStopOnFirstErr are separate BOOLs of the same type, so swapping
    ''' them compiles silently.
    ''' </summary>
    Public Function OblanorApplyAllMachinings(bRecalc As Boolean, bStopOnFirstErr As Boolean, ByRef sErrList As String) As Boolean
        Dim ptr As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorApplyAllMachinings_32(bRecalc, bStopOnFirstErr, ptr)
        Else
            bOk = OblanorApplyAllMachinings_64(bRecalc, bStopOnFirstErr, ptr)
        End If
        ' Unlike the single-value getters, the error list is read whenever the pointer is
        ' non-zero, whatever bOk says, so a failed run can still return text. The returned flag
        ' and sErrList are independent of each other.
        If ptr <> IntPtr.Zero Then
            ' The text is copied into a managed string first, because after OblanorFreeMemory the
            ' native buffer can no longer be read.
            sErrList = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
        Else
            sErrList = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' This is OblanorApplyAllMachinings without a bRecalc argument. The pointer handling after the
    ''' call is otherwise identical.
    ''' </summary>
    Public Function OblanorUpdateAllMachinings(bStopOnFirstErr As Boolean, ByRef sErrList As String) As Boolean
        Dim ptr As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorUpdateAllMachinings_32(bStopOnFirstErr, ptr)
        Else
            bOk = OblanorUpdateAllMachinings_64(bStopOnFirstErr, ptr)
        End If
        ' The error list follows the same rule as in OblanorApplyAllMachinings: it is read and
        ' freed whenever the pointer is non-zero, independent of the returned flag.
        If ptr <> IntPtr.Zero Then
            sErrList = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
        Else
            sErrList = String.Empty
        End If
        Return bOk
    End Function

#End Region


#Region "Gestione Simulazione"


    ''' <summary>
    ''' No managed flag records that OblanorSimInit was called. The simulation wrappers below do not
    ''' check for it before forwarding.
    ''' </summary>
    Public Function OblanorSimInit() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSimInit_32()
        Else
            Return OblanorSimInit_64()
        End If
    End Function

    ''' <summary>
    ''' bFirst defaults to True when omitted.
    ''' </summary>
    Public Function OblanorSimStart(Optional ByVal bFirst As Boolean = True) As Boolean
        ' VB compiles an optional default into each call site. Callers that leave out bFirst keep
        ' passing True even if this default is changed, until they are rebuilt.
        If IntPtr.Size = 4 Then
            Return OblanorSimStart_32(bFirst)
        Else
            Return OblanorSimStart_64(bFirst)
        End If
    End Function

    ''' <summary>
    ''' nStatus is an output filled by the native step; the return value reports whether the call
    ''' succeeded.
    ''' </summary>
    Public Function OblanorSimMove(ByRef nStatus As Integer) As Boolean
        ' nStatus is a blittable Integer, so the native step writes it directly into the caller's
        ' variable.
        If IntPtr.Size = 4 Then
            Return OblanorSimMove_32(nStatus)
        Else
            Return OblanorSimMove_64(nStatus)
        End If
    End Function

    ''' <summary>
    ''' This takes no arguments and returns only the native success flag.
    ''' </summary>
    Public Function OblanorSimHome() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSimHome_32()
        Else
            Return OblanorSimHome_64()
        End If
    End Function

    ''' <summary>
    ''' dStep crosses as an 8-byte Double by value. No range check is made, so 0 or a negative step
    ''' reaches the native side as given.
    ''' </summary>
    Public Function OblanorSimSetStep(ByVal dStep As Double) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSimSetStep_32(dStep)
        Else
            Return OblanorSimSetStep_64(dStep)
        End If
    End Function

    ''' <summary>
    ''' nUiStatus is forwarded without being interpreted.
    ''' </summary>
    Public Function OblanorSimSetUiStatus(ByVal nUiStatus As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSimSetUiStatus_32(nUiStatus)
        Else
            Return OblanorSimSetUiStatus_64(nUiStatus)
        End If
    End Function

    ''' <summary>
    ''' bEnable crosses as a 4-byte BOOL, and no managed state records whether the trace is on.
    ''' </summary>
    Public Function OblanorSimEnableToolTipTrace(ByVal bEnable As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSimEnableToolTipTrace_32(bEnable)
        Else
            Return OblanorSimEnableToolTipTrace_64(bEnable)
        End If
    End Function

    ''' <summary>
    ''' Each call returns two native strings, so two pointers must each be copied and then handed to
    ''' OblanorFreeMemory exactly once. Both start at IntPtr.Zero.
    ''' </summary>
    Public Function OblanorSimGetAxisInfoPos(nInd As Integer, ByRef sName As String, ByRef sToken As String, ByRef bLinear As Boolean, ByRef dVal As Double) As Boolean
        Dim ptrN As IntPtr
        Dim ptrT As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorSimGetAxisInfoPos_32(nInd, ptrN, ptrT, bLinear, dVal)
        Else
            bOk = OblanorSimGetAxisInfoPos_64(nInd, ptrN, ptrT, bLinear, dVal)
        End If
        ' The name and token pointers are each copied and then freed in turn. On failure both
        ' strings become empty, while bLinear and dVal are passed straight through and are not
        ' reset here.
        If bOk Then
            ' The name is copied and released before the token is read. Each pointer is
            ' independent, so this order only has to keep copy-before-free for each one.
            sName = Marshal.PtrToStringUni(ptrN)
            OblanorFreeMemory(ptrN)
            sToken = Marshal.PtrToStringUni(ptrT)
            OblanorFreeMemory(ptrT)
        Else
            sName = String.Empty
            sToken = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' ptr starts at IntPtr.Zero, and dSpeed is written directly by the native call as a blittable
    ''' Double.
    ''' </summary>
    Public Function OblanorSimGetToolInfo(ByRef sTool As String, ByRef dSpeed As Double) As Boolean
        Dim ptr As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorSimGetToolInfo_32(ptr, dSpeed)
        Else
            bOk = OblanorSimGetToolInfo_64(ptr, dSpeed)
        End If
        ' sTool follows the copy-then-free rule, and dSpeed is passed through unchanged whether or
        ' not the call succeeds.
        If bOk Then
            sTool = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
        Else
            sTool = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' nType is a blittable Integer output, written directly whatever bOk turns out to be.
    ''' </summary>
    Public Function OblanorSimGetOperationInfo(ByRef sName As String, ByRef nType As Integer) As Boolean
        Dim ptr As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorSimGetOperationInfo_32(ptr, nType)
        Else
            bOk = OblanorSimGetOperationInfo_64(ptr, nType)
        End If
        ' sName follows the copy-then-free rule, and nType is passed through unchanged.
        If bOk Then
            sName = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
        Else
            sName = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Both nGmove and dSpeed are outputs written by the native call.
    ''' </summary>
    Public Function OblanorSimGetMoveInfo(ByRef nGmove As Integer, ByRef dSpeed As Double) As Boolean
        ' Both outputs are blittable, so the native call writes nGmove and dSpeed directly into
        ' the caller's variables.
        If IntPtr.Size = 4 Then
            Return OblanorSimGetMoveInfo_32(nGmove, dSpeed)
        Else
            Return OblanorSimGetMoveInfo_64(nGmove, dSpeed)
        End If
    End Function

    ''' <summary>
    ''' This takes no arguments. Nothing on the managed side is reset on exit.
    ''' </summary>
    Public Function OblanorSimExit() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSimExit_32()
        Else
            Return OblanorSimExit_64()
        End If
    End Function
#End Region


#Region "Generazione"

    ''' <summary>
    ''' The CNC file path and the info string are forwarded as given.
    ''' </summary>
    Public Function OblanorGenerate(ByVal sCncFile As String, ByVal sInfo As String) As Boolean
        ' Both strings go through an import with CharSet.Unicode. sCncFile is not checked or
        ' normalised here, so a relative path is passed exactly as written.
        If IntPtr.Size = 4 Then
            Return OblanorGenerate_32(sCncFile, sInfo)
        Else
            Return OblanorGenerate_64(sCncFile, sInfo)
        End If
    End Function

    ''' <summary>
    ''' This has the same shape as OblanorGenerate but goes to a separate export. Both strings cross
    ''' as UTF-16.
    ''' </summary>
    Public Function OblanorEstimate(ByVal sEstFile As String, ByVal sInfo As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorEstimate_32(sEstFile, sInfo)
        Else
            Return OblanorEstimate_64(sEstFile, sInfo)
        End If
    End Function

#End Region


#Region "Gestione Cinematica"

    '-------------------------------------------------------------------------------
    '------------------------ GESTIONE CINEMATICA ----------------------------------
    '-------------------------------------------------------------------------------

    ' Funzioni per la gestione dei nodi della cinematica
    Public Function OblanorGetBaseId(ByVal sBase As String) As Integer
        ' The name is passed as is, and the Integer result comes back unchanged with no check
        ' here; the table, axis and head lookups below behave the same.
        If IntPtr.Size = 4 Then
            Return OblanorGetBaseId_32(sBase)
        Else
            Return OblanorGetBaseId_64(sBase)
        End If
    End Function

    ''' <summary>
    ''' The table name crosses as UTF-16, and the Integer comes back unchecked.
    ''' </summary>
    Public Function OblanorGetTableId(ByVal sTable As String) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetTableId_32(sTable)
        Else
            Return OblanorGetTableId_64(sTable)
        End If
    End Function

    ''' <summary>
    ''' The import has CharSet.Unicode, so sAxis is sent as UTF-16. The Integer result is not
    ''' validated.
    ''' </summary>
    Public Function OblanorGetAxisId(ByVal sAxis As String) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetAxisId_32(sAxis)
        Else
            Return OblanorGetAxisId_64(sAxis)
        End If
    End Function

    ''' <summary>
    ''' The head name is sent as UTF-16, and the Integer id is returned as is.
    ''' </summary>
    Public Function OblanorGetHeadId(ByVal sHead As String) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetHeadId_32(sHead)
        Else
            Return OblanorGetHeadId_64(sHead)
        End If
    End Function

    ''' <summary>
    ''' The exit count is returned as given by the native side.
    ''' </summary>
    Public Function OblanorGetHeadExitCount(ByVal sHead As String) As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetHeadExitCount_32(sHead)
        Else
            Return OblanorGetHeadExitCount_64(sHead)
        End If
    End Function

    ''' <summary>
    ''' The axis kind is written into bLinear, and the return value only reports whether the lookup
    ''' worked.
    ''' </summary>
    Public Function OblanorGetAxisType(ByVal sAxis As String, ByRef bLinear As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetAxisType_32(sAxis, bLinear)
        Else
            Return OblanorGetAxisType_64(sAxis, bLinear)
        End If
    End Function

    ''' <summary>
    ''' vtDir is filled by reference.
    ''' </summary>
    Public Function OblanorGetAxisDir(ByVal sAxis As String, ByRef vtDir As Vector3d) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetAxisDir_32(sAxis, vtDir)
        Else
            Return OblanorGetAxisDir_64(sAxis, vtDir)
        End If
    End Function

    ''' <summary>
    ''' bInvert is a ByRef Boolean, so it is filled through a temporary 4-byte BOOL and copied back
    ''' after the call.
    ''' </summary>
    Public Function OblanorGetAxisInvert(ByVal sAxis As String, ByRef bInvert As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetAxisInvert_32(sAxis, bInvert)
        Else
            Return OblanorGetAxisInvert_64(sAxis, bInvert)
        End If
    End Function

    ''' <summary>
    ''' dOffset is a blittable Double written directly by the native call. sAxis crosses as UTF-16.
    ''' </summary>
    Public Function OblanorGetAxisOffset(ByVal sAxis As String, ByRef dOffset As Double) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetAxisOffset_32(sAxis, dOffset)
        Else
            Return OblanorGetAxisOffset_64(sAxis, dOffset)
        End If
    End Function

    ''' <summary>
    ''' ptr starts as IntPtr.Zero. The import has no CharSet, because the names come back as a
    ''' pointer that PtrToStringUni decodes as UTF-16.
    ''' </summary>
    Public Function OblanorGetAllHeadsNames(ByRef sNames As String) As Boolean
        Dim ptr As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorGetAllHeadsNames_32(ptr)
        Else
            bOk = OblanorGetAllHeadsNames_64(ptr)
        End If
        ' The head names come back as one string, returned as is; unlike the axis names they are
        ' not split here.
        If bOk Then
            sNames = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
        Else
            sNames = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' This has the same shape as OblanorGetAllHeadsNames, for tables.
    ''' </summary>
    Public Function OblanorGetAllTablesNames(ByRef sNames As String) As Boolean
        Dim ptr As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorGetAllTablesNames_32(ptr)
        Else
            bOk = OblanorGetAllTablesNames_64(ptr)
        End If
        ' Same copy-then-free rule as the head names; on failure sNames is empty.
        If bOk Then
            sNames = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
        Else
            sNames = String.Empty
        End If
        Return bOk
    End Function

    ' Funzioni per il calcolo del Tool
    Public Function OblanorSetCalcTool(ByVal sTool As String, ByVal sHead As String, ByVal nExit As Integer) As Boolean
        ' The tool, head and exit set here are what OblanorGetCalcTool reads back.
        If IntPtr.Size = 4 Then
            ' Only the setter's strings use CharSet.Unicode. The matching getter receives IntPtr
            ' values and decodes them itself with PtrToStringUni.
            Return OblanorSetCalcTool_32(sTool, sHead, nExit)
        Else
            Return OblanorSetCalcTool_64(sTool, sHead, nExit)
        End If
    End Function

    Public Function OblanorGetCalcTool(ByRef sTool As String, ByRef sHead As String, ByRef nExit As Integer) As Boolean
        ' Both pointers are declared on one line and both start at IntPtr.Zero.
        Dim ptrT As IntPtr, ptrH As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorGetCalcTool_32(ptrT, ptrH, nExit)
        Else
            bOk = OblanorGetCalcTool_64(ptrT, ptrH, nExit)
        End If
        ' Tool and head are copied and freed as a pair. On failure both become empty, and nExit is
        ' passed through untouched in either case.
        If bOk Then
            sTool = Marshal.PtrToStringUni(ptrT)
            OblanorFreeMemory(ptrT)
            sHead = Marshal.PtrToStringUni(ptrH)
            OblanorFreeMemory(ptrH)
        Else
            sTool = String.Empty
            sHead = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' vsAxNames is ByRef so the wrapper can replace the whole array rather than fill an existing
    ''' one. Only vbLf is a separator, so "X" &amp; vbCrLf &amp; "Y" would give "X" &amp; vbCr and
    ''' "Y".
    ''' </summary>
    Public Function OblanorGetAllCurrAxesNames(ByRef vsAxNames() As String) As Boolean
        Dim ptr As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorGetAllCurrAxesNames_32(ptr)
        Else
            bOk = OblanorGetAllCurrAxesNames_64(ptr)
        End If
        If bOk Then
            ' The axis names arrive as one native string, which is copied first and then released.
            Dim sAxNames As String = Marshal.PtrToStringUni(ptr)
            OblanorFreeMemory(ptr)
            ' vsAxNames is assigned only for a non-blank string. On failure or a blank result the
            ' caller's array stays as it was. Splitting on line feed turns "X" & vbLf & "Y" & vbLf
            ' & "Z" into three names, and a trailing line feed leaves an empty last element.
            If Not String.IsNullOrWhiteSpace(sAxNames) Then
                vsAxNames = Split(sAxNames, vbLf)
            End If
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' VB tells this overload from the next one by argument types. Four Double variables reach
    ''' OblanorGetCalcAngles, while two Double() variables reach OblanorGetCalcAnglesEx.
    ''' </summary>
    Public Function OblanorGetCalcAngles(ByRef VtDirT As Vector3d, ByRef VtDirA As Vector3d, ByRef nStat As Integer, _
                                     ByRef dAngA1 As Double, ByRef dAngB1 As Double, ByRef dAngA2 As Double, ByRef dAngB2 As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' nStat and all four angles are outputs written by the native call, giving two A/B
            ' solutions.
            Return OblanorGetCalcAngles_32(VtDirT, VtDirA, nStat, dAngA1, dAngB1, dAngA2, dAngB2)
        Else
            Return OblanorGetCalcAngles_64(VtDirT, VtDirA, nStat, dAngA1, dAngB1, dAngA2, dAngB2)
        End If
    End Function

    ''' <summary>
    ''' One nSize covers both native buffers, so they always yield arrays of equal length. ptrA1 and
    ''' ptrA2 start at IntPtr.Zero.
    ''' </summary>
    Public Function OblanorGetCalcAngles(ByRef VtDirT As Vector3d, ByRef VtDirA As Vector3d, ByRef nStat As Integer, _
                                      ByRef vAngs1() As Double, ByRef vAngs2() As Double) As Boolean
        Dim ptrA1 As IntPtr
        Dim ptrA2 As IntPtr
        Dim nSize As Integer
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorGetCalcAnglesEx_32(VtDirT, VtDirA, nStat, ptrA1, ptrA2, nSize)
        Else
            bOk = OblanorGetCalcAnglesEx_64(VtDirT, VtDirA, nStat, ptrA1, ptrA2, nSize)
        End If
        ' The caller's vAngs1 and vAngs2 are replaced only when the call succeeds and reports at
        ' least one angle. When nSize is 0 they keep whatever they held before, which may be
        ' Nothing. Both native buffers hold nSize doubles, so nSize 3 copies three values from
        ' each.
        If bOk AndAlso nSize > 0 Then
            ' VB array bounds are inclusive, so Dim vA1(nSize - 1) gives nSize elements. With
            ' nSize 3, the indexes run from 0 to 2.
            Dim vA1(nSize - 1) As Double
            Dim vA2(nSize - 1) As Double
            ' Each buffer is copied into its managed array before the matching OblanorFreeMemory
            ' call, because the data is read straight from the native pointer.
            Marshal.Copy(ptrA1, vA1, 0, nSize)
            Marshal.Copy(ptrA2, vA2, 0, nSize)
            ' The caller's arrays are assigned only after both copies finish. If Marshal.Copy
            ' throws, for example on a zero pointer, vAngs1 and vAngs2 keep their old contents.
            vAngs1 = vA1
            OblanorFreeMemory(ptrA1)
            vAngs2 = vA2
            OblanorFreeMemory(ptrA2)
        End If
        Return bOk
    End Function

    ' Funzione per restituire le coordinate macchina dati l'origine ed un array di angoli cinematici
    Public Function OblanorGetCalcPositions(ByRef PtP As Point3d, nCount As Integer, ByVal vAng As Double(), ByRef nStat As Integer, ByRef dX As Double, ByRef dY As Double, ByRef dZ As Double) As Boolean
        ' The count sent to the native side is always vAng.Length, so it matches the array
        ' actually passed. A Nothing vAng throws before the native call.
        If IntPtr.Size = 4 Then
            Return OblanorGetCalcPositions_32(PtP, vAng.Length, vAng, nStat, dX, dY, dZ)
        Else
            Return OblanorGetCalcPositions_64(PtP, vAng.Length, vAng, nStat, dX, dY, dZ)
        End If
    End Function

    ''' <summary>
    ''' This form takes two Doubles instead of Double(). A new two-element array is built on every
    ''' call.
    ''' </summary>
    Public Function OblanorGetCalcPositions(ByRef PtP As Point3d, dAngA As Double, dAngB As Double, ByRef nStat As Integer, ByRef dX As Double, ByRef dY As Double, ByRef dZ As Double) As Boolean
        If IntPtr.Size = 4 Then
            ' The two-angle form wraps A and B as {dAngA, dAngB} with a count of 2. It gives the
            ' same call as the array overload with a two-element array.
            Return OblanorGetCalcPositions_32(PtP, 2, {dAngA, dAngB}, nStat, dX, dY, dZ)
        Else
            Return OblanorGetCalcPositions_64(PtP, 2, {dAngA, dAngB}, nStat, dX, dY, dZ)
        End If
    End Function

    ' Funzioni per il calcolo del Tip noti gli angoli cinematici
    Public Function OblanorGetCalcTipFromPositions(dX As Double, dY As Double, dZ As Double, vAng As Double(), bBottom As Boolean, ByRef ptTip As Point3d) As Boolean
        ' The count is taken from vAng.Length, so the array must not be Nothing.
        If IntPtr.Size = 4 Then
            Return OblanorGetCalcTipFromPositions_32(dX, dY, dZ, vAng.Length, vAng, bBottom, ptTip)
        Else
            Return OblanorGetCalcTipFromPositions_64(dX, dY, dZ, vAng.Length, vAng, bBottom, ptTip)
        End If
    End Function

    Public Function OblanorGetCalcTipFromPositions(dX As Double, dY As Double, dZ As Double, dAngA As Double, dAngB As Double, bBottom As Boolean, ByRef ptTip As Point3d) As Boolean
        ' A and B are packed as a two-element array with a count of 2, matching the array
        ' overload.
        If IntPtr.Size = 4 Then
            Return OblanorGetCalcTipFromPositions_32(dX, dY, dZ, 2, {dAngA, dAngB}, bBottom, ptTip)
        Else
            Return OblanorGetCalcTipFromPositions_64(dX, dY, dZ, 2, {dAngA, dAngB}, bBottom, ptTip)
        End If
    End Function

    ' Funzione per il calcolo della direzione Tool noti gli angoli cinematici
    Public Function OblanorGetCalcToolDirFromAngles(vAng As Double(), ByRef vtDir As Vector3d) As Boolean
        ' The count comes from vAng.Length, so a Nothing vAng throws before the native call.
        If IntPtr.Size = 4 Then
            Return OblanorGetCalcToolDirFromAngles_32(vAng.Length, vAng, vtDir)
        Else
            Return OblanorGetCalcToolDirFromAngles_64(vAng.Length, vAng, vtDir)
        End If
    End Function

    ''' <summary>
    ''' The vtDir output is filled by reference, exactly as in the array overload.
    ''' </summary>
    Public Function OblanorGetCalcToolDirFromAngles(dAngA As Double, dAngB As Double, ByRef vtDir As Vector3d) As Boolean
        ' A and B are sent as {dAngA, dAngB} with a count of 2.
        If IntPtr.Size = 4 Then
            Return OblanorGetCalcToolDirFromAngles_32(2, {dAngA, dAngB}, vtDir)
        Else
            Return OblanorGetCalcToolDirFromAngles_64(2, {dAngA, dAngB}, vtDir)
        End If
    End Function

    ' Funzione per verificare se un'appostazione è in sporgenza eccessiva
    Public Function OblanorVerifyOutstroke(dX As Double, dY As Double, dZ As Double, dAngA As Double, dAngB As Double, ByRef nStat As Integer) As Boolean
        ' This check takes exactly two angles, A and B, unlike the array-based position calls.
        If IntPtr.Size = 4 Then
            Return OblanorVerifyOutstroke_32(dX, dY, dZ, dAngA, dAngB, nStat)
        Else
            Return OblanorVerifyOutstroke_64(dX, dY, dZ, dAngA, dAngB, nStat)
        End If
    End Function

    ''' <summary>
    ''' ptrI starts at IntPtr.Zero. nStat from OblanorVerifyOutstroke is not passed here, so the two
    ''' calls share no managed value.
    ''' </summary>
    Public Function OblanorGetOutstrokeInfo(ByRef sInfo As String) As Boolean
        Dim ptrI As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorGetOutstrokeInfo_32(ptrI)
        Else
            bOk = OblanorGetOutstrokeInfo_64(ptrI)
        End If
        ' The outstroke text is copied before it is freed; on failure sInfo is empty.
        If bOk Then
            sInfo = Marshal.PtrToStringUni(ptrI)
            OblanorFreeMemory(ptrI)
        Else
            sInfo = String.Empty
        End If
        Return bOk
    End Function


    ' Funzioni per la gestione delle posizioni assegnate ad assi individuali
    Public Function OblanorSetAxisPos(ByVal sAxis As String, dVal As Double) As Boolean
        ' The axis is addressed by name, and the value is forwarded unchanged.
        If IntPtr.Size = 4 Then
            Return OblanorSetAxisPos_32(sAxis, dVal)
        Else
            Return OblanorSetAxisPos_64(sAxis, dVal)
        End If
    End Function

    ''' <summary>
    ''' dVal is a blittable Double written directly by the native call. sAxis crosses as UTF-16.
    ''' </summary>
    Public Function OblanorGetAxisPos(ByVal sAxis As String, ByRef dVal As Double) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetAxisPos_32(sAxis, dVal)
        Else
            Return OblanorGetAxisPos_64(sAxis, dVal)
        End If
    End Function

#End Region

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorIsOperationEmpty", CallingConvention:=C_nCallConv)>
    Private Function OblanorIsOperationEmpty_32(ByVal nId As Integer, ByVal nEmptyType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Each 32-bit import names C_sDllEgn and the shared C_nCallConv. Only the library constant
    ''' differs from the matching 64-bit declaration below, so an EntryPoint or parameter change has
    ''' to be made in both places.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveOperation_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' nPhase is a 32-bit Integer by value, the same width in either process size.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveAllPhaseOperations", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveAllPhaseOperations_32(ByVal nPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveAllOperations", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveAllOperations_32() As Boolean
    End Function
    ''' <summary>
    ''' There is no MarshalAs, so the Boolean parameter and the Boolean result both use the default
    ''' 4-byte BOOL form.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetOperationMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOperationMode_32(ByVal nId As Integer, ByVal bActive As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOperationMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationMode_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetAllOperationsMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetAllOperationsMode_32(ByVal bActive As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetOperationStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOperationStatus_32(ByVal nId As Integer, ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOperationStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationStatus_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetAllOperationsStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetAllOperationsStatus_32(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAdjustOperationPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustOperationPhase_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeOperationPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeOperationPhase_32(ByVal nId As Integer, ByVal nNewPhase As Integer) As Boolean
    End Function
    ''' <summary>
    ''' An Integer result crosses as a plain 32-bit value, and the wrapper does no conversion.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhaseLastOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhaseLastOperation_32(ByVal nPhase As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveOperationHome", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveOperationHome_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhaseDisposition", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhaseDisposition_32(ByVal nPhase As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSpecialApplyDisposition", CallingConvention:=C_nCallConv)>
    Private Function OblanorSpecialApplyDisposition_32(ByVal nId As Integer, ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSpecialUpdateDisposition", CallingConvention:=C_nCallConv)>
    Private Function OblanorSpecialUpdateDisposition_32(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode is set on each import here that takes a String. Without it the default Ansi
    ''' conversion would apply, and characters outside the code page would be lost.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddMachining_32(ByVal sName As String, ByVal sMachining As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCreateMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateMachining_32(ByVal sName As String, ByVal nType As Integer, ByVal sTool As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCopyMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCopyMachining_32(ByVal sName As String, ByVal sSouName As String) As Integer
    End Function
    ''' <summary>
    ''' This takes no strings, so no CharSet is given; the single Integer crosses unchanged.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrMachining_32(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrMachining_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachining_32() As Integer
    End Function
    ''' <summary>
    ''' nVal is a Boolean here, so it is marshaled as a 4-byte BOOL despite its name.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningParamBool_32(ByVal nType As Integer, ByVal nVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningParamInt_32(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningParamDouble_32(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' Only this setter takes a String, and it is the only setter with CharSet.Unicode.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMachiningParamString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetMachiningParamString_32(ByVal nType As Integer, ByVal sVal As String) As Boolean
    End Function
    ''' <summary>
    ''' Both arrays are passed as pointers to their first elements with no length. nIdCount is the
    ''' only size the native side receives.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMachiningGeometry", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningGeometry_32(ByVal nIdCount As Integer, ByVal nId() As Integer, ByVal nSub() As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPreviewMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorPreviewMachining_32(ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorApplyMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorApplyMachining_32(ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUpdateMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorUpdateMachining_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangePreviewMachiningToolShow", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangePreviewMachiningToolShow_32(ByVal nLookFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPreparePreviewMachiningTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorPreparePreviewMachiningTool_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemovePreviewMachiningTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemovePreviewMachiningTool_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPreviewMachiningToolStepCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPreviewMachiningToolStepCount_32() As Integer
    End Function
    ''' <summary>
    ''' Two Integers go in and one comes back, all 32-bit values.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorPreviewMachiningTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorPreviewMachiningTool_32(ByVal nEntId As Integer, ByVal nStep As Integer) As Integer
    End Function
    ''' <summary>
    ''' The ByRef Boolean goes through a temporary BOOL that is copied back into bVal after the
    ''' call.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamBool_32(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamInt_32(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamDouble_32(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' A ByRef IntPtr receives a pointer-sized value, 4 bytes here and 8 in the 64-bit declaration.
    ''' The same VB text covers both sizes.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachiningParamString", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamString_32(ByVal nType As Integer, ByRef ptr As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Both outputs are blittable Integers passed by address.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachiningGeometry", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningGeometry_32(ByVal nInd As Integer, ByRef nId As Integer, ByRef nSub As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorIsMachiningEmpty", CallingConvention:=C_nCallConv)>
    Private Function OblanorIsMachiningEmpty_32(ByVal nEmptyType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Point3d is passed by address. Its layout must match what the native export writes.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachiningStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningStartPoint_32(ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachiningEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningEndPoint_32(ByRef PtP As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' The error-list pointer is the last parameter and comes back ByRef. The wrapper reads it
    ''' whenever it is nonzero.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorApplyAllMachinings", CallingConvention:=C_nCallConv)>
    Private Function OblanorApplyAllMachinings_32(ByVal bRecalc As Boolean, ByVal bStopOnFirstErr As Boolean, ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUpdateAllMachinings", CallingConvention:=C_nCallConv)>
    Private Function OblanorUpdateAllMachinings_32(ByVal bStopOnFirstErr As Boolean, ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimInit", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimInit_32() As Boolean
    End Function
    ''' <summary>
    ''' bFirst is passed as a BOOL. The optional default lives only in the wrapper.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimStart", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimStart_32(ByVal bFirst As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimMove", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimMove_32(ByRef nStatus As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimHome", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimHome_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimSetStep", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimSetStep_32(ByVal dStep As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimSetUiStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimSetUiStatus_32(ByVal nUiStatus As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimEnableToolTipTrace", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimEnableToolTipTrace_32(ByVal bEnable As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' There are three kinds of output here: two IntPtr string pointers, a BOOL copied back into
    ''' bLinear, and a blittable Double.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimGetAxisInfoPos", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetAxisInfoPos_32(ByVal nInd As Integer, ByRef ptrN As IntPtr, ByRef ptrT As IntPtr, ByRef bLinear As Boolean, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' The tool name comes back as an IntPtr, with dSpeed as a direct Double output.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimGetToolInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetToolInfo_32(ByRef ptr As IntPtr, ByRef dSpeed As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimGetOperationInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetOperationInfo_32(ByRef ptr As IntPtr, ByRef nType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Both outputs are blittable and are written in place.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimGetMoveInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetMoveInfo_32(ByRef nGmove As Integer, ByRef dSpeed As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSimExit", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimExit_32() As Boolean
    End Function
    ''' <summary>
    ''' Both Strings cross as UTF-16 because of CharSet.Unicode.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGenerate", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGenerate_32(ByVal sCncFile As String, ByVal sInfo As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorEstimate", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorEstimate_32(ByVal sEstFile As String, ByVal sInfo As String) As Boolean
    End Function
    ''' <summary>
    ''' The single String crosses as UTF-16, and the Integer result is returned unchanged.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetBaseId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetBaseId_32(ByVal sBase As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTableId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetTableId_32(ByVal sTable As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisId_32(ByVal sAxis As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetHeadId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetHeadId_32(ByVal sHead As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetHeadExitCount", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetHeadExitCount_32(ByVal sHead As String) As Integer
    End Function
    ''' <summary>
    ''' sAxis is UTF-16, and bLinear goes through the BOOL copy-back.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisType", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisType_32(ByVal sAxis As String, ByRef bLinear As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' vtDir is passed by address. Its layout must match the native vector the export writes.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisDir_32(ByVal sAxis As String, ByRef vtDir As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisInvert", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisInvert_32(ByVal sAxis As String, ByRef bInvert As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisOffset", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisOffset_32(ByVal sAxis As String, ByRef dOffset As Double) As Boolean
    End Function
    ''' <summary>
    ''' There is no CharSet here because nothing goes in as a String. The returned pointer is
    ''' decoded as UTF-16 in the wrapper whatever CharSet says.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAllHeadsNames", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetAllHeadsNames_32(ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAllTablesNames", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetAllTablesNames_32(ByRef ptr As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Two UTF-16 strings and an Integer are passed by value, in the order tool, head, exit.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCalcTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCalcTool_32(ByVal sTool As String, ByVal sHead As String, ByVal nExit As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Two pointer-sized outputs come first, then the blittable nExit.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcTool_32(ByRef ptrT As IntPtr, ByRef ptrH As IntPtr, ByRef nExit As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAllCurrAxesNames", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetAllCurrAxesNames_32(ByRef ptr As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' There are two direction vectors by address, a status, and four Double outputs, all passed by
    ''' reference.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcAngles", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcAngles_32(ByRef VtDirT As Vector3d, ByRef VtDirA As Vector3d, ByRef nStat As Integer, ByRef dAngA1 As Double, ByRef dAngB1 As Double, ByRef dAngA2 As Double, ByRef dAngB2 As Double) As Boolean
    End Function
    ''' <summary>
    ''' Two buffer pointers come back with one shared nSize, and the wrapper copies nSize Doubles
    ''' from each.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcAnglesEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcAnglesEx_32(ByRef VtDirT As Vector3d, ByRef VtDirA As Vector3d, ByRef nStat As Integer, ByRef ptrA1 As IntPtr, ByRef ptrA2 As IntPtr, ByRef nSize As Integer) As Boolean
    End Function
    ''' <summary>
    ''' vAng is a blittable Double array passed as a pointer to its first element. nVAngCount just
    ''' before it is the only length the native side sees.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcPositions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcPositions_32(ByRef PtP As Point3d, ByVal nVAngCount As Integer, ByVal vAng() As Double, ByRef nStat As Integer, ByRef dX As Double, ByRef dY As Double, ByRef dZ As Double) As Boolean
    End Function
    ''' <summary>
    ''' The three coordinates and the angle array go in by value, and ptTip is written back by
    ''' address.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcTipFromPositions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcTipFromPositions_32(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double, ByVal nVAngCount As Integer, ByVal vAng() As Double, ByVal bBottom As Boolean, ByRef ptTip As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' The count comes first and then the array pointer. vtDir is filled through a reference.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCalcToolDirFromAngles", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcToolDirFromAngles_32(ByVal nVAngCount As Integer, ByVal vAng() As Double, ByRef vtDir As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' All five Doubles go by value, and nStat is the only output.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVerifyOutstroke", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyOutstroke_32(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double, ByVal dAngA As Double, ByVal dAngB As Double, ByRef nStat As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The info text arrives as a pointer that the wrapper copies and releases.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOutstrokeInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOutstrokeInfo_32(ByRef ptrI As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' The axis name is UTF-16 and the Double value is passed by value.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetAxisPos", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetAxisPos_32(ByVal sAxis As String, ByVal dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' This is the getter partner of OblanorSetAxisPos_32, with dVal returned by address.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetAxisPos", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisPos_32(ByVal sAxis As String, ByRef dVal As Double) As Boolean
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorIsOperationEmpty", CallingConvention:=C_nCallConv)>
    Private Function OblanorIsOperationEmpty_64(ByVal nId As Integer, ByVal nEmptyType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The 64-bit declarations mirror the 32-bit ones one for one, with C_sDllEgn64 as the library.
    ''' Integer stays 32-bit and Double 64-bit in both process sizes, and only IntPtr parameters
    ''' change width.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveOperation_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveAllPhaseOperations", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveAllPhaseOperations_64(ByVal nPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveAllOperations", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveAllOperations_64() As Boolean
    End Function
    ''' <summary>
    ''' The Boolean parameter and result use the 4-byte BOOL form here too, which has the same size
    ''' in a 64-bit process.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetOperationMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOperationMode_64(ByVal nId As Integer, ByVal bActive As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOperationMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationMode_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetAllOperationsMode", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetAllOperationsMode_64(ByVal bActive As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetOperationStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOperationStatus_64(ByVal nId As Integer, ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOperationStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationStatus_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetAllOperationsStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetAllOperationsStatus_64(ByVal bShow As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAdjustOperationPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorAdjustOperationPhase_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeOperationPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangeOperationPhase_64(ByVal nId As Integer, ByVal nNewPhase As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Integer results stay 32-bit in a 64-bit process, so the wrapper's Integer return type holds
    ''' for both imports.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhaseLastOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhaseLastOperation_64(ByVal nPhase As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveOperationHome", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveOperationHome_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhaseDisposition", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhaseDisposition_64(ByVal nPhase As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSpecialApplyDisposition", CallingConvention:=C_nCallConv)>
    Private Function OblanorSpecialApplyDisposition_64(ByVal nId As Integer, ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSpecialUpdateDisposition", CallingConvention:=C_nCallConv)>
    Private Function OblanorSpecialUpdateDisposition_64(ByVal nId As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The Unicode strings cross as 8-byte pointers in a 64-bit process, and the marshaler handles
    ''' that width without any change to the declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddMachining_64(ByVal sName As String, ByVal sMachining As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCreateMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCreateMachining_64(ByVal sName As String, ByVal nType As Integer, ByVal sTool As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCopyMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCopyMachining_64(ByVal sName As String, ByVal sSouName As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrMachining_64(ByVal nId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrMachining_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachining_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningParamBool_64(ByVal nType As Integer, ByVal nVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningParamInt_64(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningParamDouble_64(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMachiningParamString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetMachiningParamString_64(ByVal nType As Integer, ByVal sVal As String) As Boolean
    End Function
    ''' <summary>
    ''' The array pointers are 8 bytes wide here, but nIdCount stays a 32-bit Integer.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMachiningGeometry", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMachiningGeometry_64(ByVal nIdCount As Integer, ByVal nId() As Integer, ByVal nSub() As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPreviewMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorPreviewMachining_64(ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorApplyMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorApplyMachining_64(ByVal bRecalc As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUpdateMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorUpdateMachining_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangePreviewMachiningToolShow", CallingConvention:=C_nCallConv)>
    Private Function OblanorChangePreviewMachiningToolShow_64(ByVal nLookFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPreparePreviewMachiningTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorPreparePreviewMachiningTool_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemovePreviewMachiningTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemovePreviewMachiningTool_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPreviewMachiningToolStepCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPreviewMachiningToolStepCount_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorPreviewMachiningTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorPreviewMachiningTool_64(ByVal nEntId As Integer, ByVal nStep As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamBool_64(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamInt_64(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamDouble_64(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' The ByRef IntPtr is 8 bytes in this declaration, which is enough for a 64-bit native
    ''' address.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachiningParamString", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningParamString_64(ByVal nType As Integer, ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachiningGeometry", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningGeometry_64(ByVal nInd As Integer, ByRef nId As Integer, ByRef nSub As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorIsMachiningEmpty", CallingConvention:=C_nCallConv)>
    Private Function OblanorIsMachiningEmpty_64(ByVal nEmptyType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The layout of Point3d must match the 64-bit native export as well. Any padding difference
    ''' would corrupt the point.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachiningStartPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningStartPoint_64(ByRef PtP As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachiningEndPoint", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachiningEndPoint_64(ByRef PtP As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' The error-list pointer is 8 bytes wide here. The wrapper's zero check and free work the same
    ''' way.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorApplyAllMachinings", CallingConvention:=C_nCallConv)>
    Private Function OblanorApplyAllMachinings_64(ByVal bRecalc As Boolean, ByVal bStopOnFirstErr As Boolean, ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUpdateAllMachinings", CallingConvention:=C_nCallConv)>
    Private Function OblanorUpdateAllMachinings_64(ByVal bStopOnFirstErr As Boolean, ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimInit", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimInit_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimStart", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimStart_64(ByVal bFirst As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimMove", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimMove_64(ByRef nStatus As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimHome", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimHome_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimSetStep", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimSetStep_64(ByVal dStep As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimSetUiStatus", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimSetUiStatus_64(ByVal nUiStatus As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimEnableToolTipTrace", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimEnableToolTipTrace_64(ByVal bEnable As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' Both string pointers are 8 bytes, while bLinear and dVal keep their 32-bit-process sizes.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimGetAxisInfoPos", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetAxisInfoPos_64(ByVal nInd As Integer, ByRef ptrN As IntPtr, ByRef ptrT As IntPtr, ByRef bLinear As Boolean, ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimGetToolInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetToolInfo_64(ByRef ptr As IntPtr, ByRef dSpeed As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimGetOperationInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetOperationInfo_64(ByRef ptr As IntPtr, ByRef nType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimGetMoveInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimGetMoveInfo_64(ByRef nGmove As Integer, ByRef dSpeed As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSimExit", CallingConvention:=C_nCallConv)>
    Private Function OblanorSimExit_64() As Boolean
    End Function
    ''' <summary>
    ''' The path and info strings cross as UTF-16 pointers, as in the 32-bit import.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGenerate", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGenerate_64(ByVal sCncFile As String, ByVal sInfo As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorEstimate", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorEstimate_64(ByVal sEstFile As String, ByVal sInfo As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetBaseId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetBaseId_64(ByVal sBase As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTableId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetTableId_64(ByVal sTable As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisId_64(ByVal sAxis As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetHeadId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetHeadId_64(ByVal sHead As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetHeadExitCount", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetHeadExitCount_64(ByVal sHead As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisType", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisType_64(ByVal sAxis As String, ByRef bLinear As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisDir_64(ByVal sAxis As String, ByRef vtDir As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisInvert", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisInvert_64(ByVal sAxis As String, ByRef bInvert As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisOffset", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisOffset_64(ByVal sAxis As String, ByRef dOffset As Double) As Boolean
    End Function
    ''' <summary>
    ''' This is the 64-bit head-name export. It returns one pointer, and the wrapper decodes it as
    ''' UTF-16.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAllHeadsNames", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetAllHeadsNames_64(ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAllTablesNames", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetAllTablesNames_64(ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCalcTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCalcTool_64(ByVal sTool As String, ByVal sHead As String, ByVal nExit As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Two 8-byte pointer outputs come first, then the 32-bit nExit.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcTool_64(ByRef ptrT As IntPtr, ByRef ptrH As IntPtr, ByRef nExit As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAllCurrAxesNames", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetAllCurrAxesNames_64(ByRef ptr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcAngles", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcAngles_64(ByRef VtDirT As Vector3d, ByRef VtDirA As Vector3d, ByRef nStat As Integer, ByRef dAngA1 As Double, ByRef dAngB1 As Double, ByRef dAngA2 As Double, ByRef dAngB2 As Double) As Boolean
    End Function
    ''' <summary>
    ''' Two 8-byte buffer pointers come back with one Integer count shared by both arrays.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcAnglesEx", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcAnglesEx_64(ByRef VtDirT As Vector3d, ByRef VtDirA As Vector3d, ByRef nStat As Integer, ByRef ptrA1 As IntPtr, ByRef ptrA2 As IntPtr, ByRef nSize As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The angle array pointer is 8 bytes wide, and nVAngCount is still a 32-bit count.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcPositions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcPositions_64(ByRef PtP As Point3d, ByVal nVAngCount As Integer, ByVal vAng() As Double, ByRef nStat As Integer, ByRef dX As Double, ByRef dY As Double, ByRef dZ As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcTipFromPositions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcTipFromPositions_64(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double, ByVal nVAngCount As Integer, ByVal vAng() As Double, ByVal bBottom As Boolean, ByRef ptTip As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCalcToolDirFromAngles", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCalcToolDirFromAngles_64(ByVal nVAngCount As Integer, ByVal vAng() As Double, ByRef vtDir As Vector3d) As Boolean
    End Function
    ''' <summary>
    ''' There are only scalar Doubles in and one Integer out, so the signature is identical in
    ''' layout to the 32-bit one.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVerifyOutstroke", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyOutstroke_64(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double, ByVal dAngA As Double, ByVal dAngB As Double, ByRef nStat As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The outstroke text pointer is 8 bytes here. It is copied and released in the wrapper.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOutstrokeInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOutstrokeInfo_64(ByRef ptrI As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' The axis name is UTF-16 and the value is a Double by value.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetAxisPos", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetAxisPos_64(ByVal sAxis As String, ByVal dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' This is the last import, the 64-bit partner of OblanorGetAxisPos_32, with dVal written
    ''' directly through the reference.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetAxisPos", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetAxisPos_64(ByVal sAxis As String, ByRef dVal As Double) As Boolean
    End Function

End Module
