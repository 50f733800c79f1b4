' Provides the .NET side of a native engine's machine-manager API: installed machines, machine
' groups, display phases, raw parts and the parts placed in them, the table, display axes,
' fixtures and the tool database. Each wrapper tests IntPtr.Size when called and forwards to one
' of two private DllImport declarations with the same entry point name, one bound to the 32-bit
' library and one to the 64-bit library, so one assembly runs in either process type. Strings are
' sent to the engine as UTF-16, and strings coming back arrive as native pointers that are copied
' with Marshal.PtrToStringUni and then released through OblanorFreeMemory. Selections such as the
' current machine, group and phase, and the positions of the First/Next walks, live in the engine
' and not in this module, so their order of calls is the engine's contract.
Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

    '-------------------------------------------------------------------------------
    '                             METODI MACHMGR
    '-------------------------------------------------------------------------------
    ' Ottiene stringa ultimo messaggio di errore funzione chiamato
    Public Function OblanorGetLastMachMgrErrorString() As String
        Dim sErr As String = String.Empty
        ' The engine returns a raw pointer rather than a String. A String return would make the
        ' marshaller free the buffer with CoTaskMemFree, whereas here the buffer is released
        ' through OblanorFreeMemory.
        Dim nPtr As IntPtr
        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so this test picks the
        ' import whose library matches the running process. A library of the other bitness cannot
        ' be loaded into the process. Most public wrappers in this module begin with the same
        ' two-way test.
        If (IntPtr.Size = 4) Then
            nPtr = OblanorGetLastMachMgrErrorString_32()
        Else
            nPtr = OblanorGetLastMachMgrErrorString_64()
        End If
        If Not IsNothing(nPtr) Then
            ' PtrToStringUni copies the UTF-16 characters up to the terminating null into a new
            ' managed String, so the returned text does not depend on the native buffer after this
            ' line.
            sErr = Marshal.PtrToStringUni(nPtr)
            ' The buffer is released only after the copy above has been taken. Swapping these two
            ' lines would read memory the engine has already released.
            OblanorFreeMemory(nPtr)
        End If
        ' The function returns the copied text, or the String.Empty it started with if the block
        ' above did not assign it.
        Return sErr
    End Function

    ' Ottiene Id del messaggio di Warning
    Public Function OblanorGetMachMgrWarningId(ByVal nInd As Integer) As Integer
        If (IntPtr.Size = 4) Then
            Return OblanorGetMachMgrWarningId_32(nInd)
        Else
            Return OblanorGetMachMgrWarningId_64(nInd)
        End If
    End Function

    ' Ottiene stringa del messaggio di Warning
    Public Function OblanorGetMachMgrWarningString(ByVal nInd As Integer) As String
        ' Follows the same pointer-copy-free pattern as OblanorGetLastMachMgrErrorString, keyed by
        ' nInd. Passing the same nInd here and to OblanorGetMachMgrWarningId gives the text and
        ' the id of one warning.
        Dim sW As String = String.Empty
        Dim nPtr As IntPtr
        If (IntPtr.Size = 4) Then
            nPtr = OblanorGetMachMgrWarningString_32(nInd)
        Else
            nPtr = OblanorGetMachMgrWarningString_64(nInd)
        End If
        If Not IsNothing(nPtr) Then
            sW = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        End If
        Return sW
    End Function

    ' Fornisce i nomi delle macchine installate
    Public Function OblanorGetMachines(ByRef vsMachineNames() As String, ByRef vsMachineDirs() As String) As Boolean
        ' Both pointers start as IntPtr.Zero and are filled by the engine through the ByRef
        ' parameters. They are read only when the engine reports success.
        Dim nPtrNames As IntPtr = Nothing
        Dim nPtrDirs As IntPtr = Nothing
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            ' One call returns two lists, names and directories, each as a single native string
            ' with one entry per line.
            bOk = OblanorGetMachines_32(nPtrNames, nPtrDirs)
        Else
            bOk = OblanorGetMachines_64(nPtrNames, nPtrDirs)
        End If
        If bOk Then
            ' Ottengo gli Names
            Dim sNames As String = Marshal.PtrToStringUni(nPtrNames)
            OblanorFreeMemory(nPtrNames)
            ' Text that is blank or whitespace-only leaves vsMachineNames as the caller passed it.
            ' The line after the If replaces it with an empty array only when it is Nothing.
            If Not String.IsNullOrWhiteSpace(sNames) Then
                ' Split on vbLf gives one element per line. For example, "M1" & vbLf & "M2" gives
                ' {"M1", "M2"}. A trailing line feed adds an empty last element, and a carriage
                ' return before each line feed stays at the end of its element.
                vsMachineNames = Split(sNames, vbLf)
            End If
            ' This guarantees that the Length test below has an array to read, even when the
            ' caller passed Nothing and the engine sent no names.
            If IsNothing(vsMachineNames) Then vsMachineNames = {}
            ' Ottengo le Dirs
            Dim sDirs As String = Marshal.PtrToStringUni(nPtrDirs)
            OblanorFreeMemory(nPtrDirs)
            If Not String.IsNullOrWhiteSpace(sDirs) Then
                vsMachineDirs = Split(sDirs, vbLf)
            End If
            ' As with the names, a blank directory list keeps the caller's array, and a Nothing
            ' array becomes empty.
            If IsNothing(vsMachineDirs) Then vsMachineDirs = {}
            ' The two arrays are parallel, with index i of each describing one machine, so success
            ' is decided again from their lengths. Three names with three directories returns
            ' True. Three names with two directories returns False although the engine succeeded,
            ' and both arrays are still handed back.
            bOk = (vsMachineNames.Length = vsMachineDirs.Length)
        Else
            ' When the engine reports failure, both outputs become empty arrays rather than
            ' Nothing. The two pointers are neither read nor freed on this path.
            vsMachineNames = {}
            vsMachineDirs = {}
        End If
        Return bOk
    End Function
    ''' <summary>
    ''' This overload serves callers that need only the names. The directory array is dropped, but
    ''' it still takes part in the length comparison, so a count mismatch still makes this overload
    ''' return False.
    ''' </summary>
    Public Function OblanorGetMachines(ByRef vsMachineNames() As String) As Boolean
        ' Starting from Nothing is enough, because the full overload always assigns vsMachineDirs
        ' before it compares lengths.
        Dim vsMachineDirs() As String = Nothing
        Return OblanorGetMachines(vsMachineNames, vsMachineDirs)
    End Function

    ' Imposta macchina corrente (per MGroup e DispPhase)
    Public Function OblanorSetCurrMachine(ByVal sMachineName As String) As Boolean
        ' The machine name goes to the engine as UTF-16 because of CharSet.Unicode on the import.
        ' No managed copy of the selection is kept, so OblanorGetCurrMachineName asks the engine
        ' again instead of reading a field here.
        If (IntPtr.Size = 4) Then
            Return OblanorSetCurrMachine_32(sMachineName)
        Else
            Return OblanorSetCurrMachine_64(sMachineName)
        End If
    End Function
    ' Ottiene il nome della macchina corrente
    Public Function OblanorGetCurrMachineName(ByRef sMachineName As String) As Boolean
        ' nPtr is written by the engine through ByRef. The wrapper turns the result into a managed
        ' string and releases the native copy.
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            bOk = OblanorGetCurrMachineName_32(nPtr)
        Else
            bOk = OblanorGetCurrMachineName_64(nPtr)
        End If
        If bOk Then
            ' The text is copied first and the buffer freed second. The out string is assigned
            ' only from this copy, never from the pointer itself.
            sMachineName = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            ' On failure the caller's variable is replaced with an empty string, so a stale name
            ' from an earlier call cannot survive a failed one.
            sMachineName = String.Empty
        End If
        Return bOk
    End Function
    ' Ottiene la directory della macchina corrente
    Public Function OblanorGetCurrMachineDir(ByRef sMachineDir As String) As Boolean
        ' This uses the same read, copy and free pattern as OblanorGetCurrMachineName.
        ' OblanorGetMachines returns the directories of all machines, while this call returns only
        ' the current one.
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            bOk = OblanorGetCurrMachineDir_32(nPtr)
        Else
            bOk = OblanorGetCurrMachineDir_64(nPtr)
        End If
        If bOk Then
            sMachineDir = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            ' A failed lookup gives String.Empty, so path code that combines this value should
            ' check the Boolean result first.
            sMachineDir = String.Empty
        End If
        Return bOk
    End Function

    ' Gestione MGRoup
    Public Function OblanorGetMachGroupCount() As Integer
        ' The count comes straight from the engine. No group ids are cached here, so the count and
        ' the walk functions below can differ if groups are added or removed between calls.
        If (IntPtr.Size = 4) Then
            Return OblanorGetMachGroupCount_32()
        Else
            Return OblanorGetMachGroupCount_64()
        End If
    End Function
    Public Function OblanorGetFirstMachGroup() As Integer
        ' This is where a forward walk over groups starts. The walk continues through
        ' OblanorGetNextMachGroup.
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstMachGroup_32()
        Else
            Return OblanorGetFirstMachGroup_64()
        End If
    End Function
    ''' <summary>
    ''' Steps to the group after nMGroupId; the native parameter is named the previous group id.
    ''' Walk forward with OblanorGetFirstMachGroup, then keep passing the last id returned.
    ''' </summary>
    Public Function OblanorGetNextMachGroup(ByVal nMGroupId As Integer) As Integer
        ' This wrapper holds no cursor. The position is carried only by the id passed in, so a
        ' caller can restart or resume a walk from any id it kept.
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextMachGroup_32(nMGroupId)
        Else
            Return OblanorGetNextMachGroup_64(nMGroupId)
        End If
    End Function
    Public Function OblanorGetLastMachGroup() As Integer
        ' This is where a reverse walk starts. The walk continues through OblanorGetPrevMachGroup.
        If (IntPtr.Size = 4) Then
            Return OblanorGetLastMachGroup_32()
        Else
            Return OblanorGetLastMachGroup_64()
        End If
    End Function
    ''' <summary>
    ''' Reverse walk: start from OblanorGetLastMachGroup and pass the last id returned.
    ''' </summary>
    Public Function OblanorGetPrevMachGroup(ByVal nMGroupId As Integer) As Integer
        ' The native parameter is named nNextMGroupId, the mirror image of nPrevMGroupId in the
        ' forward walk.
        If (IntPtr.Size = 4) Then
            Return OblanorGetPrevMachGroup_32(nMGroupId)
        Else
            Return OblanorGetPrevMachGroup_64(nMGroupId)
        End If
    End Function
    Public Function OblanorGetMachGroupNewName(ByRef sName As String) As Boolean
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            ' sName is sent as a UTF-16 string, and the new name comes back as a native pointer in
            ' nPtr.
            bOk = OblanorGetMachGroupNewName_32(sName, nPtr)
        Else
            bOk = OblanorGetMachGroupNewName_64(sName, nPtr)
        End If
        If bOk Then
            ' On success the caller's sName is overwritten with the engine's text. A caller that
            ' wants to keep its input must copy it before the call.
            sName = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            ' On failure sName is cleared instead of keeping the input, so the caller loses what
            ' it passed in either way.
            sName = String.Empty
        End If
        Return bOk
    End Function
    ''' <summary>
    ''' The optional machine name defaults to "", which is marshalled as an empty UTF-16 string and
    ''' not as a null pointer. The Integer result is returned without being read here.
    ''' </summary>
    Public Function OblanorAddMachGroup(ByVal sName As String, Optional ByVal sMachineName As String = "") As Integer
        If (IntPtr.Size = 4) Then
            Return OblanorAddMachGroup_32(sName, sMachineName)
        Else
            Return OblanorAddMachGroup_64(sName, sMachineName)
        End If
    End Function
    ''' <summary>
    ''' The source group is named by sSouName. The target name defaults to "", passed as an empty
    ''' string. As with OblanorAddMachGroup, the Integer result is forwarded unchanged.
    ''' </summary>
    Public Function OblanorCopyMachGroup(ByVal sSouName As String, Optional ByVal sName As String = "") As Integer
        If (IntPtr.Size = 4) Then
            Return OblanorCopyMachGroup_32(sSouName, sName)
        Else
            Return OblanorCopyMachGroup_64(sSouName, sName)
        End If
    End Function
    ''' <summary>
    ''' Removal is by id, while the copy above is by name. Resolve a name with
    ''' OblanorGetMachGroupId first.
    ''' </summary>
    Public Function OblanorRemoveMachGroup(ByVal nMGroupId As Integer) As Boolean
        ' The engine's Boolean result is returned unchanged.
        If (IntPtr.Size = 4) Then
            Return OblanorRemoveMachGroup_32(nMGroupId)
        Else
            Return OblanorRemoveMachGroup_64(nMGroupId)
        End If
    End Function
    ''' <summary>
    ''' The group is found by id and renamed to sNewName. This call returns an Integer, while
    ''' OblanorRemoveMachGroup returns a Boolean, so callers must test the two results differently.
    ''' </summary>
    Public Function OblanorChangeMachGroupName(ByVal nMGroupId As Integer, ByVal sNewName As String) As Integer
        If (IntPtr.Size = 4) Then
            Return OblanorChangeMachGroupName_32(nMGroupId, sNewName)
        Else
            Return OblanorChangeMachGroupName_64(nMGroupId, sNewName)
        End If
    End Function
    ''' <summary>
    ''' The name of group nMGroupId is read with the copy-then-free pattern. The name is
    ''' String.Empty when the engine reports failure.
    ''' </summary>
    Public Function OblanorGetMachGroupName(ByVal nMGroupId As Integer, ByRef sMachGrpName As String) As Boolean
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            bOk = OblanorGetMachGroupName_32(nMGroupId, nPtr)
        Else
            bOk = OblanorGetMachGroupName_64(nMGroupId, nPtr)
        End If
        If bOk Then
            sMachGrpName = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            sMachGrpName = String.Empty
        End If
        Return bOk
    End Function
    ''' <summary>
    ''' This is the same pattern as OblanorGetMachGroupName, but it reads the second string the
    ''' engine keeps for group nMGroupId.
    ''' </summary>
    Public Function OblanorGetMachGroupMachineName(ByVal nMGroupId As Integer, ByRef sMachineName As String) As Boolean
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            bOk = OblanorGetMachGroupMachineName_32(nMGroupId, nPtr)
        Else
            bOk = OblanorGetMachGroupMachineName_64(nMGroupId, nPtr)
        End If
        If bOk Then
            sMachineName = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            sMachineName = String.Empty
        End If
        Return bOk
    End Function
    ''' <summary>
    ''' This call is the name-to-id lookup that pairs with OblanorGetMachGroupName. Its result feeds
    ''' the id-based calls such as remove, rename and select.
    ''' </summary>
    Public Function OblanorGetMachGroupId(ByVal sMachGrpName As String) As Integer
        If (IntPtr.Size = 4) Then
            Return OblanorGetMachGroupId_32(sMachGrpName)
        Else
            Return OblanorGetMachGroupId_64(sMachGrpName)
        End If
    End Function
    ''' <summary>
    ''' The selection is held in the engine. OblanorGetCurrMachGroup reads it back, and
    ''' OblanorResetCurrMachGroup undoes it.
    ''' </summary>
    Public Function OblanorSetCurrMachGroup(ByVal nMGroupId As Integer) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSetCurrMachGroup_32(nMGroupId)
        Else
            Return OblanorSetCurrMachGroup_64(nMGroupId)
        End If
    End Function
    ''' <summary>
    ''' This call takes no id. It clears whatever OblanorSetCurrMachGroup selected, as far as the
    ''' engine's Boolean reports.
    ''' </summary>
    Public Function OblanorResetCurrMachGroup() As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorResetCurrMachGroup_32()
        Else
            Return OblanorResetCurrMachGroup_64()
        End If
    End Function
    ''' <summary>
    ''' The engine's current group id is returned as is. This module does not map it to a name, so
    ''' use OblanorGetMachGroupName for that.
    ''' </summary>
    Public Function OblanorGetCurrMachGroup() As Integer
        If (IntPtr.Size = 4) Then
            Return OblanorGetCurrMachGroup_32()
        Else
            Return OblanorGetCurrMachGroup_64()
        End If
    End Function

    ' Gestione DispPhase
    Public Function OblanorAddPhase() As Integer
        ' The Integer returned by the engine is passed on unchanged. OblanorGetPhaseCount reports
        ' the total number of phases afterwards.
        If (IntPtr.Size = 4) Then
            Return OblanorAddPhase_32()
        Else
            Return OblanorAddPhase_64()
        End If
    End Function
    ''' <summary>
    ''' bForced defaults to False. A .NET Boolean parameter is marshalled as a 4-byte Win32 BOOL,
    ''' which the native side must expect.
    ''' </summary>
    Public Function OblanorSetCurrPhase(ByVal nPhase As Integer, Optional ByVal bForced As Boolean = False) As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorSetCurrPhase_32(nPhase, bForced)
        Else
            Return OblanorSetCurrPhase_64(nPhase, bForced)
        End If
    End Function
    ''' <summary>
    ''' This reads the phase the engine currently holds as selected, which is the one set by
    ''' OblanorSetCurrPhase.
    ''' </summary>
    Public Function OblanorGetCurrPhase() As Integer
        If (IntPtr.Size = 4) Then
            Return OblanorGetCurrPhase_32()
        Else
            Return OblanorGetCurrPhase_64()
        End If
    End Function
    ''' <summary>
    ''' This call takes no argument, so the engine decides which phase counts as last.
    ''' </summary>
    Public Function OblanorRemoveLastPhase() As Boolean
        If (IntPtr.Size = 4) Then
            Return OblanorRemoveLastPhase_32()
        Else
            Return OblanorRemoveLastPhase_64()
        End If
    End Function
    Public Function OblanorGetPhaseCount() As Integer
        ' The count comes straight from the engine, so phases added with OblanorAddPhase and
        ' removed with OblanorRemoveLastPhase are reflected without any caching here.
        If (IntPtr.Size = 4) Then
            Return OblanorGetPhaseCount_32()
        Else
            Return OblanorGetPhaseCount_64()
        End If
    End Function
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '                            METODI RAWPART
    '-------------------------------------------------------------------------------
    Public Function OblanorGetRawPartCount() As Integer
        ' The raw-part count comes from the engine and can differ from the number of ids a walk
        ' visits if raw parts change in between.
        If (IntPtr.Size = 4) Then
            Return OblanorGetRawPartCount_32()
        Else
            Return OblanorGetRawPartCount_64()
        End If
    End Function
    Public Function OblanorGetFirstRawPart() As Integer
        ' This is where a walk over raw parts starts. The walk continues through
        ' OblanorGetNextRawPart, passing the last id returned.
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstRawPart_32()
        Else
            Return OblanorGetFirstRawPart_64()
        End If
    End Function
    Public Function OblanorGetNextRawPart(ByVal nRawId As Integer) As Integer
        ' The native parameter is named nPrevRawPartId. No cursor is held here, so the id passed
        ' in is the whole state of the walk.
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextRawPart_32(nRawId)
        Else
            Return OblanorGetNextRawPart_64(nRawId)
        End If
    End Function
    Public Function OblanorAddRawPart(ByRef ptOrig As Point3d, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Integer
        ' ptOrig and Color are ByRef, so the structures reach the engine as pointers to the
        ' caller's values. The three sizes go by value. The Integer result is forwarded unchanged.
        If (IntPtr.Size = 4) Then
            Return OblanorAddRawPart_32(ptOrig, dLength, dWidth, dHeight, Color)
        Else
            Return OblanorAddRawPart_64(ptOrig, dLength, dWidth, dHeight, Color)
        End If
    End Function
    Public Function OblanorModifyRawPart(ByVal nRawId As Integer, ByRef ptOrig As Point3d, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Boolean
        ' This redefines origin, sizes and colour of raw part nRawId in one call, with the same
        ' structure marshalling as OblanorAddRawPart.
        If (IntPtr.Size = 4) Then
            Return OblanorModifyRawPart_32(nRawId, ptOrig, dLength, dWidth, dHeight, Color)
        Else
            Return OblanorModifyRawPart_64(nRawId, ptOrig, dLength, dWidth, dHeight, Color)
        End If
    End Function
    '---------------------------------------------------------------------------
    Public Function OblanorModifyRawPart(ByVal nRawId As Integer, ByVal nCrvId As Integer, ByVal dOverMat As Double, ByVal dDummy As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Boolean
        ' This overload forwards to the OblanorModifyRawPart2 entry point, which takes a curve id,
        ' an over-material value, a height and a colour instead of an origin and three box sizes.
        If (IntPtr.Size = 4) Then
            Return OblanorModifyRawPart2_32(nRawId, nCrvId, dOverMat, dHeight, Color)
        Else
            Return OblanorModifyRawPart2_64(nRawId, nCrvId, dOverMat, dHeight, Color)
        End If
    End Function
    Public Function OblanorModifyRawPart(ByVal nRawId As Integer, ByVal nCrvId As Integer, ByVal dOverMat As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Boolean
        ' This overload has the same native shape as OblanorModifyRawPart2. It calls the same
        ' entry point as the overload above.
        If (IntPtr.Size = 4) Then
            Return OblanorModifyRawPart2_32(nRawId, nCrvId, dOverMat, dHeight, Color)
        Else
            Return OblanorModifyRawPart2_64(nRawId, nCrvId, dOverMat, dHeight, Color)
        End If
    End Function
    Public Function OblanorModifyRawPartSize(ByVal nRawId As Integer, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double) As Boolean
        ' This changes only the three sizes of nRawId. Origin and colour are not passed and so
        ' cannot be altered through this call.
        If (IntPtr.Size = 4) Then
            Return OblanorModifyRawPartSize_32(nRawId, dLength, dWidth, dHeight)
        Else
            Return OblanorModifyRawPartSize_64(nRawId, dLength, dWidth, dHeight)
        End If
    End Function
    Public Function OblanorModifyRawPartHeight(ByVal nRawId As Integer, ByVal dHeight As Double) As Boolean
        ' This is the narrowest change available here, a new height only. Length and width are
        ' left to the engine's stored values.
        If (IntPtr.Size = 4) Then
            Return OblanorModifyRawPartHeight_32(nRawId, dHeight)
        Else
            Return OblanorModifyRawPartHeight_64(nRawId, dHeight)
        End If
    End Function
    Public Function OblanorKeepRawPart(ByVal nRawId As Integer, Optional ByVal nSouPhase As Integer = 0) As Boolean
        ' nSouPhase defaults to 0 and is forwarded unchanged. The wrapper gives 0 no meaning of
        ' its own.
        If (IntPtr.Size = 4) Then
            Return OblanorKeepRawPart_32(nRawId, nSouPhase)
        Else
            Return OblanorKeepRawPart_64(nRawId, nSouPhase)
        End If
    End Function
    Public Function OblanorVerifyRawPartPhase(ByVal nRawId As Integer, ByVal nPhase As Integer) As Boolean
        ' The phase to check is given explicitly. OblanorVerifyRawPartCurrPhase below uses the
        ' engine's current phase instead.
        If (IntPtr.Size = 4) Then
            Return OblanorVerifyRawPartPhase_32(nRawId, nPhase)
        Else
            Return OblanorVerifyRawPartPhase_64(nRawId, nPhase)
        End If
    End Function
    Public Function OblanorVerifyRawPartCurrPhase(ByVal nRawId As Integer) As Boolean
        ' This variant takes the phase from the engine's current phase, so its result depends on
        ' the last OblanorSetCurrPhase call.
        If (IntPtr.Size = 4) Then
            Return OblanorVerifyRawPartCurrPhase_32(nRawId)
        Else
            Return OblanorVerifyRawPartCurrPhase_64(nRawId)
        End If
    End Function
    ''' <summary>
    ''' Scoped to the current phase. OblanorRemoveRawPart below takes no phase.
    ''' </summary>
    Public Function OblanorRemoveRawPartFromCurrPhase(ByVal nRawId As Integer) As Boolean
        ' The engine's current phase decides the scope, so call OblanorSetCurrPhase first if
        ' another phase is meant.
        If (IntPtr.Size = 4) Then
            Return OblanorRemoveRawPartFromCurrPhase_32(nRawId)
        Else
            Return OblanorRemoveRawPartFromCurrPhase_64(nRawId)
        End If
    End Function
    Public Function OblanorRemoveRawPart(ByVal nRawId As Integer) As Boolean
        ' This passes only the raw part id, with no phase argument.
        If (IntPtr.Size = 4) Then
            Return OblanorRemoveRawPart_32(nRawId)
        Else
            Return OblanorRemoveRawPart_64(nRawId)
        End If
    End Function
    Public Function OblanorMoveToCornerRawPart(ByVal nRawId As Integer, ByRef ptCorner As Point3d, ByVal nFlag As Integer) As Boolean
        ' nFlag is forwarded as given. Its values are interpreted only by the engine, and ptCorner
        ' is sent as a pointer to the caller's Point3d.
        If (IntPtr.Size = 4) Then
            Return OblanorMoveToCornerRawPart_32(nRawId, ptCorner, nFlag)
        Else
            Return OblanorMoveToCornerRawPart_64(nRawId, ptCorner, nFlag)
        End If
    End Function
    Public Function OblanorMoveRawPart(ByVal nRawId As Integer, ByRef vtMove As Vector3d) As Boolean
        ' vtMove is passed as a pointer to the caller's Vector3d, so the structure is not copied
        ' onto the call stack.
        If (IntPtr.Size = 4) Then
            Return OblanorMoveRawPart_32(nRawId, vtMove)
        Else
            Return OblanorMoveRawPart_64(nRawId, vtMove)
        End If
    End Function
    Public Function OblanorRotateRawPart(ByVal nRawId As Integer, ByRef vtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
        ' The axis goes by reference and the angle by value. The wrapper does not convert units,
        ' so the angle reaches the engine exactly as given.
        If (IntPtr.Size = 4) Then
            Return OblanorRotateRawPart_32(nRawId, vtAx, dAngDeg)
        Else
            Return OblanorRotateRawPart_64(nRawId, vtAx, dAngDeg)
        End If
    End Function
    Public Function OblanorGetRawPartCenter(ByVal nRawId As Integer, ByRef ptCen As Point3d) As Boolean
        ' ptCen is filled by the engine through the pointer. On failure it keeps whatever the
        ' engine left, because this wrapper does not reset it.
        If (IntPtr.Size = 4) Then
            Return OblanorGetRawPartCenter_32(nRawId, ptCen)
        Else
            Return OblanorGetRawPartCenter_64(nRawId, ptCen)
        End If
    End Function
    Public Function OblanorGetRawPartBBox(ByVal nRawId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
        ' This overload returns the two corner points directly. The BBox3d overload below wraps
        ' the same call.
        If (IntPtr.Size = 4) Then
            Return OblanorGetRawPartBBox_32(nRawId, ptMin, ptMax)
        Else
            Return OblanorGetRawPartBBox_64(nRawId, ptMin, ptMax)
        End If
    End Function
    Public Function OblanorGetRawPartBBox(ByVal nRawId As Integer, ByRef b3Box As BBox3d) As Boolean
        ' Setup runs before the engine is called, so a failed lookup returns False with the box as
        ' Setup left it rather than partly filled.
        b3Box.Setup()
        ' Impiego dei punti visuali
        Dim ptMin As Point3d, ptMax As Point3d
        If (IntPtr.Size = 4) Then
            ' An early return leaves b3Box exactly as Setup prepared it, because no Add call has
            ' run yet.
            If Not OblanorGetRawPartBBox_32(nRawId, ptMin, ptMax) Then
                Return False
            End If
        Else
            If Not OblanorGetRawPartBBox_64(nRawId, ptMin, ptMax) Then
                Return False
            End If
        End If
        ' Adding both corners to the prepared box gives its extent. The order of the two Add calls
        ' does not matter for a min/max pair.
        b3Box.Add(ptMin)
        b3Box.Add(ptMax)
        Return True
    End Function
    Public Function OblanorSplitFlatRawPartWithMachinings(ByVal nRawId As Integer, ByVal nMchId() As Integer) As Integer
        If (IntPtr.Size = 4) Then
            ' The array length goes with the array as the count, and the Integer array is passed
            ' as a pointer to its elements. A Nothing array raises a NullReferenceException on
            ' .Length before the engine is reached.
            Return OblanorSplitFlatRawPartWithMachinings_32(nRawId, nMchId.Length, nMchId)
        Else
            Return OblanorSplitFlatRawPartWithMachinings_64(nRawId, nMchId.Length, nMchId)
        End If
    End Function
    Public Function OblanorGetPartInRawPartCount(ByVal nRawId As Integer) As Integer
        ' This counts the parts the engine places in nRawId. The walk below visits the same set by
        ' id.
        If (IntPtr.Size = 4) Then
            Return OblanorGetPartInRawPartCount_32(nRawId)
        Else
            Return OblanorGetPartInRawPartCount_64(nRawId)
        End If
    End Function
    ''' <summary>
    ''' Parts in a raw part are walked with this call and OblanorGetNextPartInRawPart(previous part
    ''' id).
    ''' </summary>
    Public Function OblanorGetFirstPartInRawPart(ByVal nRawId As Integer) As Integer
        If (IntPtr.Size = 4) Then
            ' The engine returns the first part id for nRawId. Later steps pass only the part id,
            ' so the raw part is fixed by this first call.
            Return OblanorGetFirstPartInRawPart_32(nRawId)
        Else
            Return OblanorGetFirstPartInRawPart_64(nRawId)
        End If
    End Function
    Public Function OblanorGetNextPartInRawPart(ByVal nPartId As Integer) As Integer
        ' Only the previous part id is passed, which means the engine finds the raw part from the
        ' part itself.
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextPartInRawPart_32(nPartId)
        Else
            Return OblanorGetNextPartInRawPart_64(nPartId)
        End If
    End Function
    Public Function OblanorAddPartToRawPart(ByVal nPartId As Integer, ByRef ptPos As Point3d, ByVal nRawId As Integer) As Boolean
        ' The part id comes first, the position is passed as a pointer, and the raw part id comes
        ' last. The order matches the native declaration and must stay aligned with it.
        If (IntPtr.Size = 4) Then
            Return OblanorAddPartToRawPart_32(nPartId, ptPos, nRawId)
        Else
            Return OblanorAddPartToRawPart_64(nPartId, ptPos, nRawId)
        End If
    End Function
    Public Function OblanorGetRawPartFromPart(ByVal nPartId As Integer) As Integer
        ' This is the reverse lookup from a part to its raw part. The Integer result is forwarded
        ' unchanged.
        If (IntPtr.Size = 4) Then
            Return OblanorGetRawPartFromPart_32(nPartId)
        Else
            Return OblanorGetRawPartFromPart_64(nPartId)
        End If
    End Function
    Public Function OblanorRemovePartFromRawPart(ByVal nPartId As Integer) As Boolean
        ' Only the part id is needed. The raw part is not named in this call.
        If (IntPtr.Size = 4) Then
            Return OblanorRemovePartFromRawPart_32(nPartId)
        Else
            Return OblanorRemovePartFromRawPart_64(nPartId)
        End If
    End Function
    Public Function OblanorMovePartInRawPart(ByVal nRawId As Integer, ByRef vtMove As Vector3d) As Boolean
        ' The moving vector is passed as a pointer, in the same way as OblanorMoveRawPart. The id
        ' argument is named nRawId in both this wrapper and its import.
        If (IntPtr.Size = 4) Then
            Return OblanorMovePartInRawPart_32(nRawId, vtMove)
        Else
            Return OblanorMovePartInRawPart_64(nRawId, vtMove)
        End If
    End Function
    Public Function OblanorRotatePartInRawPart(ByVal nRawId As Integer, ByRef vtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
        ' This mirrors OblanorRotateRawPart, with the axis by reference and the angle by value. It
        ' forwards to the PartInRawPart entry point.
        If (IntPtr.Size = 4) Then
            Return OblanorRotatePartInRawPart_32(nRawId, vtAx, dAngDeg)
        Else
            Return OblanorRotatePartInRawPart_64(nRawId, vtAx, dAngDeg)
        End If
    End Function
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '                            METODI TABLE
    '-------------------------------------------------------------------------------
    Public Function OblanorSetTable(ByVal sTable As String) As Boolean
        If (IntPtr.Size = 4) Then
            ' The table name is sent as UTF-16. OblanorChangeTable below takes the same name plus
            ' a display-update flag.
            Return OblanorSetTable_32(sTable)
        Else
            Return OblanorSetTable_64(sTable)
        End If
    End Function
    Public Function OblanorSetTableAreaOffset(ByVal dOffsXP As Double, ByVal dOffsYP As Double, ByVal dOffsXM As Double, ByVal dOffsYM As Double) As Boolean
        ' The four offsets are forwarded in the order XP, YP, XM, YM. OblanorGetTableAreaOffset
        ' reads offsets back per area index as two points.
        If (IntPtr.Size = 4) Then
            Return OblanorSetTableAreaOffset_32(dOffsXP, dOffsYP, dOffsXM, dOffsYM)
        Else
            Return OblanorSetTableAreaOffset_64(dOffsXP, dOffsYP, dOffsXM, dOffsYM)
        End If
    End Function
    Public Function OblanorGetTableName(ByRef sTableName As String) As Boolean
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        ' The name comes back through a native pointer, using the same copy-then-free pattern as
        ' the machine name getters.
        If (IntPtr.Size = 4) Then
            bOk = OblanorGetTableName_32(nPtr)
        Else
            bOk = OblanorGetTableName_64(nPtr)
        End If
        If bOk Then
            sTableName = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            sTableName = String.Empty
        End If
        Return bOk
    End Function
    Public Function OblanorGetTableRef(ByVal nInd As Integer, ByRef ptPos As Point3d) As Boolean
        ' nInd selects one reference point of the table, and the engine fills ptPos through the
        ' pointer.
        If (IntPtr.Size = 4) Then
            Return OblanorGetTableRef_32(nInd, ptPos)
        Else
            Return OblanorGetTableRef_64(nInd, ptPos)
        End If
    End Function
    Public Function OblanorGetTableArea(ByVal nInd As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
        ' The area is selected by nInd and returned as two corner points. The BBox3d overload
        ' below is built on the same call.
        If (IntPtr.Size = 4) Then
            Return OblanorGetTableArea_32(nInd, ptMin, ptMax)
        Else
            Return OblanorGetTableArea_64(nInd, ptMin, ptMax)
        End If
    End Function
    Public Function OblanorGetTableArea(ByVal nInd As Integer, ByRef b3Box As BBox3d) As Boolean
        ' The box is prepared before the engine is called, so a failure leaves it as Setup made
        ' it.
        b3Box.Setup()
        ' Impiego dei punti visuali
        Dim ptMin As Point3d, ptMax As Point3d
        If (IntPtr.Size = 4) Then
            If Not OblanorGetTableArea_32(nInd, ptMin, ptMax) Then
                Return False
            End If
        Else
            If Not OblanorGetTableArea_64(nInd, ptMin, ptMax) Then
                Return False
            End If
        End If
        ' Min and max go into the box only after the engine reports success.
        b3Box.Add(ptMin)
        b3Box.Add(ptMax)
        Return True
    End Function
    Public Function OblanorGetTableAreaOffset(ByVal nInd As Integer, ByRef ptMinOffs As Point3d, ByRef ptMaxOffs As Point3d) As Boolean
        ' This returns the offset area for index nInd as two points. The four values set by
        ' OblanorSetTableAreaOffset are not read back individually.
        If (IntPtr.Size = 4) Then
            Return OblanorGetTableAreaOffset_32(nInd, ptMinOffs, ptMaxOffs)
        Else
            Return OblanorGetTableAreaOffset_64(nInd, ptMinOffs, ptMaxOffs)
        End If
    End Function
    Public Function OblanorGetTableAreaOffset(ByVal nInd As Integer, ByRef b3BoxOffs As BBox3d) As Boolean
        ' This is the same prepare, query and add sequence as OblanorGetTableArea, applied to the
        ' offset area.
        b3BoxOffs.Setup()
        ' Impiego dei punti visuali
        Dim ptMinOffs As Point3d, ptMaxOffs As Point3d
        If (IntPtr.Size = 4) Then
            If Not OblanorGetTableAreaOffset_32(nInd, ptMinOffs, ptMaxOffs) Then
                Return False
            End If
        Else
            If Not OblanorGetTableAreaOffset_64(nInd, ptMinOffs, ptMaxOffs) Then
                Return False
            End If
        End If
        ' Both offset corners are added only after a successful query, so a failed call leaves the
        ' box without points.
        b3BoxOffs.Add(ptMinOffs)
        b3BoxOffs.Add(ptMaxOffs)
        Return True
    End Function

    Public Function OblanorChangeTable(ByVal sTable As String, ByVal bUpdateDisp As Boolean) As Boolean
        ' This is the same name as OblanorSetTable, plus bUpdateDisp, which is marshalled as a
        ' 4-byte BOOL.
        If (IntPtr.Size = 4) Then
            Return OblanorChangeTable_32(sTable, bUpdateDisp)
        Else
            Return OblanorChangeTable_64(sTable, bUpdateDisp)
        End If
    End Function
    Public Function OblanorShowOnlyTable(ByVal bVal As Boolean) As Boolean
        ' The Boolean is forwarded as a 4-byte BOOL, and the engine's Boolean result is returned
        ' unchanged.
        If (IntPtr.Size = 4) Then
            Return OblanorShowOnlyTable_32(bVal)
        Else
            Return OblanorShowOnlyTable_64(bVal)
        End If
    End Function
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '                           METODI DISPAXIS 
    '-------------------------------------------------------------------------------
    Public Function OblanorMoveDispAxis(ByVal sName As String, ByVal dPos As Double) As Integer
        If (IntPtr.Size = 4) Then
            ' The axis is found by name, sent as UTF-16, and gets a position. The Integer result
            ' is not interpreted here.
            Return OblanorMoveDispAxis_32(sName, dPos)
        Else
            Return OblanorMoveDispAxis_64(sName, dPos)
        End If
    End Function
    Public Function OblanorRemoveDispAxis(ByVal sName As String) As Integer
        ' The name-based counterpart of OblanorMoveDispAxis. It also returns an Integer.
        If (IntPtr.Size = 4) Then
            Return OblanorRemoveDispAxis_32(sName)
        Else
            Return OblanorRemoveDispAxis_64(sName)
        End If
    End Function
    Public Function OblanorKeepAllDispAxes(Optional ByVal nSouPhase As Integer = 0) As Boolean
        ' nSouPhase defaults to 0, the same default as OblanorKeepRawPart and OblanorKeepFixture,
        ' and is forwarded unchanged.
        If (IntPtr.Size = 4) Then
            Return OblanorKeepAllDispAxes_32(nSouPhase)
        Else
            Return OblanorKeepAllDispAxes_64(nSouPhase)
        End If
    End Function
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '                          METODI FIXTURE
    '-------------------------------------------------------------------------------
    Public Function OblanorAddFixture(ByVal sName As String, ByRef ptPos As Point3d, ByVal dAngRotDeg As Double,
                                  ByVal dMov As Double) As Integer
        ' The name goes as UTF-16, the position as a pointer, and the angle and mobile value by
        ' value. The Integer result is returned as is.
        If (IntPtr.Size = 4) Then
            Return OblanorAddFixture_32(sName, ptPos, dAngRotDeg, dMov)
        Else
            Return OblanorAddFixture_64(sName, ptPos, dAngRotDeg, dMov)
        End If
    End Function
    Public Function OblanorKeepFixture(ByVal nFixtId As Integer, Optional ByVal nSouPhase As Integer = 0) As Boolean
        ' nSouPhase defaults to 0 and is forwarded unchanged, as in the other Keep calls.
        If (IntPtr.Size = 4) Then
            Return OblanorKeepFixture_32(nFixtId, nSouPhase)
        Else
            Return OblanorKeepFixture_64(nFixtId, nSouPhase)
        End If
    End Function
    Public Function OblanorRemoveFixture(ByVal nFixtId As Integer) As Boolean
        ' The fixture is removed by id only, with no phase argument.
        If (IntPtr.Size = 4) Then
            Return OblanorRemoveFixture_32(nFixtId)
        Else
            Return OblanorRemoveFixture_64(nFixtId)
        End If
    End Function
    Public Function OblanorVerifyFixture(ByVal nFixtId As Integer) As Boolean
        ' The check is by fixture id alone. Unlike the raw part checks, this call has no phase
        ' argument.
        If (IntPtr.Size = 4) Then
            Return OblanorVerifyFixture_32(nFixtId)
        Else
            Return OblanorVerifyFixture_64(nFixtId)
        End If
    End Function
    Public Function OblanorGetFirstFixture() As Integer
        ' This is where a walk over fixtures starts. The walk continues through
        ' OblanorGetNextFixture.
        If (IntPtr.Size = 4) Then
            Return OblanorGetFirstFixture_32()
        Else
            Return OblanorGetFirstFixture_64()
        End If
    End Function
    ''' <summary>
    ''' Fixtures are walked from OblanorGetFirstFixture by passing the last id returned.
    ''' </summary>
    Public Function OblanorGetNextFixture(ByVal nFixtId As Integer) As Integer
        ' No cursor is held here. The id passed in carries the whole position of the walk.
        If (IntPtr.Size = 4) Then
            Return OblanorGetNextFixture_32(nFixtId)
        Else
            Return OblanorGetNextFixture_64(nFixtId)
        End If
    End Function
    Public Function OblanorMoveFixture(ByVal nFixtId As Integer, ByRef vtMove As Vector3d) As Boolean
        ' vtMove is passed as a pointer to the caller's Vector3d.
        If (IntPtr.Size = 4) Then
            Return OblanorMoveFixture_32(nFixtId, vtMove)
        Else
            Return OblanorMoveFixture_64(nFixtId, vtMove)
        End If
    End Function
    Public Function OblanorRotateFixture(ByVal nFixtId As Integer, ByVal dDeltaAngDeg As Double) As Boolean
        ' Only an angle change is passed, with no axis, unlike OblanorRotateRawPart, which takes
        ' an axis vector.
        If (IntPtr.Size = 4) Then
            Return OblanorRotateFixture_32(nFixtId, dDeltaAngDeg)
        Else
            Return OblanorRotateFixture_64(nFixtId, dDeltaAngDeg)
        End If
    End Function
    Public Function OblanorSetFixtureLink(ByVal nFixtId As Integer, ByVal sTaLink As String) As Boolean
        ' sTaLink is sent as UTF-16 and its text is not checked here.
        If (IntPtr.Size = 4) Then
            Return OblanorSetFixtureLink_32(nFixtId, sTaLink)
        Else
            Return OblanorSetFixtureLink_64(nFixtId, sTaLink)
        End If
    End Function
    ''' <summary>
    ''' Takes a change (dDeltaMov). OblanorSetFixtureMobile below takes the value dMov instead.
    ''' </summary>
    Public Function OblanorMoveFixtureMobile(ByVal nFixtId As Integer, ByVal dDeltaMov As Double) As Boolean
        ' The delta is forwarded as given, so calling this twice with 5 asks the engine for two
        ' separate changes of 5.
        If (IntPtr.Size = 4) Then
            Return OblanorMoveFixtureMobile_32(nFixtId, dDeltaMov)
        Else
            Return OblanorMoveFixtureMobile_64(nFixtId, dDeltaMov)
        End If
    End Function
    Public Function OblanorSetFixtureMobile(ByVal nFixtId As Integer, ByVal dMov As Double) As Boolean
        ' The value is forwarded as given, so calling this twice with 5 sends 5 both times.
        If (IntPtr.Size = 4) Then
            Return OblanorSetFixtureMobile_32(nFixtId, dMov)
        Else
            Return OblanorSetFixtureMobile_64(nFixtId, dMov)
        End If
    End Function
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '                          METODI DATABASE TOOLS
    '-------------------------------------------------------------------------------
    ' Ritorno il nome che un eventuale nuova utensile dovrebbe avere, ma mai creato.
    Public Function OblanorTdbGetToolNewName(ByRef sName As String) As Boolean
        ' sName is in and out, as in OblanorGetMachGroupNewName. It is cleared when the engine
        ' fails.
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            ' sName goes in as UTF-16, and the proposed name comes back through nPtr for copying
            ' and freeing.
            bOk = OblanorTdbGetToolNewName_32(sName, nPtr)
        Else
            bOk = OblanorTdbGetToolNewName_64(sName, nPtr)
        End If
        If bOk Then
            ' The returned text is copied into sName before the native buffer is released.
            sName = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            sName = String.Empty
        End If
        Return bOk
    End Function
    ' Aggiunta di una nuova sede utensile (se non esistente). Il nome è il codice della sede.
    Public Function OblanorTdbAddTool(ByVal sName As String, ByVal nType As Integer) As Boolean
        If (IntPtr.Size = 4) Then
            ' The code name is sent as UTF-16, and nType goes by value. The Boolean result is
            ' forwarded unchanged.
            Return OblanorTdbAddTool_32(sName, nType)
        Else
            Return OblanorTdbAddTool_64(sName, nType)
        End If
    End Function
    ' Copia una sede utensile. Il nome di Source e di Target sono i codici delle sedi.
    Public Function OblanorTdbCopyTool(ByVal sSource As String, ByVal sName As String) As Boolean
        If (IntPtr.Size = 4) Then
            ' Source and target codes are both sent as UTF-16 strings in that order. Swapping them
            ' would copy in the wrong direction.
            Return OblanorTdbCopyTool_32(sSource, sName)
        Else
            Return OblanorTdbCopyTool_64(sSource, sName)
        End If
    End Function
    ' Rimozione di una sede utensile esistente. Il nome è il codice della sede.
    Public Function OblanorTdbRemoveTool(ByVal sName As String) As Boolean
        If (IntPtr.Size = 4) Then
            ' Removal is by code only. No type or family is passed.
            Return OblanorTdbRemoveTool_32(sName)
        Else
            Return OblanorTdbRemoveTool_64(sName)
        End If
    End Function
    ' Preleva le sedi di una famiglia e ne ritorna la prima, il nome è il codice della sede
    ' Se non ci sono più sedi, ritorna false e stringa vuota
    Public Function OblanorTdbGetFirstTool(ByVal nFamily As Integer, ByRef sName As String, ByRef nType As Integer) As Boolean
        Dim nPtr As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            ' nType is written by the engine through ByRef. Unlike sName, the wrapper does not
            ' reset it on failure.
            bOk = OblanorTdbGetFirstTool_32(nFamily, nPtr, nType)
        Else
            bOk = OblanorTdbGetFirstTool_64(nFamily, nPtr, nType)
        End If
        If bOk Then
            ' The code is copied from the native buffer before the buffer is freed.
            sName = Marshal.PtrToStringUni(nPtr)
            OblanorFreeMemory(nPtr)
        Else
            sName = String.Empty
        End If
        Return bOk
    End Function

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastMachMgrErrorString", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastMachMgrErrorString_32() As IntPtr
    End Function
    ''' <summary>
    ''' Most imports in this block name C_sDllEgn, which is selected when IntPtr.Size is 4. The
    ''' 64-bit block further down mirrors this one with C_sDllEgn64 and the same entry point names.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachMgrWarningId", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachMgrWarningId_32(ByVal nInd As Integer) As Integer
    End Function
    ''' <summary>
    ''' A String return type is avoided here so that the pointer can be released through
    ''' OblanorFreeMemory after copying.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachMgrWarningString", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachMgrWarningString_32(ByVal nInd As Integer) As IntPtr
    End Function
    ' Gestione macchine
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachines", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachines_32(ByRef nPtrNames As IntPtr, ByRef nPtrDirs As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode makes the String parameter go as a pointer to UTF-16 text, which matches the
    ''' PtrToStringUni decoding used for strings coming back.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCurrMachine", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCurrMachine_32(ByVal sMachineName As String) As Boolean
    End Function
    ''' <summary>
    ''' The ByRef IntPtr gives the engine the address of the managed variable, which receives the
    ''' pointer to the name buffer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrMachineName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachineName_32(ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrMachineDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachineDir_32(ByRef nPtr As IntPtr) As Boolean
    End Function
    ' Gestione Mach Group
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachGroupCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachGroupCount_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstMachGroup_32() As Integer
    End Function
    ''' <summary>
    ''' The parameter name records that the engine expects the previously returned group id, not a
    ''' position index.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextMachGroup_32(ByVal nPrevMGroupId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastMachGroup_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPrevMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPrevMachGroup_32(ByVal nNextMGroupId As Integer) As Integer
    End Function
    ''' <summary>
    ''' This import combines a Unicode string going in with a pointer coming out, so both CharSet
    ''' and the IntPtr pattern apply.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachGroupNewName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetMachGroupNewName_32(ByVal sName As String, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddMachGroup", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddMachGroup_32(ByVal sName As String, ByVal sMachineName As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorCopyMachGroup", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCopyMachGroup_32(ByVal sSouName As String, ByVal sName As String) As Integer
    End Function
    ''' <summary>
    ''' No CharSet is given because the only argument is an Integer. A Boolean return is marshalled
    ''' as a 4-byte Win32 BOOL.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveMachGroup_32(ByVal nMGroupId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeMachGroupName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeMachGroupName_32(ByVal nMGroupId As Integer, ByVal sNewName As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachGroupName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachGroupName_32(ByVal nMGroupId As Integer, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachGroupMachineName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachGroupMachineName_32(ByVal nMGroupId As Integer, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMachGroupId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetMachGroupId_32(ByVal sMachGrpName As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCurrMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrMachGroup_32(ByVal nMGroupId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetCurrMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrMachGroup_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachGroup_32() As Integer
    End Function
    ' Gestione DispPhase
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddPhase_32() As Integer
    End Function
    ''' <summary>
    ''' Both Boolean values, the bForced argument and the result, are marshalled as 4-byte BOOLs.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrPhase_32(ByVal nPhase As Integer, ByVal bForced As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrPhase_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveLastPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveLastPhase_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPhaseCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhaseCount_32() As Integer
    End Function
    ' Gestione RawPart
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetRawPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartCount_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstRawPart_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextRawPart_32(ByVal nPrevRawPartId As Integer) As Integer
    End Function
    ''' <summary>
    ''' ByRef on the Point3d and Color3d parameters passes pointers to the structures, so the native
    ''' side must read them at the layout the structures define.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddRawPart_32(ByRef ptOrig As Point3d, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPart_32(ByVal nRawId As Integer, ByRef ptOrig As Point3d, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Boolean
    End Function
    ''' <summary>
    ''' This is the entry point reached by both curve-based OblanorModifyRawPart overloads. Its
    ''' argument list has five values.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyRawPart2", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPart2_32(ByVal nRawId As Integer, ByVal nCrvId As Integer, ByVal dOverMat As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyRawPartSize", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPartSize_32(ByVal nRawId As Integer, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorModifyRawPartHeight", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPartHeight_32(ByVal nRawId As Integer, ByVal dHeight As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorKeepRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorKeepRawPart_32(ByVal nRawId As Integer, ByVal nSouPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVerifyRawPartPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyRawPartPhase_32(ByVal nRawId As Integer, ByVal nPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVerifyRawPartCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyRawPartCurrPhase_32(ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveRawPartFromCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveRawPartFromCurrPhase_32(ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveRawPart_32(ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveToCornerRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveToCornerRawPart_32(ByVal nRawId As Integer, ByRef ptCorner As Point3d, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveRawPart_32(ByVal nRawId As Integer, ByRef vtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRotateRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotateRawPart_32(ByVal nRawId As Integer, ByRef vtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetRawPartCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartCenter_32(ByVal nRawId As Integer, ByRef ptCen As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetRawPartBBox", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartBBox_32(ByVal nRawId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' The Integer array is passed as a pointer to its first element, and nNumMch tells the engine
    ''' how many elements to read.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSplitFlatRawPartWithMachinings", CallingConvention:=C_nCallConv)>
    Private Function OblanorSplitFlatRawPartWithMachinings_32(ByVal nRawId As Integer, ByVal nNumMch As Integer, ByVal nMachId() As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPartInRawPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPartInRawPartCount_32(ByVal nRawId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstPartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstPartInRawPart_32(ByVal nRawId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextPartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextPartInRawPart_32(ByVal nPartId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddPartToRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddPartToRawPart_32(ByVal nPartId As Integer, ByRef ptPos As Point3d, ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetRawPartFromPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartFromPart_32(ByVal nPartId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemovePartFromRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemovePartFromRawPart_32(ByVal nPartId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMovePartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMovePartInRawPart_32(ByVal nRawId As Integer, ByRef vtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRotatePartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotatePartInRawPart_32(ByVal nRawId As Integer, ByRef vtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
    End Function
    ' Gestione table
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetTable", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetTable_32(ByVal sTable As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetTableAreaOffset", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetTableAreaOffset_32(ByVal dOffsXP As Double, ByVal dOffsYP As Double, ByVal dOffsXM As Double, ByVal dOffsYM As Double) As Boolean
    End Function
    ''' <summary>
    ''' No CharSet is needed because the only string travels back as an IntPtr.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTableName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableName_32(ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTableRef", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableRef_32(ByVal nInd As Integer, ByRef ptPos As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTableArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableArea_32(ByVal nInd As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTableAreaOffset", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableAreaOffset_32(ByVal nInd As Integer, ByRef ptMinOffs As Point3d, ByRef ptMaxOffs As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorChangeTable", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeTable_32(ByVal sTable As String, ByVal bUpdateDisp As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorShowOnlyTable", CallingConvention:=C_nCallConv)>
    Private Function OblanorShowOnlyTable_32(ByVal bVal As Boolean) As Boolean
    End Function
    ' Gestione DispAxis
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveDispAxis", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMoveDispAxis_32(ByVal sName As String, ByVal dPos As Double) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveDispAxis", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorRemoveDispAxis_32(ByVal sName As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorKeepAllDispAxes", CallingConvention:=C_nCallConv)>
    Private Function OblanorKeepAllDispAxes_32(ByVal nSouPhase As Integer) As Boolean
    End Function
    ' Gestione Fixture
    <DllImport(C_sDllEgn, EntryPoint:="OblanorAddFixture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddFixture_32(ByVal sName As String, ByRef ptPos As Point3d, ByVal dAngRotDeg As Double, ByVal dMov As Double) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorKeepFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorKeepFixture_32(ByVal nFixtId As Integer, ByVal nSouPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRemoveFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveFixture_32(ByVal nFixtId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorVerifyFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyFixture_32(ByVal nFixtId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstFixture_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextFixture_32(ByVal nFixtId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveFixture_32(ByVal nFixtId As Integer, ByRef vtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorRotateFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotateFixture_32(ByVal nFixtId As Integer, ByVal dDeltaAngDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetFixtureLink", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetFixtureLink_32(ByVal nFixtId As Integer, ByVal sTaLink As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMoveFixtureMobile", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveFixtureMobile_32(ByVal nFixtId As Integer, ByVal dDeltaMov As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetFixtureMobile", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetFixtureMobile_32(ByVal nFixtId As Integer, ByVal dMov As Double) As Boolean
    End Function
    ' Gestione DataBase Tools
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetToolNewName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetToolNewName_32(ByVal sName As String, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbAddTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbAddTool_32(ByVal sName As String, ByVal nType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbCopyTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbCopyTool_32(ByVal sSource As String, ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbRemoveTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbRemoveTool_32(ByVal sName As String) As Boolean
    End Function
    ''' <summary>
    ''' The tool name comes back as a pointer, so no CharSet is set. nType is filled through the
    ''' second ByRef.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetFirstTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetFirstTool_32(ByVal nFamily As Integer, ByRef nPtr As IntPtr, ByRef nType As Integer) As Boolean
    End Function


    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastMachMgrErrorString", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastMachMgrErrorString_64() As IntPtr
    End Function
    ''' <summary>
    ''' The 64-bit block repeats the 32-bit declarations, with C_sDllEgn64 as the library. Both
    ''' blocks must list the same parameters in the same order for each entry point.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachMgrWarningId", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachMgrWarningId_64(ByVal nInd As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachMgrWarningString", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachMgrWarningString_64(ByVal nInd As Integer) As IntPtr
    End Function
    ' Gestione macchine
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachines", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachines_64(ByRef nPtrNames As IntPtr, ByRef nPtrDirs As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' The string marshalling matches the 32-bit declaration, so callers get the same behaviour in
    ''' both process types.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCurrMachine", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCurrMachine_64(ByVal sMachineName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrMachineName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachineName_64(ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrMachineDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachineDir_64(ByRef nPtr As IntPtr) As Boolean
    End Function
    ' Gestione Mach Group
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachGroupCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachGroupCount_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstMachGroup_64() As Integer
    End Function
    ''' <summary>
    ''' The previous group id is passed by value, exactly as in the 32-bit walk.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextMachGroup_64(ByVal nPrevMGroupId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastMachGroup_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPrevMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPrevMachGroup_64(ByVal nNextMGroupId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachGroupNewName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetMachGroupNewName_64(ByVal sName As String, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddMachGroup", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddMachGroup_64(ByVal sName As String, ByVal sMachineName As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorCopyMachGroup", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorCopyMachGroup_64(ByVal sSouName As String, ByVal sName As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveMachGroup_64(ByVal nMGroupId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeMachGroupName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeMachGroupName_64(ByVal nMGroupId As Integer, ByVal sNewName As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachGroupName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachGroupName_64(ByVal nMGroupId As Integer, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachGroupMachineName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMachGroupMachineName_64(ByVal nMGroupId As Integer, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMachGroupId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetMachGroupId_64(ByVal sMachGrpName As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCurrMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrMachGroup_64(ByVal nMGroupId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetCurrMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrMachGroup_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrMachGroup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrMachGroup_64() As Integer
    End Function
    ' Gestione DispPhase
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddPhase_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrPhase_64(ByVal nPhase As Integer, ByVal bForced As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrPhase_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveLastPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveLastPhase_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPhaseCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPhaseCount_64() As Integer
    End Function
    ' Gestione RawPart
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetRawPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartCount_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstRawPart_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextRawPart_64(ByVal nPrevRawPartId As Integer) As Integer
    End Function
    ''' <summary>
    ''' The structure pointers are passed the same way as in the 32-bit import, so Point3d and
    ''' Color3d need the same layout in both library builds.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddRawPart_64(ByRef ptOrig As Point3d, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPart_64(ByVal nRawId As Integer, ByRef ptOrig As Point3d, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyRawPart2", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPart2_64(ByVal nRawId As Integer, ByVal nCrvId As Integer, ByVal dOverMat As Double, ByVal dHeight As Double, ByRef Color As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyRawPartSize", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPartSize_64(ByVal nRawId As Integer, ByVal dLength As Double, ByVal dWidth As Double, ByVal dHeight As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorModifyRawPartHeight", CallingConvention:=C_nCallConv)>
    Private Function OblanorModifyRawPartHeight_64(ByVal nRawId As Integer, ByVal dHeight As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorKeepRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorKeepRawPart_64(ByVal nRawId As Integer, ByVal nSouPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVerifyRawPartPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyRawPartPhase_64(ByVal nRawId As Integer, ByVal nPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVerifyRawPartCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyRawPartCurrPhase_64(ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveRawPartFromCurrPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveRawPartFromCurrPhase_64(ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveRawPart_64(ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveToCornerRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveToCornerRawPart_64(ByVal nRawId As Integer, ByRef ptCorner As Point3d, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveRawPart_64(ByVal nRawId As Integer, ByRef vtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRotateRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotateRawPart_64(ByVal nRawId As Integer, ByRef vtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetRawPartCenter", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartCenter_64(ByVal nRawId As Integer, ByRef ptCen As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetRawPartBBox", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartBBox_64(ByVal nRawId As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
    End Function
    ''' <summary>
    ''' Array and count are passed together, mirroring the 32-bit declaration.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSplitFlatRawPartWithMachinings", CallingConvention:=C_nCallConv)>
    Private Function OblanorSplitFlatRawPartWithMachinings_64(ByVal nRawId As Integer, ByVal nNumMch As Integer, ByVal nMachId() As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPartInRawPartCount", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPartInRawPartCount_64(ByVal nRawId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstPartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstPartInRawPart_64(ByVal nRawId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextPartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextPartInRawPart_64(ByVal nPartId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddPartToRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorAddPartToRawPart_64(ByVal nPartId As Integer, ByRef ptPos As Point3d, ByVal nRawId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetRawPartFromPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetRawPartFromPart_64(ByVal nPartId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemovePartFromRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemovePartFromRawPart_64(ByVal nPartId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMovePartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorMovePartInRawPart_64(ByVal nRawId As Integer, ByRef vtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRotatePartInRawPart", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotatePartInRawPart_64(ByVal nRawId As Integer, ByRef vtAx As Vector3d, ByVal dAngDeg As Double) As Boolean
    End Function
    ' Gestione table
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetTable", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetTable_64(ByVal sTable As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetTableAreaOffset", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetTableAreaOffset_64(ByVal dOffsXP As Double, ByVal dOffsYP As Double, ByVal dOffsXM As Double, ByVal dOffsYM As Double) As Boolean
    End Function
    ''' <summary>
    ''' Table name returned as a pointer, as in the 32-bit block.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTableName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableName_64(ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTableRef", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableRef_64(ByVal nInd As Integer, ByRef ptPos As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTableArea", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableArea_64(ByVal nInd As Integer, ByRef ptMin As Point3d, ByRef ptMax As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTableAreaOffset", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTableAreaOffset_64(ByVal nInd As Integer, ByRef ptMinOffs As Point3d, ByRef ptMaxOffs As Point3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorChangeTable", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorChangeTable_64(ByVal sTable As String, ByVal bUpdateDisp As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorShowOnlyTable", CallingConvention:=C_nCallConv)>
    Private Function OblanorShowOnlyTable_64(ByVal bVal As Boolean) As Boolean
    End Function
    ' Gestione DispAxis
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveDispAxis", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMoveDispAxis_64(ByVal sName As String, ByVal dPos As Double) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveDispAxis", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorRemoveDispAxis_64(ByVal sName As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorKeepAllDispAxes", CallingConvention:=C_nCallConv)>
    Private Function OblanorKeepAllDispAxes_64(ByVal nSouPhase As Integer) As Boolean
    End Function
    ' Gestione Fixture
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddFixture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorAddFixture_64(ByVal sName As String, ByRef ptPos As Point3d, ByVal dAngRotDeg As Double, ByVal dMov As Double) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorKeepFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorKeepFixture_64(ByVal nFixtId As Integer, ByVal nSouPhase As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRemoveFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorRemoveFixture_64(ByVal nFixtId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorVerifyFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorVerifyFixture_64(ByVal nFixtId As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstFixture_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextFixture_64(ByVal nFixtId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveFixture_64(ByVal nFixtId As Integer, ByRef vtMove As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorRotateFixture", CallingConvention:=C_nCallConv)>
    Private Function OblanorRotateFixture_64(ByVal nFixtId As Integer, ByVal dDeltaAngDeg As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetFixtureLink", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetFixtureLink_64(ByVal nFixtId As Integer, ByVal sTaLink As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMoveFixtureMobile", CallingConvention:=C_nCallConv)>
    Private Function OblanorMoveFixtureMobile_64(ByVal nFixtId As Integer, ByVal dDeltaMov As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetFixtureMobile", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetFixtureMobile_64(ByVal nFixtId As Integer, ByVal dMov As Double) As Boolean
    End Function
    ' Gestione DataBase Tools
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetToolNewName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetToolNewName_64(ByVal sName As String, ByRef nPtr As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbAddTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbAddTool_64(ByVal sName As String, ByVal nType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbCopyTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbCopyTool_64(ByVal sSource As String, ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbRemoveTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbRemoveTool_64(ByVal sName As String) As Boolean
    End Function
    ''' <summary>
    ''' This is the last 64-bit import. It returns the tool code through nPtr and the type through
    ''' nType, as its 32-bit counterpart does.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetFirstTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetFirstTool_64(ByVal nFamily As Integer, ByRef nPtr As IntPtr, ByRef nType As Integer) As Boolean
    End Function

End Module
