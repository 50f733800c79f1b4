Imports System.IO.Directory
Imports System.IO.File
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Text.Encoding
Imports OblanorBaseLib

Partial Public Module OblanorInterface

#Region "Tool Database Management"

    ''' <summary>
    ''' No position is passed, so the sequence of results depends on state kept on the engine side
    ''' between calls. A False result leaves sName empty.
    ''' </summary>
    Public Function OblanorTdbGetNextTool(ByVal nFamily As Integer, ByRef sName As String, ByRef nType As Integer) As Boolean
        ' pszName starts at IntPtr.Zero and gets a value only through the ByRef pointer argument
        ' of the entry point. The method reads it only after the call reports success.
        Dim pszName As IntPtr
        Dim bOk As Boolean
        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one. This check picks the entry
        ' point built for the running process, because a native entry point of the other bitness
        ' cannot be loaded into it. Every wrapper in this module uses the same test.
        If IntPtr.Size = 4 Then
            ' nType is forwarded ByRef, so the engine writes straight into the caller's variable.
            ' Unlike sName, nothing in this method resets nType when the call returns False.
            bOk = OblanorTdbGetNextTool_32(nFamily, pszName, nType)
        Else
            bOk = OblanorTdbGetNextTool_64(nFamily, pszName, nType)
        End If
        ' Under default marshalling the Boolean result crosses as a 4-byte Win32 BOOL. Any nonzero
        ' value from the engine therefore counts as success here.
        If bOk Then
            ' The engine returns a pointer to a null-terminated UTF-16 string. It is copied into a
            ' managed string first and only then released through OblanorFreeMemory, so these two
            ' lines must stay in this order.
            sName = Marshal.PtrToStringUni(pszName)
            ' After this call pszName no longer refers to live memory. It must not be read or
            ' passed to OblanorFreeMemory again later in this method.
            OblanorFreeMemory(pszName)
        Else
            ' On failure the pointer is neither read nor freed, and the output is set to an empty
            ' string instead of Nothing.
            sName = String.Empty
        End If
        ' The engine's flag goes back unchanged. A caller loop that stops on False ends with sName
        ' set to String.Empty by the branch above.
        Return bOk
    End Function

    ''' <summary>
    ''' Looks up a tool name from the text in sTuuid and returns the engine's flag, with sName
    ''' holding either the copied name or an empty string. sTuuid crosses as UTF-16 because both
    ''' matching declarations use CharSet.Unicode.
    ''' </summary>
    Public Function OblanorTdbGetToolFromUUID(ByVal sTuuid As String, ByRef sName As String) As Boolean
        Dim pszName As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' sTuuid is an input string and pszName an output pointer. The text for each direction
            ' travels separately, so sTuuid is never changed by the call.
            bOk = OblanorTdbGetToolFromUUID_32(sTuuid, pszName)
        Else
            bOk = OblanorTdbGetToolFromUUID_64(sTuuid, pszName)
        End If
        If bOk Then
            ' If the engine reports success but leaves the pointer at zero, Marshal.PtrToStringUni
            ' returns Nothing. sName would then be Nothing rather than String.Empty.
            sName = Marshal.PtrToStringUni(pszName)
            ' Every string pointer this module receives goes back through OblanorFreeMemory rather
            ' than a Marshal free method. Returned buffers should be released the same way in new
            ' wrappers.
            OblanorFreeMemory(pszName)
        Else
            sName = String.Empty
        End If
        ' Callers get True only when the engine found a name. In that case sName holds the copied
        ' text.
        Return bOk
    End Function

    ''' <summary>
    ''' None of the CurrTool wrappers in this region pass a tool name or id. Which tool they read or
    ''' change is therefore decided by engine-side state, such as the selection this call makes.
    ''' </summary>
    Public Function OblanorTdbSetCurrTool(ByVal sName As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' sName is passed ByVal with CharSet.Unicode. The engine receives a pointer to a
            ' null-terminated UTF-16 copy, which stays valid only for the duration of the call.
            bOk = OblanorTdbSetCurrTool_32(sName)
        Else
            bOk = OblanorTdbSetCurrTool_64(sName)
        End If
        ' Only the engine's flag is returned. The managed side caches no current-tool name, so
        ' there is nothing here to keep in sync with the engine.
        Return bOk
    End Function

    ''' <summary>
    ''' Takes no arguments, because what gets saved is the engine-side current tool. The result says
    ''' only whether the engine reported success.
    ''' </summary>
    Public Function OblanorTdbSaveCurrTool() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' Entry points with no String parameter need no CharSet, and their declarations in
            ' both sets omit it.
            bOk = OblanorTdbSaveCurrTool_32()
        Else
            bOk = OblanorTdbSaveCurrTool_64()
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' The engine's answer is the only output. A False here cannot be told apart from a call that
    ''' did nothing, because there is no separate success flag.
    ''' </summary>
    Public Function OblanorTdbIsCurrToolModified() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbIsCurrToolModified_32()
        Else
            bOk = OblanorTdbIsCurrToolModified_64()
        End If
        ' The value is returned exactly as the 4-byte BOOL was converted, with no extra check.
        Return bOk
    End Function

    ''' <summary>
    ''' The overload is chosen by the argument's static type. A literal 3 goes to the Int entry
    ''' point, 3.0 to the Double one and True to the Bool one, so the type of the value decides
    ''' which native setter runs.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolParam(ByVal nType As Integer, ByVal bVal As Boolean) As Boolean
        ' bVal is marshalled by default as a 4-byte BOOL, so True arrives as 1 and False as 0 at
        ' the Bool entry point.
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolParamBool_32(nType, bVal)
        Else
            bOk = OblanorTdbSetCurrToolParamBool_64(nType, bVal)
        End If
        ' The result is the engine's flag for this single parameter write. The other overloads
        ' report their own writes the same way.
        Return bOk
    End Function

    ''' <summary>
    ''' A Short or Byte argument widens to Integer and also lands in this overload, because Integer
    ''' is the closest widening match.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolParam(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolParamInt_32(nType, nVal)
        Else
            ' nType and nVal are both 32-bit on either bitness, so the two branches pass identical
            ' values.
            bOk = OblanorTdbSetCurrToolParamInt_64(nType, nVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' A Long or Single argument widens to Double and reaches this overload rather than the Int
    ''' one. Passing 5L, for example, calls the Double entry point with 5.0.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolParam(ByVal nType As Integer, ByVal dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolParamDouble_32(nType, dVal)
        Else
            ' The Double crosses by value as 8 bytes, so no rounding happens on the way to the
            ' engine.
            bOk = OblanorTdbSetCurrToolParamDouble_64(nType, dVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' sVal crosses as UTF-16 under CharSet.Unicode. A Nothing string is marshalled as a null
    ''' pointer rather than as an empty string.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolParam(ByVal nType As Integer, ByVal sVal As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolParamString_32(nType, sVal)
        Else
            ' The string copy made for the call is released by the marshaller once the entry point
            ' returns, so nothing needs freeing here.
            bOk = OblanorTdbSetCurrToolParamString_64(nType, sVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' As with the parameter setters, the argument's static type picks the Bool, Int, Double or
    ''' String notes entry point for the same sKey.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByVal bVal As Boolean) As Boolean
        ' sKey crosses as a UTF-16 string and bVal as a 4-byte BOOL. nType is forwarded unchanged
        ' to the Bool notes entry point.
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolValInNotesBool_32(nType, sKey, bVal)
        Else
            bOk = OblanorTdbSetCurrToolValInNotesBool_64(nType, sKey, bVal)
        End If
        ' The engine's flag is returned unchanged for this key and type.
        Return bOk
    End Function

    ''' <summary>
    ''' The widening rule of the parameter setters applies here too. A Short argument reaches this
    ''' Int overload, while a Long reaches the Double one.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByVal nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolValInNotesInt_32(nType, sKey, nVal)
        Else
            ' sKey is marshalled afresh for each call, so the same key string can be reused across
            ' the typed overloads.
            bOk = OblanorTdbSetCurrToolValInNotesInt_64(nType, sKey, nVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' A Single widens to Double and lands here, and so does any Long value.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByVal dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolValInNotesDouble_32(nType, sKey, dVal)
        Else
            ' dVal crosses by value as an 8-byte Double on both bitnesses.
            bOk = OblanorTdbSetCurrToolValInNotesDouble_64(nType, sKey, dVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' sKey and sVal are separate UTF-16 copies that exist only while the entry point runs.
    ''' </summary>
    Public Function OblanorTdbSetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByVal sVal As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSetCurrToolValInNotesString_32(nType, sKey, sVal)
        Else
            ' A Nothing sVal reaches the engine as a null pointer, which is distinct from an empty
            ' string.
            bOk = OblanorTdbSetCurrToolValInNotesString_64(nType, sKey, sVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Takes only nType and sKey, the pair every notes setter also takes, and returns the engine's
    ''' flag.
    ''' </summary>
    Public Function OblanorTdbRemoveCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbRemoveCurrToolValInNotes_32(nType, sKey)
        Else
            ' No value argument is sent, so this wrapper has a single form rather than one
            ' overload per type.
            bOk = OblanorTdbRemoveCurrToolValInNotes_64(nType, sKey)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' bVal is written only by the entry point. Nothing here resets it when bOk is False.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolParam(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' bVal is passed ByRef, so the marshaller sends a pointer to a 4-byte BOOL and
            ' converts it back to Boolean when the call returns.
            bOk = OblanorTdbGetCurrToolParamBool_32(nType, bVal)
        Else
            bOk = OblanorTdbGetCurrToolParamBool_64(nType, bVal)
        End If
        ' The caller should check the returned flag before trusting bVal, since bVal may still
        ' hold its earlier value.
        Return bOk
    End Function

    ''' <summary>
    ''' nVal is written through a pointer to the caller's Integer. If the engine leaves it
    ''' untouched, the caller's previous value survives a False result.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolParam(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetCurrToolParamInt_32(nType, nVal)
        Else
            bOk = OblanorTdbGetCurrToolParamInt_64(nType, nVal)
        End If
        ' The flag and the value come back together. Only the flag says whether nVal was filled.
        Return bOk
    End Function

    ''' <summary>
    ''' dVal is filled through a pointer to an 8-byte Double. It is not reset here when the entry
    ''' point returns False.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolParam(ByVal nType As Integer, ByRef dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetCurrToolParamDouble_32(nType, dVal)
        Else
            bOk = OblanorTdbGetCurrToolParamDouble_64(nType, dVal)
        End If
        ' As with the other numeric getters, no default value is written on failure.
        Return bOk
    End Function

    ''' <summary>
    ''' Unlike the numeric getters, this overload receives the text as an IntPtr rather than as a
    ''' marshalled String. The buffer stays owned by the engine until OblanorFreeMemory releases it
    ''' below.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolParam(ByVal nType As Integer, ByRef sVal As String) As Boolean
        ' pszVal begins as IntPtr.Zero and is meaningful only after a successful call.
        Dim pszVal As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' The entry point writes a pointer-sized value into pszVal, 4 bytes in a 32-bit
            ' process and 8 in a 64-bit one. This is why IntPtr is used rather than Integer.
            bOk = OblanorTdbGetCurrToolParamString_32(nType, pszVal)
        Else
            bOk = OblanorTdbGetCurrToolParamString_64(nType, pszVal)
        End If
        If bOk Then
            ' Same copy-then-free order as the other string getters. The value is read from the
            ' buffer before OblanorFreeMemory releases it.
            sVal = Marshal.PtrToStringUni(pszVal)
            OblanorFreeMemory(pszVal)
        Else
            ' On failure sVal is set to String.Empty. The Boolean, Integer and Double getters
            ' instead leave their output as the entry point left it.
            sVal = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' sKey crosses as UTF-16, and bVal comes back through a pointer to a 4-byte BOOL.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByRef bVal As Boolean) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetCurrToolValInNotesBool_32(nType, sKey, bVal)
        Else
            bOk = OblanorTdbGetCurrToolValInNotesBool_64(nType, sKey, bVal)
        End If
        ' bVal is not reset on failure. Only the returned flag shows whether the key was read.
        Return bOk
    End Function

    ''' <summary>
    ''' nVal is written through the ByRef pointer. The caller's value stays as it was unless the
    ''' engine writes it.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByRef nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetCurrToolValInNotesInt_32(nType, sKey, nVal)
        Else
            bOk = OblanorTdbGetCurrToolValInNotesInt_64(nType, sKey, nVal)
        End If
        ' The returned flag is the only success signal for this lookup by nType and sKey.
        Return bOk
    End Function

    ''' <summary>
    ''' dVal crosses back as an 8-byte Double through a pointer, with the same no-reset rule as the
    ''' other numeric getters.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByRef dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetCurrToolValInNotesDouble_32(nType, sKey, dVal)
        Else
            bOk = OblanorTdbGetCurrToolValInNotesDouble_64(nType, sKey, dVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' sKey crosses as UTF-16 on both branches, and the returned flag is passed back unchanged.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolValInNotes(ByVal nType As Integer, ByVal sKey As String, ByRef sVal As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetCurrToolValInNotesString_32(nType, sKey, sVal)
        Else
            ' Here sVal is passed straight to the entry point rather than through a pointer, so
            ' there is no buffer to release with OblanorFreeMemory.
            bOk = OblanorTdbGetCurrToolValInNotesString_64(nType, sKey, sVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Takes no tool argument, so it reads from the engine-side current tool. dVal is filled
    ''' through a ByRef Double pointer and is not reset when the call fails.
    ''' </summary>
    Public Function OblanorTdbGetCurrToolMaxDepth(ByRef dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetCurrToolMaxDepth_32(dVal)
        Else
            bOk = OblanorTdbGetCurrToolMaxDepth_64(dVal)
        End If
        ' Only the flag shows whether dVal holds a value from the engine.
        Return bOk
    End Function

    ''' <summary>
    ''' The integer from the engine is returned unchanged. This wrapper neither checks nor
    ''' interprets it.
    ''' </summary>
    Public Function OblanorTdbCurrToolDraw(ByVal nGenCtx As Integer, ByVal nToolCtx As Integer) As Integer
        ' The value comes straight from the entry point. Nothing in this method gives it a meaning
        ' or tests it against a sentinel.
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            ' nGenCtx and nToolCtx are passed by value as 32-bit integers on both bitnesses. No
            ' pointer-sized value is involved here.
            nId = OblanorTdbCurrToolDraw_32(nGenCtx, nToolCtx)
        Else
            nId = OblanorTdbCurrToolDraw_64(nGenCtx, nToolCtx)
        End If
        ' The caller receives the raw integer, so any check of whether drawing worked belongs to
        ' the caller.
        Return nId
    End Function

    ''' <summary>
    ''' Takes no arguments and returns the engine's flag. What gets reloaded is chosen entirely on
    ''' the engine side.
    ''' </summary>
    Public Function OblanorTdbReload() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbReload_32()
        Else
            bOk = OblanorTdbReload_64()
        End If
        ' A True result is the engine's report only. No managed state in this module is refreshed
        ' alongside it.
        Return bOk
    End Function

    ''' <summary>
    ''' Saves through the engine with no path or name argument and returns the engine's flag.
    ''' </summary>
    Public Function OblanorTdbSave() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbSave_32()
        Else
            bOk = OblanorTdbSave_64()
        End If
        ' The flag is passed back unchanged, so a caller can show or log failure itself.
        Return bOk
    End Function

    ''' <summary>
    ''' Follows the same pointer, copy and free pattern as the name getters, returning the directory
    ''' text through sToolDir.
    ''' </summary>
    Public Function OblanorTdbGetToolDir(ByRef sToolDir As String) As Boolean
        ' pszToolDir receives a pointer to a null-terminated UTF-16 string owned by the engine.
        Dim pszToolDir As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorTdbGetToolDir_32(pszToolDir)
        Else
            bOk = OblanorTdbGetToolDir_64(pszToolDir)
        End If
        If bOk Then
            ' The directory text is copied out of the engine buffer before that buffer is freed.
            sToolDir = Marshal.PtrToStringUni(pszToolDir)
            OblanorFreeMemory(pszToolDir)
        Else
            ' On failure sToolDir is set to String.Empty rather than Nothing, so callers can
            ' combine it with paths without a null check.
            sToolDir = String.Empty
        End If
        ' A True result with a zero pointer would leave sToolDir as Nothing, because of how
        ' PtrToStringUni treats IntPtr.Zero.
        Return bOk
    End Function

    ''' <summary>
    ''' Same shape as OblanorTdbGetToolDir, but for the holder directory. The returned text is
    ''' copied into sTHolderDir.
    ''' </summary>
    Public Function OblanorTdbGetToolHolderDir(ByRef sTHolderDir As String) As Boolean
        Dim pszTHolderDir As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' The entry point takes only the ByRef pointer, so nothing from the caller is sent in.
            bOk = OblanorTdbGetToolHolderDir_32(pszTHolderDir)
        Else
            bOk = OblanorTdbGetToolHolderDir_64(pszTHolderDir)
        End If
        If bOk Then
            ' The directory text is copied out of the engine buffer before that buffer is freed.
            sTHolderDir = Marshal.PtrToStringUni(pszTHolderDir)
            OblanorFreeMemory(pszTHolderDir)
        Else
            ' sTHolderDir becomes String.Empty on failure, matching the other directory getters.
            sTHolderDir = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Joins the given names into one line-feed-separated string and passes it with the output path
    ''' to the engine in a single call.
    ''' </summary>
    Public Function OblanorTdbExport(ByVal vsToolsNames() As String, ByVal sOutFile As String) As Boolean
        Dim bOk As Boolean
        ' sList starts as "". An empty vsToolsNames therefore sends an empty string rather than a
        ' null pointer.
        Dim sList As String = ""
        ' A Nothing array makes For Each throw NullReferenceException before any engine call,
        ' while an empty array simply skips the loop.
        For Each sName As String In vsToolsNames
            ' A separator is added only once the list is non-empty, so no leading line feed is
            ' sent. {"T1", "T2"} becomes "T1" & vbLf & "T2", and an empty array sends "". This
            ' format cannot tell a line feed inside a name from a separator.
            If (sList <> "") Then
                ' Because the test looks at sList rather than the position, leading empty names
                ' vanish. {"", "B"} sends "B", while {"A", ""} sends "A" & vbLf.
                sList = sList & vbLf
            End If
            ' A Nothing element adds nothing, since VB string concatenation treats Nothing as an
            ' empty string.
            sList = sList & sName
        Next
        If IntPtr.Size = 4 Then
            ' sList and sOutFile both cross as UTF-16, so the engine receives the whole list as
            ' one string.
            bOk = OblanorTdbExport_32(sList, sOutFile)
        Else
            bOk = OblanorTdbExport_64(sList, sOutFile)
        End If
        ' Only the engine's flag comes back. No list of exported names is returned.
        Return bOk
    End Function

    ''' <summary>
    ''' Asks the engine what a file holds and returns it as a name array split from one text buffer
    ''' plus a type array copied from a separate integer buffer. Both buffers are released through
    ''' OblanorFreeMemory.
    ''' </summary>
    Public Function OblanorTdbToBeImported(ByVal sFile As String,
                                       ByRef vsToolsNames() As String, ByRef vnToolsTypes() As Integer) As Boolean
        ' Receives the pointer to the line-feed-separated names text.
        Dim pszToolsList As IntPtr
        ' Receives the pointer to the engine's array of 32-bit tool types.
        Dim pnToolsTypesList As IntPtr
        ' Receives the number of entries in the types buffer. Here it only sizes vnList and the
        ' copy.
        Dim nToolsCount As Integer
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' One call fills three outputs: the list pointer, the types pointer and the count. The
            ' method uses them only when the call returns True.
            bOk = OblanorTdbToBeImported_32(sFile, pszToolsList, pnToolsTypesList, nToolsCount)
        Else
            bOk = OblanorTdbToBeImported_64(sFile, pszToolsList, pnToolsTypesList, nToolsCount)
        End If
        If bOk Then
            ' PtrToStringUni stops at the first null character, so the whole list must be a single
            ' null-terminated string.
            Dim sList As String = Marshal.PtrToStringUni(pszToolsList)
            ' The list text is already in a managed string, so releasing the buffer here leaves
            ' sList intact.
            OblanorFreeMemory(pszToolsList)
            ' A null, empty or whitespace-only list is treated as having no tool names to split.
            If Not String.IsNullOrWhiteSpace(sList) Then
                ' The names come from splitting the returned text on line feeds, but the types
                ' array is sized from nToolsCount. The two arrays therefore line up only when the
                ' engine's count equals the number of names. For example, "A" & vbLf & "B" with a
                ' count of 2 gives two names and two types.
                vsToolsNames = Split(sList, vbLf)
                ' A count of zero or less skips the copy. vnToolsTypes then keeps whatever the
                ' caller passed, although vsToolsNames has already been replaced.
                If (nToolsCount > 0) Then
                    ' VB array bounds are upper bounds, not lengths. nToolsCount = 3 declares
                    ' vnList(2), which holds indexes 0 to 2, exactly the three integers
                    ' Marshal.Copy reads.
                    Dim vnList(nToolsCount - 1) As Integer
                    ' This reads nToolsCount 32-bit integers from the engine buffer, so that
                    ' buffer must hold at least that many values.
                    Marshal.Copy(pnToolsTypesList, vnList, 0, nToolsCount)
                    ' vnToolsTypes now refers to vnList itself, the array filled by Marshal.Copy
                    ' above.
                    vnToolsTypes = vnList
                    ' The buffer is released only after Marshal.Copy has filled vnList. vnList is
                    ' a managed copy and keeps no reference to the native memory.
                    OblanorFreeMemory(pnToolsTypesList)
                End If
            End If
        Else
            ' On failure both outputs are set to empty arrays rather than Nothing, so callers can
            ' loop over them without a null check.
            vsToolsNames = New String() {}
            ' Both arrays are new and empty, so a failed call never returns stale contents from an
            ' earlier call.
            vnToolsTypes = New Integer() {}
        End If
        ' On success with a blank or whitespace-only list, neither output is assigned here, so
        ' both keep the caller's values.
        Return bOk
    End Function

    ''' <summary>
    ''' Sends two parallel name lists for the file and returns the engine's list of imported names,
    ''' split on line feeds.
    ''' </summary>
    Public Function OblanorTdbImport(ByVal sFile As String, ByVal vsToolsToImport() As String,
                                 ByVal vsToolsNames() As String, ByRef vsImported() As String) As Boolean
        ' Both lists are sent as separate line-feed-joined strings, built the same way as in
        ' OblanorTdbExport. Nothing but position links an entry in vsToolsToImport to an entry in
        ' vsToolsNames.
        Dim sToImport As String = ""
        ' A Nothing vsToolsToImport throws on entry to the loop, before any engine call.
        For Each sName As String In vsToolsToImport
            ' Leading empty names drop out in the same way as in OblanorTdbExport, which can shift
            ' the position match between the two lists.
            If (sToImport <> "") Then
                sToImport = sToImport & vbLf
            End If
            sToImport = sToImport & sName
        Next
        ' sBecame is built independently. If the arrays differ in length, the two strings carry
        ' different numbers of lines, and nothing here compares them.
        Dim sBecame As String = ""
        ' A Nothing vsToolsNames also throws here, after sToImport has been built but still before
        ' the engine is called.
        For Each sName As String In vsToolsNames
            If (sBecame <> "") Then
                sBecame = sBecame & vbLf
            End If
            sBecame = sBecame & sName
        Next
        ' The only pointer output. Its text is copied and freed below.
        Dim pszImported As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            ' sFile, sToImport and sBecame all cross as UTF-16 under CharSet.Unicode.
            bOk = OblanorTdbImport_32(sFile, sToImport, sBecame, pszImported)
        Else
            bOk = OblanorTdbImport_64(sFile, sToImport, sBecame, pszImported)
        End If
        If (bOk) Then
            ' The reply is one line-feed-separated string. A reply of "A" & vbLf & "B" becomes
            ' {"A", "B"} below.
            Dim sImported As String = Marshal.PtrToStringUni(pszImported)
            ' The buffer is freed before splitting, which works because the split runs on the
            ' managed copy sImported.
            OblanorFreeMemory(pszImported)
            ' Split on an empty string returns a one-element array holding "". A successful import
            ' that reports no names therefore gives vsImported a length of 1, not 0.
            vsImported = Split(sImported, vbLf)
        Else
            ' On failure vsImported has length 0, unlike the length-1 array a successful empty
            ' reply produces.
            vsImported = New String() {}
        End If
        ' The flag is returned after vsImported has been set on both branches, so the caller
        ' always gets an array.
        Return bOk
    End Function

#End Region

#Region "Setup Management"

    ''' <summary>
    ''' Returns the engine's integer for the current setup unchanged, with no separate success flag.
    ''' </summary>
    Public Function OblanorGetCurrSetup() As Integer
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetCurrSetup_32()
        Else
            nId = OblanorGetCurrSetup_64()
        End If
        ' Any sentinel meaning no setup is defined by the engine, not tested here.
        Return nId
    End Function

    ''' <summary>
    ''' Passes sName as UTF-16 and returns the engine's flag for the import.
    ''' </summary>
    Public Function OblanorImportSetup(ByVal sName As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorImportSetup_32(sName)
        Else
            bOk = OblanorImportSetup_64(sName)
        End If
        ' Nothing on the managed side records which setup was imported.
        Return bOk
    End Function

    ''' <summary>
    ''' Takes no arguments and acts on the engine-side current setup, returning the engine's flag.
    ''' </summary>
    Public Function OblanorUpdateCurrSetup() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorUpdateCurrSetup_32()
        Else
            bOk = OblanorUpdateCurrSetup_64()
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Like OblanorUpdateCurrSetup, this acts on the current setup held by the engine and returns
    ''' its flag.
    ''' </summary>
    Public Function OblanorEraseCurrSetup() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorEraseCurrSetup_32()
        Else
            bOk = OblanorEraseCurrSetup_64()
        End If
        ' The flag is the only feedback. The caller must read OblanorGetCurrSetup again to see the
        ' new state.
        Return bOk
    End Function

#End Region

#Region "Machining Database Management"

    ''' <summary>
    ''' Sends sName to the engine and receives a name back through a separate pointer. The result
    ''' replaces sName.
    ''' </summary>
    Public Function OblanorMdbGetMachiningNewName(ByRef sName As String) As Boolean
        ' Output pointer for the name the engine chooses, distinct from the sName text passed in.
        Dim pszName As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' sName is passed to the engine as an argument and then replaced: on success by the
            ' name the engine returns, on failure by an empty string. The caller's input value is
            ' lost in both cases.
            bOk = OblanorMdbGetMachiningNewName_32(sName, pszName)
        Else
            ' On 64-bit the same two arguments are passed. sName goes in as a UTF-16 copy, so the
            ' engine never writes into it directly.
            bOk = OblanorMdbGetMachiningNewName_64(sName, pszName)
        End If
        If bOk Then
            ' The returned name overwrites the caller's input only after the engine reports
            ' success.
            sName = Marshal.PtrToStringUni(pszName)
            OblanorFreeMemory(pszName)
        Else
            sName = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Passes the name and the integer type unchanged and returns the engine's flag. No check for
    ''' an existing name is made here.
    ''' </summary>
    Public Function OblanorMdbAddMachining(ByVal sName As String, ByVal nType As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbAddMachining_32(sName, nType)
        Else
            bOk = OblanorMdbAddMachining_64(sName, nType)
        End If
        ' The engine's flag tells whether the machining was added.
        Return bOk
    End Function

    ''' <summary>
    ''' sSource and sName are passed in that order to both entry points. Their declarations list the
    ''' parameters in the same order.
    ''' </summary>
    Public Function OblanorMdbCopyMachining(ByVal sSource As String, ByVal sName As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbCopyMachining_32(sSource, sName)
        Else
            bOk = OblanorMdbCopyMachining_64(sSource, sName)
        End If
        ' Only the flag comes back. The copy is named by sName as given.
        Return bOk
    End Function

    ''' <summary>
    ''' Removes by name through the engine and returns its flag. No cursor or current machining is
    ''' reset on the managed side.
    ''' </summary>
    Public Function OblanorMdbRemoveMachining(ByVal sName As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbRemoveMachining_32(sName)
        Else
            bOk = OblanorMdbRemoveMachining_64(sName)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Together with OblanorMdbGetNextMachining this walks machinings of type nType. No position
    ''' is passed, so the position between calls is kept on the engine side.
    ''' </summary>
    Public Function OblanorMdbGetFirstMachining(ByVal nType As Integer, ByRef sName As String) As Boolean
        ' pszName gets the first matching name's pointer only through the ByRef argument.
        Dim pszName As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' nType is passed by value, and the name comes back as an IntPtr. This is why this
            ' declaration has no CharSet.
            bOk = OblanorMdbGetFirstMachining_32(nType, pszName)
        Else
            bOk = OblanorMdbGetFirstMachining_64(nType, pszName)
        End If
        If bOk Then
            ' Copy before free, as in the other string getters. On failure sName becomes empty.
            sName = Marshal.PtrToStringUni(pszName)
            OblanorFreeMemory(pszName)
        Else
            sName = String.Empty
        End If
        ' A walk calls this once and then calls OblanorMdbGetNextMachining until one returns
        ' False, which leaves sName empty.
        Return bOk
    End Function

    ''' <summary>
    ''' nType is sent again on every call. Whether a different nType in the middle of a walk
    ''' restarts or continues it is decided by the engine.
    ''' </summary>
    Public Function OblanorMdbGetNextMachining(ByVal nType As Integer, ByRef sName As String) As Boolean
        Dim pszName As IntPtr
        Dim bOk As Boolean
        ' Same declaration shape as the first-machining call: an Integer in and a pointer out.
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetNextMachining_32(nType, pszName)
        Else
            bOk = OblanorMdbGetNextMachining_64(nType, pszName)
        End If
        If bOk Then
            sName = Marshal.PtrToStringUni(pszName)
            ' Copied above, freed here, in the same order as in the other getters.
            OblanorFreeMemory(pszName)
        Else
            ' The empty sName on False is what a caller loop sees when the walk ends.
            sName = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Looks up a machining name from sMuuid. The lookup text crosses as UTF-16, and the result
    ''' comes back through pszName.
    ''' </summary>
    Public Function OblanorMdbGetMachiningFromUUID(ByVal sMuuid As String, ByRef sName As String) As Boolean
        Dim pszName As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' Same in-string and out-pointer pairing as OblanorTdbGetToolFromUUID.
            bOk = OblanorMdbGetMachiningFromUUID_32(sMuuid, pszName)
        Else
            bOk = OblanorMdbGetMachiningFromUUID_64(sMuuid, pszName)
        End If
        If bOk Then
            ' Copy before free, as in the other string getters. On failure sName becomes empty.
            sName = Marshal.PtrToStringUni(pszName)
            OblanorFreeMemory(pszName)
        Else
            sName = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Selects a machining by name. The CurrMachining wrappers below pass no name or id, so they
    ''' act on the selection the engine keeps.
    ''' </summary>
    Public Function OblanorMdbSetCurrMachining(ByVal sName As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSetCurrMachining_32(sName)
        Else
            bOk = OblanorMdbSetCurrMachining_64(sName)
        End If
        ' The managed side stores no record of the current machining.
        Return bOk
    End Function

    ''' <summary>
    ''' Saves the engine-side current machining and returns the engine's flag.
    ''' </summary>
    Public Function OblanorMdbSaveCurrMachining() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSaveCurrMachining_32()
        Else
            bOk = OblanorMdbSaveCurrMachining_64()
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Returns the engine's modified flag directly, with no separate success value.
    ''' </summary>
    Public Function OblanorMdbIsCurrMachiningModified() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbIsCurrMachiningModified_32()
        Else
            bOk = OblanorMdbIsCurrMachiningModified_64()
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Despite its name, nVal is a Boolean here. A Boolean argument selects this overload and the
    ''' Bool entry point.
    ''' </summary>
    Public Function OblanorMdbSetCurrMachiningParam(ByVal nType As Integer, ByVal nVal As Boolean) As Boolean
        ' Here the Boolean parameter is called nVal. The Boolean type, not the name, selects this
        ' overload.
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' nVal crosses as a 4-byte BOOL under default marshalling.
            bOk = OblanorMdbSetCurrMachiningParamBool_32(nType, nVal)
        Else
            bOk = OblanorMdbSetCurrMachiningParamBool_64(nType, nVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Byte and Short arguments widen to Integer and reach this overload.
    ''' </summary>
    Public Function OblanorMdbSetCurrMachiningParam(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSetCurrMachiningParamInt_32(nType, nVal)
        Else
            bOk = OblanorMdbSetCurrMachiningParamInt_64(nType, nVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Long and Single arguments widen to Double and reach this overload rather than the Int one.
    ''' </summary>
    Public Function OblanorMdbSetCurrMachiningParam(ByVal nType As Integer, ByVal dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSetCurrMachiningParamDouble_32(nType, dVal)
        Else
            bOk = OblanorMdbSetCurrMachiningParamDouble_64(nType, dVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' A Nothing sVal arrives at the engine as a null pointer.
    ''' </summary>
    Public Function OblanorMdbSetCurrMachiningParam(ByVal nType As Integer, ByVal sVal As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSetCurrMachiningParamString_32(nType, sVal)
        Else
            bOk = OblanorMdbSetCurrMachiningParamString_64(nType, sVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' bVal is written through a pointer to a 4-byte BOOL and is not reset when the call fails.
    ''' </summary>
    Public Function OblanorMdbGetCurrMachiningParam(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetCurrMachiningParamBool_32(nType, bVal)
        Else
            bOk = OblanorMdbGetCurrMachiningParamBool_64(nType, bVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' nVal keeps its earlier value unless the engine writes it.
    ''' </summary>
    Public Function OblanorMdbGetCurrMachiningParam(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetCurrMachiningParamInt_32(nType, nVal)
        Else
            bOk = OblanorMdbGetCurrMachiningParamInt_64(nType, nVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' dVal comes back through a pointer to an 8-byte Double, with the same no-reset rule.
    ''' </summary>
    Public Function OblanorMdbGetCurrMachiningParam(ByVal nType As Integer, ByRef dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetCurrMachiningParamDouble_32(nType, dVal)
        Else
            bOk = OblanorMdbGetCurrMachiningParamDouble_64(nType, dVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Same pointer, copy and free pattern as the tool parameter string getter, so sVal is
    ''' String.Empty on failure.
    ''' </summary>
    Public Function OblanorMdbGetCurrMachiningParam(ByVal nType As Integer, ByRef sVal As String) As Boolean
        ' Receives an engine-owned UTF-16 buffer that this method must release.
        Dim pszVal As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' Declared without CharSet, since its only string data arrives as an IntPtr.
            bOk = OblanorMdbGetCurrMachiningParamString_32(nType, pszVal)
        Else
            bOk = OblanorMdbGetCurrMachiningParamString_64(nType, pszVal)
        End If
        If bOk Then
            ' The value is read from the buffer before OblanorFreeMemory releases it.
            sVal = Marshal.PtrToStringUni(pszVal)
            OblanorFreeMemory(pszVal)
        Else
            sVal = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' General parameters have Bool, Int and Double overloads only. The static type of the argument
    ''' picks the entry point.
    ''' </summary>
    Public Function OblanorMdbSetGeneralParam(ByVal nType As Integer, ByVal bVal As Boolean) As Boolean
        ' Takes nType and a value but no machining, so these setters do not go through the
        ' current-machining selection.
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' bVal crosses as a 4-byte BOOL.
            bOk = OblanorMdbSetGeneralParamBool_32(nType, bVal)
        Else
            bOk = OblanorMdbSetGeneralParamBool_64(nType, bVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Short and Byte widen to this overload. With no String overload, only numeric and Boolean
    ''' values have an exact match.
    ''' </summary>
    Public Function OblanorMdbSetGeneralParam(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSetGeneralParamInt_32(nType, nVal)
        Else
            bOk = OblanorMdbSetGeneralParamInt_64(nType, nVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' A Long value widens to Double and reaches this overload.
    ''' </summary>
    Public Function OblanorMdbSetGeneralParam(ByVal nType As Integer, ByVal dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSetGeneralParamDouble_32(nType, dVal)
        Else
            bOk = OblanorMdbSetGeneralParamDouble_64(nType, dVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' bVal is filled through a pointer and is left alone on failure.
    ''' </summary>
    Public Function OblanorMdbGetGeneralParam(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetGeneralParamBool_32(nType, bVal)
        Else
            bOk = OblanorMdbGetGeneralParamBool_64(nType, bVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' nVal keeps its earlier value when the engine does not write it.
    ''' </summary>
    Public Function OblanorMdbGetGeneralParam(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetGeneralParamInt_32(nType, nVal)
        Else
            bOk = OblanorMdbGetGeneralParamInt_64(nType, nVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' dVal comes back as an 8-byte Double through a ByRef pointer.
    ''' </summary>
    Public Function OblanorMdbGetGeneralParam(ByVal nType As Integer, ByRef dVal As Double) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetGeneralParamDouble_32(nType, dVal)
        Else
            bOk = OblanorMdbGetGeneralParamDouble_64(nType, dVal)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Reloads through the engine with no arguments and returns its flag.
    ''' </summary>
    Public Function OblanorMdbReload() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbReload_32()
        Else
            bOk = OblanorMdbReload_64()
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Saves through the engine with no path argument and returns its flag.
    ''' </summary>
    Public Function OblanorMdbSave() As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbSave_32()
        Else
            bOk = OblanorMdbSave_64()
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Same pattern as the tool directory getters, returning the text through sMachiningDir.
    ''' </summary>
    Public Function OblanorMdbGetMachiningDir(ByRef sMachiningDir As String) As Boolean
        Dim pszMachiningDir As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorMdbGetMachiningDir_32(pszMachiningDir)
        Else
            bOk = OblanorMdbGetMachiningDir_64(pszMachiningDir)
        End If
        If bOk Then
            ' The directory text is copied out of the engine buffer before that buffer is freed.
            sMachiningDir = Marshal.PtrToStringUni(pszMachiningDir)
            OblanorFreeMemory(pszMachiningDir)
        Else
            ' String.Empty on failure lets callers combine the value with paths without a null
            ' check.
            sMachiningDir = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Joins the names with line feeds and passes them with sOutFile in one call.
    ''' </summary>
    Public Function OblanorMdbExport(ByVal vsMachiningsNames() As String, ByVal sOutFile As String) As Boolean
        Dim bOk As Boolean
        Dim sList As String = ""
        ' A Nothing array throws when the loop starts, and an empty array sends "".
        For Each sName As String In vsMachiningsNames
            ' Same joining rule as OblanorTdbExport: line feeds go between names only, so an
            ' empty array sends "".
            If (sList <> "") Then
                sList = sList & vbLf
            End If
            ' A Nothing element adds nothing to sList, and an empty leading element is absorbed
            ' without a separator.
            sList = sList & sName
        Next
        If IntPtr.Size = 4 Then
            ' sList and sOutFile both cross as UTF-16.
            bOk = OblanorMdbExport_32(sList, sOutFile)
        Else
            bOk = OblanorMdbExport_64(sList, sOutFile)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Mirrors OblanorTdbToBeImported: a names array split from text and a types array copied from
    ''' an integer buffer of nMachiningsCount entries.
    ''' </summary>
    Public Function OblanorMdbToBeImported(ByVal sFile As String,
                                       ByRef vsMachiningsNames() As String, ByRef vnMachiningsTypes() As Integer) As Boolean
        Dim pszMachiningsList As IntPtr
        Dim pnMachiningsTypesList As IntPtr
        Dim nMachiningsCount As Integer
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            ' One call fills the list pointer, the types pointer and the count. They are used only
            ' when the call returns True.
            bOk = OblanorMdbToBeImported_32(sFile, pszMachiningsList, pnMachiningsTypesList, nMachiningsCount)
        Else
            bOk = OblanorMdbToBeImported_64(sFile, pszMachiningsList, pnMachiningsTypesList, nMachiningsCount)
        End If
        If bOk Then
            ' PtrToStringUni reads up to the first null character.
            Dim sList As String = Marshal.PtrToStringUni(pszMachiningsList)
            ' Freed right after copying, so later steps work only on sList.
            OblanorFreeMemory(pszMachiningsList)
            ' A null, empty or whitespace-only reply skips both arrays, leaving the caller's
            ' values in place.
            If Not String.IsNullOrWhiteSpace(sList) Then
                ' As in OblanorTdbToBeImported, the names come from the split and the types from
                ' nMachiningsCount. The two arrays are parallel only when those counts agree.
                vsMachiningsNames = Split(sList, vbLf)
                ' With a zero or negative count, vsMachiningsNames is replaced but
                ' vnMachiningsTypes keeps the caller's value.
                If (nMachiningsCount > 0) Then
                    ' nMachiningsCount = 2 declares vnList(1), which has two elements, matching
                    ' the two integers copied below.
                    Dim vnList(nMachiningsCount - 1) As Integer
                    ' Reads nMachiningsCount 32-bit integers, so the engine buffer must hold at
                    ' least that many.
                    Marshal.Copy(pnMachiningsTypesList, vnList, 0, nMachiningsCount)
                    ' vnMachiningsTypes refers to the managed vnList, not to the engine buffer.
                    vnMachiningsTypes = vnList
                    ' Released after Marshal.Copy, since vnList holds its own managed copy of the
                    ' values.
                    OblanorFreeMemory(pnMachiningsTypesList)
                End If
            End If
        Else
            ' On failure both outputs become new empty arrays.
            vsMachiningsNames = New String() {}
            vnMachiningsTypes = New Integer() {}
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Sends two line-feed-joined lists for sFile and returns the imported names, split on line
    ''' feeds.
    ''' </summary>
    Public Function OblanorMdbImport(ByVal sFile As String, ByVal vsMachiningsToImport() As String,
                                 ByVal vsMachiningsNames() As String, ByRef vsImported() As String) As Boolean
        ' Starts as "", so an empty vsMachiningsToImport sends an empty string, not a null
        ' pointer.
        Dim sToImport As String = ""
        ' The two lists are sent as separate line-feed-joined strings. Only position relates an
        ' entry in vsMachiningsToImport to one in vsMachiningsNames.
        For Each sName As String In vsMachiningsToImport
            ' The separator test looks at sToImport, so {"", "B"} sends "B".
            If (sToImport <> "") Then
                sToImport = sToImport & vbLf
            End If
            sToImport = sToImport & sName
        Next
        Dim sBecame As String = ""
        ' A Nothing vsMachiningsNames throws here, before the engine is called.
        For Each sName As String In vsMachiningsNames
            If (sBecame <> "") Then
                sBecame = sBecame & vbLf
            End If
            sBecame = sBecame & sName
        Next
        ' The only output pointer, read and freed only on success.
        Dim pszImported As IntPtr
        Dim bOk As Boolean
        If (IntPtr.Size = 4) Then
            ' The three strings cross as UTF-16 under CharSet.Unicode.
            bOk = OblanorMdbImport_32(sFile, sToImport, sBecame, pszImported)
        Else
            bOk = OblanorMdbImport_64(sFile, sToImport, sBecame, pszImported)
        End If
        If (bOk) Then
            ' "A" & vbLf & "B" becomes the two-element result {"A", "B"} after the split below.
            Dim sImported As String = Marshal.PtrToStringUni(pszImported)
            OblanorFreeMemory(pszImported)
            ' A successful call that returns an empty string still yields a one-element array
            ' holding "".
            vsImported = Split(sImported, vbLf)
        Else
            ' On failure vsImported is empty, with length 0.
            vsImported = New String() {}
        End If
        Return bOk
    End Function

#End Region

#Region "Operations"

    ''' <summary>
    ''' Returns the engine's integer for the first operation, with no check here.
    ''' </summary>
    Public Function OblanorGetFirstOperation() As Integer
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetFirstOperation_32()
        Else
            nId = OblanorGetFirstOperation_64()
        End If
        ' Any value marking no operation is defined by the engine.
        Return nId
    End Function

    ''' <summary>
    ''' nId is passed unchanged, and the engine's result is returned as is, without any check here.
    ''' </summary>
    Public Function OblanorGetNextOperation(ByVal nId As Integer) As Integer
        ' Pass the id from the previous call to continue a walk in the order the engine defines.
        Dim nNextId As Integer
        If IntPtr.Size = 4 Then
            nNextId = OblanorGetNextOperation_32(nId)
        Else
            nNextId = OblanorGetNextOperation_64(nId)
        End If
        Return nNextId
    End Function

    ''' <summary>
    ''' Starting point for a backward walk with OblanorGetPrevOperation.
    ''' </summary>
    Public Function OblanorGetLastOperation() As Integer
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetLastOperation_32()
        Else
            nId = OblanorGetLastOperation_64()
        End If
        Return nId
    End Function

    ''' <summary>
    ''' nId is passed unchanged, and the engine's integer comes back as is.
    ''' </summary>
    Public Function OblanorGetPrevOperation(ByVal nId As Integer) As Integer
        Dim nPrevId As Integer
        If IntPtr.Size = 4 Then
            nPrevId = OblanorGetPrevOperation_32(nId)
        Else
            nPrevId = OblanorGetPrevOperation_64(nId)
        End If
        Return nPrevId
    End Function

    ''' <summary>
    ''' bNeedMachNotEmpty is passed through unchanged to the entry point. The overload without it
    ''' passes False.
    ''' </summary>
    Public Function OblanorGetFirstActiveOperation(ByVal bNeedMachNotEmpty As Boolean) As Integer
        ' bNeedMachNotEmpty crosses as a 4-byte BOOL.
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetFirstActiveOperation_32(bNeedMachNotEmpty)
        Else
            nId = OblanorGetFirstActiveOperation_64(bNeedMachNotEmpty)
        End If
        Return nId
    End Function

    ''' <summary>
    ''' Shorthand for OblanorGetFirstActiveOperation(False).
    ''' </summary>
    Public Function OblanorGetFirstActiveOperation() As Integer
        ' This overload repeats the bitness branch instead of calling the overload above. A change
        ' to one needs the same change in the other.
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetFirstActiveOperation_32(False)
        Else
            nId = OblanorGetFirstActiveOperation_64(False)
        End If
        Return nId
    End Function

    ''' <summary>
    ''' Continues an active-only walk from nId. bNeedMachNotEmpty is forwarded unchanged.
    ''' </summary>
    Public Function OblanorGetNextActiveOperation(ByVal nId As Integer, ByVal bNeedMachNotEmpty As Boolean) As Integer
        Dim nNextId As Integer
        If IntPtr.Size = 4 Then
            nNextId = OblanorGetNextActiveOperation_32(nId, bNeedMachNotEmpty)
        Else
            nNextId = OblanorGetNextActiveOperation_64(nId, bNeedMachNotEmpty)
        End If
        Return nNextId
    End Function

    ''' <summary>
    ''' Shorthand for OblanorGetNextActiveOperation(nId, False).
    ''' </summary>
    Public Function OblanorGetNextActiveOperation(ByVal nId As Integer) As Integer
        ' Passes False explicitly, like the other shorthand overloads, so it matches
        ' OblanorGetNextActiveOperation(nId, False).
        Dim nNextId As Integer
        If IntPtr.Size = 4 Then
            nNextId = OblanorGetNextActiveOperation_32(nId, False)
        Else
            nNextId = OblanorGetNextActiveOperation_64(nId, False)
        End If
        Return nNextId
    End Function

    ''' <summary>
    ''' Starting point for a backward active-only walk.
    ''' </summary>
    Public Function OblanorGetLastActiveOperation(ByVal bNeedMachNotEmpty As Boolean) As Integer
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetLastActiveOperation_32(bNeedMachNotEmpty)
        Else
            nId = OblanorGetLastActiveOperation_64(bNeedMachNotEmpty)
        End If
        Return nId
    End Function

    ''' <summary>
    ''' Shorthand for OblanorGetLastActiveOperation(False).
    ''' </summary>
    Public Function OblanorGetLastActiveOperation() As Integer
        ' Repeats the branch with False rather than delegating, so both overloads must be kept in
        ' step.
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetLastActiveOperation_32(False)
        Else
            nId = OblanorGetLastActiveOperation_64(False)
        End If
        Return nId
    End Function

    ''' <summary>
    ''' Steps back from nId. The result comes from the engine unchanged.
    ''' </summary>
    Public Function OblanorGetPrevActiveOperation(ByVal nId As Integer, ByVal bNeedMachNotEmpty As Boolean) As Integer
        Dim nPrevId As Integer
        If IntPtr.Size = 4 Then
            nPrevId = OblanorGetPrevActiveOperation_32(nId, bNeedMachNotEmpty)
        Else
            nPrevId = OblanorGetPrevActiveOperation_64(nId, bNeedMachNotEmpty)
        End If
        Return nPrevId
    End Function

    ''' <summary>
    ''' Shorthand for OblanorGetPrevActiveOperation(nId, False).
    ''' </summary>
    Public Function OblanorGetPrevActiveOperation(ByVal nId As Integer) As Integer
        ' Same as OblanorGetPrevActiveOperation(nId, False), with its own copy of the branch.
        Dim nPrevId As Integer
        If IntPtr.Size = 4 Then
            nPrevId = OblanorGetPrevActiveOperation_32(nId, False)
        Else
            nPrevId = OblanorGetPrevActiveOperation_64(nId, False)
        End If
        Return nPrevId
    End Function

    ''' <summary>
    ''' Returns the engine's type code for nId without interpreting it.
    ''' </summary>
    Public Function OblanorGetOperationType(ByVal nId As Integer) As Integer
        Dim nType As Integer
        If IntPtr.Size = 4 Then
            nType = OblanorGetOperationType_32(nId)
        Else
            nType = OblanorGetOperationType_64(nId)
        End If
        Return nType
    End Function

    ''' <summary>
    ''' Returns the engine's phase value for nId unchanged.
    ''' </summary>
    Public Function OblanorGetOperationPhase(ByVal nId As Integer) As Integer
        Dim nPhase As Integer
        If IntPtr.Size = 4 Then
            nPhase = OblanorGetOperationPhase_32(nId)
        Else
            nPhase = OblanorGetOperationPhase_64(nId)
        End If
        Return nPhase
    End Function

    ''' <summary>
    ''' nId is forwarded by value, sName as a UTF-16 copy. The result is the engine's flag.
    ''' </summary>
    Public Function OblanorSetOperationName(ByVal nId As Integer, ByVal sName As String) As Boolean
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorSetOperationName_32(nId, sName)
        Else
            bOk = OblanorSetOperationName_64(nId, sName)
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Uses the same copy and free pattern as the other name getters, and sName is empty on
    ''' failure.
    ''' </summary>
    Public Function OblanorGetOperationName(ByVal nId As Integer, ByRef sName As String) As Boolean
        ' Receives an engine-owned buffer that is released below only after a successful call.
        Dim pszName As IntPtr
        Dim bOk As Boolean
        If IntPtr.Size = 4 Then
            bOk = OblanorGetOperationName_32(nId, pszName)
        Else
            bOk = OblanorGetOperationName_64(nId, pszName)
        End If
        If bOk Then
            ' The operation name is copied before its buffer is freed. On failure sName becomes
            ' empty.
            sName = Marshal.PtrToStringUni(pszName)
            OblanorFreeMemory(pszName)
        Else
            sName = String.Empty
        End If
        Return bOk
    End Function

    ''' <summary>
    ''' Maps a name to an id. The engine's integer comes back without a separate success flag.
    ''' </summary>
    Public Function OblanorGetOperationId(ByVal sName As String) As Integer
        Dim nId As Integer
        If IntPtr.Size = 4 Then
            nId = OblanorGetOperationId_32(sName)
        Else
            nId = OblanorGetOperationId_64(sName)
        End If
        ' Any value meaning no such operation is defined by the engine.
        Return nId
    End Function

#End Region

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetNextTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetNextTool_32(ByVal nFamily As Integer, ByRef pszName As IntPtr, ByRef nType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode is needed because sTuuid is a String. The name comes back as an IntPtr, so
    ''' the marshaller does not convert it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetToolFromUUID", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetToolFromUUID_32(ByVal sTuuid As String, ByRef pszName As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Its only argument is a String, which marshals as a null-terminated UTF-16 pointer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrTool_32(ByVal sName As String) As Boolean
    End Function
    ''' <summary>
    ''' No parameters, so neither CharSet nor any conversion applies.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSaveCurrTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSaveCurrTool_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbIsCurrToolModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbIsCurrToolModified_32() As Boolean
    End Function
    ''' <summary>
    ''' The Boolean parameter crosses as a 4-byte BOOL under default marshalling.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSetCurrToolParamBool_32(ByVal nType As Integer, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSetCurrToolParamInt_32(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    ''' <summary>
    ''' The Double is passed by value as 8 bytes.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSetCurrToolParamDouble_32(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' CharSet.Unicode governs how sVal is converted.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolParamString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolParamString_32(ByVal nType As Integer, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolValInNotesBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesBool_32(ByVal nType As Integer, ByVal sKey As String, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolValInNotesInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesInt_32(ByVal nType As Integer, ByVal sKey As String, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolValInNotesDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesDouble_32(ByVal nType As Integer, ByVal sKey As String, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSetCurrToolValInNotesString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesString_32(ByVal nType As Integer, ByVal sKey As String, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbRemoveCurrToolValInNotes", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbRemoveCurrToolValInNotes_32(ByVal nType As Integer, ByVal sKey As String) As Boolean
    End Function
    ''' <summary>
    ''' ByRef Boolean becomes a pointer to a 4-byte BOOL that is converted back after the call.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamBool_32(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamInt_32(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamDouble_32(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' No CharSet is needed, since the string result comes back as a 4-byte IntPtr in this 32-bit
    ''' set and is decoded in the wrapper.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolParamString", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamString_32(ByVal nType As Integer, ByRef pszVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolValInNotesBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesBool_32(ByVal nType As Integer, ByVal sKey As String, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolValInNotesInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesInt_32(ByVal nType As Integer, ByVal sKey As String, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolValInNotesDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesDouble_32(ByVal nType As Integer, ByVal sKey As String, ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolValInNotesString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesString_32(ByVal nType As Integer, ByVal sKey As String, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetCurrToolMaxDepth", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolMaxDepth_32(ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' Two Integers in and an Integer out, all 32-bit in both sets.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbCurrToolDraw", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbCurrToolDraw_32(ByVal nGenCtx As Integer, ByVal nToolCtx As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbReload", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbReload_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbSave", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSave_32() As Boolean
    End Function
    ''' <summary>
    ''' The ByRef IntPtr lets the engine write the address of its buffer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetToolDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetToolDir_32(ByRef pszToolDir As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbGetToolHolderDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetToolHolderDir_32(ByRef pszTHolderDir As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbExport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbExport_32(ByVal sList As String, ByVal sOutFile As String) As Boolean
    End Function
    ''' <summary>
    ''' Three ByRef outputs: two pointers and a count that the wrapper reads only on success.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbToBeImported", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbToBeImported_32(ByVal sFile As String, ByRef pszToolsList As IntPtr, ByRef pnToolsTypesList As IntPtr, ByRef nToolsCount As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Three UTF-16 inputs and one pointer output.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorTdbImport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbImport_32(ByVal sFile As String, ByVal sToImport As String, ByVal sBecame As String, ByRef pszImported As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Returns a plain 32-bit Integer.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrSetup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrSetup_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportSetup", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportSetup_32(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUpdateCurrSetup", CallingConvention:=C_nCallConv)>
    Private Function OblanorUpdateCurrSetup_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorEraseCurrSetup", CallingConvention:=C_nCallConv)>
    Private Function OblanorEraseCurrSetup_32() As Boolean
    End Function
    ''' <summary>
    ''' sName goes in as a copy and pszName comes back as a pointer, so input and output travel
    ''' separately.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetMachiningNewName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbGetMachiningNewName_32(ByVal sName As String, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbAddMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbAddMachining_32(ByVal sName As String, ByVal nType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbCopyMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbCopyMachining_32(ByVal sSource As String, ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbRemoveMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbRemoveMachining_32(ByVal sName As String) As Boolean
    End Function
    ''' <summary>
    ''' No CharSet, because nType is an Integer and the name comes back as an IntPtr.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetFirstMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetFirstMachining_32(ByVal nType As Integer, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetNextMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetNextMachining_32(ByVal nType As Integer, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetMachiningFromUUID", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbGetMachiningFromUUID_32(ByVal sMuuid As String, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetCurrMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbSetCurrMachining_32(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSaveCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSaveCurrMachining_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbIsCurrMachiningModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbIsCurrMachiningModified_32() As Boolean
    End Function
    ''' <summary>
    ''' The parameter is named nVal but is a Boolean, marshalled as a 4-byte BOOL.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetCurrMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetCurrMachiningParamBool_32(ByVal nType As Integer, ByVal nVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetCurrMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetCurrMachiningParamInt_32(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetCurrMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetCurrMachiningParamDouble_32(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetCurrMachiningParamString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbSetCurrMachiningParamString_32(ByVal nType As Integer, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetCurrMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamBool_32(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetCurrMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamInt_32(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetCurrMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamDouble_32(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' The string value comes back as an IntPtr, not as a String.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetCurrMachiningParamString", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamString_32(ByVal nType As Integer, ByRef pszVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetGeneralParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetGeneralParamBool_32(ByVal nType As Integer, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetGeneralParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetGeneralParamInt_32(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSetGeneralParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetGeneralParamDouble_32(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetGeneralParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetGeneralParamBool_32(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetGeneralParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetGeneralParamInt_32(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetGeneralParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetGeneralParamDouble_32(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbReload", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbReload_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbSave", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSave_32() As Boolean
    End Function
    ''' <summary>
    ''' A single pointer output and no strings in.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbGetMachiningDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetMachiningDir_32(ByRef pszMachiningDir As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbExport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbExport_32(ByVal sList As String, ByVal sOutFile As String) As Boolean
    End Function
    ''' <summary>
    ''' Same three-output shape as the tool declaration.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbToBeImported", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbToBeImported_32(ByVal sFile As String, ByRef pszMachiningsList As IntPtr, ByRef pnMachiningsTypesList As IntPtr, ByRef nMachiningsCount As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorMdbImport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbImport_32(ByVal sFile As String, ByVal sToImport As String, ByVal sBecame As String, ByRef pszImported As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' No parameters and an Integer result.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstOperation_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextOperation_32(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastOperation_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPrevOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPrevOperation_32(ByVal nId As Integer) As Integer
    End Function
    ''' <summary>
    ''' The Boolean crosses as a 4-byte BOOL.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFirstActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstActiveOperation_32(ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNextActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextActiveOperation_32(ByVal nId As Integer, ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetLastActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastActiveOperation_32(ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetPrevActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPrevActiveOperation_32(ByVal nId As Integer, ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOperationType", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationType_32(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOperationPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationPhase_32(ByVal nId As Integer) As Integer
    End Function
    ''' <summary>
    ''' sName is the only String, so CharSet.Unicode applies to it alone.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetOperationName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetOperationName_32(ByVal nId As Integer, ByVal sName As String) As Boolean
    End Function
    ''' <summary>
    ''' The name comes back as an IntPtr and is decoded by the wrapper.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOperationName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationName_32(ByVal nId As Integer, ByRef pszName As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' A String in and an Integer out.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOperationId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetOperationId_32(ByVal sName As String) As Integer
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetNextTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetNextTool_64(ByVal nFamily As Integer, ByRef pszName As IntPtr, ByRef nType As Integer) As Boolean
    End Function
    ''' <summary>
    ''' Uses the same entry point name as its 32-bit counterpart and differs only in loading from
    ''' C_sDllEgn64. P/Invoke binds lazily, so these declarations are resolved only when the 64-bit
    ''' branch runs.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetToolFromUUID", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetToolFromUUID_64(ByVal sTuuid As String, ByRef pszName As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' The same UTF-16 string marshalling as the 32-bit set.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrTool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrTool_64(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSaveCurrTool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSaveCurrTool_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbIsCurrToolModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbIsCurrToolModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSetCurrToolParamBool_64(ByVal nType As Integer, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSetCurrToolParamInt_64(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSetCurrToolParamDouble_64(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolParamString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolParamString_64(ByVal nType As Integer, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolValInNotesBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesBool_64(ByVal nType As Integer, ByVal sKey As String, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolValInNotesInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesInt_64(ByVal nType As Integer, ByVal sKey As String, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolValInNotesDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesDouble_64(ByVal nType As Integer, ByVal sKey As String, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSetCurrToolValInNotesString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbSetCurrToolValInNotesString_64(ByVal nType As Integer, ByVal sKey As String, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbRemoveCurrToolValInNotes", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbRemoveCurrToolValInNotes_64(ByVal nType As Integer, ByVal sKey As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamBool_64(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamInt_64(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamDouble_64(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' The pointer output is 8 bytes wide in a 64-bit process.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolParamString", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolParamString_64(ByVal nType As Integer, ByRef pszVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolValInNotesBool", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesBool_64(ByVal nType As Integer, ByVal sKey As String, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolValInNotesInt", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesInt_64(ByVal nType As Integer, ByVal sKey As String, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolValInNotesDouble", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesDouble_64(ByVal nType As Integer, ByVal sKey As String, ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolValInNotesString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbGetCurrToolValInNotesString_64(ByVal nType As Integer, ByVal sKey As String, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetCurrToolMaxDepth", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetCurrToolMaxDepth_64(ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbCurrToolDraw", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbCurrToolDraw_64(ByVal nGenCtx As Integer, ByVal nToolCtx As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbReload", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbReload_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbSave", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbSave_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetToolDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetToolDir_64(ByRef pszToolDir As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbGetToolHolderDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorTdbGetToolHolderDir_64(ByRef pszTHolderDir As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbExport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbExport_64(ByVal sList As String, ByVal sOutFile As String) As Boolean
    End Function
    ''' <summary>
    ''' Its three outputs match the 32-bit declaration exactly.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbToBeImported", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbToBeImported_64(ByVal sFile As String, ByRef pszToolsList As IntPtr, ByRef pnToolsTypesList As IntPtr, ByRef nToolsCount As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorTdbImport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorTdbImport_64(ByVal sFile As String, ByVal sToImport As String, ByVal sBecame As String, ByRef pszImported As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrSetup", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrSetup_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportSetup", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportSetup_64(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUpdateCurrSetup", CallingConvention:=C_nCallConv)>
    Private Function OblanorUpdateCurrSetup_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorEraseCurrSetup", CallingConvention:=C_nCallConv)>
    Private Function OblanorEraseCurrSetup_64() As Boolean
    End Function
    ''' <summary>
    ''' Same in-string and out-pointer shape as the 32-bit set.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetMachiningNewName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbGetMachiningNewName_64(ByVal sName As String, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbAddMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbAddMachining_64(ByVal sName As String, ByVal nType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbCopyMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbCopyMachining_64(ByVal sSource As String, ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbRemoveMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbRemoveMachining_64(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetFirstMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetFirstMachining_64(ByVal nType As Integer, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetNextMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetNextMachining_64(ByVal nType As Integer, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetMachiningFromUUID", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbGetMachiningFromUUID_64(ByVal sMuuid As String, ByRef pszName As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetCurrMachining", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbSetCurrMachining_64(ByVal sName As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSaveCurrMachining", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSaveCurrMachining_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbIsCurrMachiningModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbIsCurrMachiningModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetCurrMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetCurrMachiningParamBool_64(ByVal nType As Integer, ByVal nVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetCurrMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetCurrMachiningParamInt_64(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetCurrMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetCurrMachiningParamDouble_64(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetCurrMachiningParamString", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbSetCurrMachiningParamString_64(ByVal nType As Integer, ByVal sVal As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetCurrMachiningParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamBool_64(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetCurrMachiningParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamInt_64(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetCurrMachiningParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamDouble_64(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    ''' <summary>
    ''' No CharSet is needed, since the value arrives as an IntPtr.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetCurrMachiningParamString", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetCurrMachiningParamString_64(ByVal nType As Integer, ByRef pszVal As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetGeneralParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetGeneralParamBool_64(ByVal nType As Integer, ByVal bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetGeneralParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetGeneralParamInt_64(ByVal nType As Integer, ByVal nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSetGeneralParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSetGeneralParamDouble_64(ByVal nType As Integer, ByVal dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetGeneralParamBool", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetGeneralParamBool_64(ByVal nType As Integer, ByRef bVal As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetGeneralParamInt", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetGeneralParamInt_64(ByVal nType As Integer, ByRef nVal As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetGeneralParamDouble", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetGeneralParamDouble_64(ByVal nType As Integer, ByRef dVal As Double) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbReload", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbReload_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbSave", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbSave_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbGetMachiningDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorMdbGetMachiningDir_64(ByRef pszMachiningDir As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbExport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbExport_64(ByVal sList As String, ByVal sOutFile As String) As Boolean
    End Function
    ''' <summary>
    ''' Same three-output shape as the other import-listing declarations.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbToBeImported", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbToBeImported_64(ByVal sFile As String, ByRef pszMachiningsList As IntPtr, ByRef pnMachiningsTypesList As IntPtr, ByRef nMachiningsCount As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorMdbImport", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorMdbImport_64(ByVal sFile As String, ByVal sToImport As String, ByVal sBecame As String, ByRef pszImported As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstOperation_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextOperation_64(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastOperation_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPrevOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPrevOperation_64(ByVal nId As Integer) As Integer
    End Function
    ''' <summary>
    ''' The Boolean parameter crosses as a 4-byte BOOL here too.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFirstActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetFirstActiveOperation_64(ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNextActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNextActiveOperation_64(ByVal nId As Integer, ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetLastActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetLastActiveOperation_64(ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetPrevActiveOperation", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetPrevActiveOperation_64(ByVal nId As Integer, ByVal bNeedMachNotEmpty As Boolean) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOperationType", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationType_64(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOperationPhase", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationPhase_64(ByVal nId As Integer) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetOperationName", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetOperationName_64(ByVal nId As Integer, ByVal sName As String) As Boolean
    End Function
    ''' <summary>
    ''' The name pointer is decoded by the wrapper, not by the marshaller.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOperationName", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOperationName_64(ByVal nId As Integer, ByRef pszName As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' A String in and an Integer out. This is the last entry point of the 64-bit set.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOperationId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetOperationId_64(ByVal sName As String) As Integer
    End Function

End Module
