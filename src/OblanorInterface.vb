Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface


#Region " CORE "

    ''' <summary>
    ''' Difference test with IsSmall. AreSameVectorExact below uses IsZero instead.
    ''' </summary>
    Public Function AreSameVectorApprox(ByRef vtV1 As Vector3d, ByRef vtV2 As Vector3d) As Boolean
        ' Only the difference vector reaches IsSmall, so two vectors compare equal here exactly
        ' when their difference passes that test, whatever their own lengths. AreSameFrameApprox
        ' relies on this for each of the three axis pairs.
        Return (vtV1 - vtV2).IsSmall()
    End Function

    ''' <summary>
    ''' The difference test is the same as in AreSameVectorApprox, with IsZero as the threshold.
    ''' AreSamePointExact plays the matching role for points, but measures squared distance against
    ''' EPS_ZERO directly.
    ''' </summary>
    Public Function AreSameVectorExact(ByRef vtV1 As Vector3d, ByRef vtV2 As Vector3d) As Boolean
        Return (vtV1 - vtV2).IsZero()
    End Function

    ''' <summary>
    ''' True only when x exceeds dToler and both |y| and |z| are strictly below it. A component
    ''' exactly equal to dToler fails both tests. The result is a Boolean boxed as Object. And
    ''' evaluates all three terms.
    ''' </summary>
    Public Function IsXplus(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' With dToler = 0 the |y| and |z| tests can never hold, so the function is then False for
        ' every vector. A negative dToler has the same effect, and a NaN in any component also
        ' gives False.
        Return (vtV.x > dToler) And (Math.Abs(vtV.y) < dToler) And (Math.Abs(vtV.z) < dToler)
    End Function

    ''' <summary>
    ''' This mirrors IsXplus, with x required below -dToler. Example with dToler = 0.01: (-2, 0.005,
    ''' 0) gives True, (-2, 0.01, 0) gives False because |y| is not strictly below 0.01, and
    ''' (-0.005, 0, 0) gives False because x is not beyond the tolerance.
    ''' </summary>
    Public Function IsXminus(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        Return (vtV.x < -dToler) And (Math.Abs(vtV.y) < dToler) And (Math.Abs(vtV.z) < dToler)
    End Function

    ''' <summary>
    ''' Like IsXplus and IsXminus, but either sign of x is accepted.
    ''' </summary>
    Public Function IsX(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' Math.Abs(x) > dToler holds exactly when x > dToler or x < -dToler, so IsX is True
        ' precisely when IsXplus or IsXminus is True. Example: (3,0,0) and (-3,0,0) both pass, and
        ' (0,0,0) fails.
        Return (Math.Abs(vtV.x) > dToler) And (Math.Abs(vtV.y) < dToler) And (Math.Abs(vtV.z) < dToler)
    End Function

    Public Function IsYplus(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' This is the same test along Y. The |z| and |x| terms come in a different order from the
        ' X functions, but And evaluates every term, so the order changes neither the result nor
        ' which terms run.
        Return (vtV.y > dToler) And (Math.Abs(vtV.z) < dToler) And (Math.Abs(vtV.x) < dToler)
    End Function

    Public Function IsYminus(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' Example with the default tolerance: (0,-1,0) gives True, while (0,1,0) gives False here
        ' but True for IsYplus and IsY.
        Return (vtV.y < -dToler) And (Math.Abs(vtV.z) < dToler) And (Math.Abs(vtV.x) < dToler)
    End Function

    Public Function IsY(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' As with IsX, either sign of y is accepted, so the result equals IsYplus Or IsYminus for
        ' the same vector and tolerance.
        Return (Math.Abs(vtV.y) > dToler) And (Math.Abs(vtV.z) < dToler) And (Math.Abs(vtV.x) < dToler)
    End Function

    Public Function IsZplus(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' Along Z the off-axis components checked are x and y. The result is False as soon as
        ' either of them reaches dToler, for example (0, dToler, 5).
        Return (vtV.z > dToler) And (Math.Abs(vtV.x) < dToler) And (Math.Abs(vtV.y) < dToler)
    End Function

    Public Function IsZminus(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' Example: (0,0,-5) gives True, and (0.5,0,-5) gives False for any dToler not above 0.5.
        Return (vtV.z < -dToler) And (Math.Abs(vtV.x) < dToler) And (Math.Abs(vtV.y) < dToler)
    End Function

    Public Function IsZ(ByRef vtV As Vector3d, Optional ByVal dToler As Double = EPS_ZERO) As Object
        ' For any vector at most one of IsX, IsY and IsZ can be True, because each needs its own
        ' component above dToler and the other two strictly below it. For instance, IsX needs |x|
        ' > dToler while IsY needs |x| < dToler.
        Return (Math.Abs(vtV.z) > dToler) And (Math.Abs(vtV.x) < dToler) And (Math.Abs(vtV.y) < dToler)
    End Function

    ''' <summary>
    ''' Returns the angle between the vectors in degrees. Atan2 gets a non-negative first argument,
    ''' so the result lies in [0,180]. Example: (1,0,0) and (0,1,0) give 90.
    ''' </summary>
    Public Function GetAngle(ByRef vtV1 As Vector3d, ByRef vtV2 As Vector3d) As Double
        ' EPS is local to GetAngle and independent of EPS_ZERO, so changing the module tolerance
        ' leaves this cut-off untouched.
        Const EPS As Double = 0.000000000001
        Dim dScal As Double = vtV1 * vtV2
        ' dScal is the Double from the * operator and dLen the length of the ^ result. Atan2 takes
        ' them as they are, so nothing is divided by the vectors' lengths and short vectors cause
        ' no division by zero.
        Dim dLen As Double = (vtV1 ^ vtV2).Len()
        ' When both arguments are below 1e-12, for example when either vector has zero length, the
        ' result is 0 rather than an angle made of rounding noise.
        If Math.Abs(dScal) < EPS And Math.Abs(dLen) < EPS Then Return 0.0
        ' The radians from Atan2 are scaled by 180/π. Example: dScal = 1 and dLen = 1 give Atan2 =
        ' π/4 and a result of 45, while dScal = -1 and dLen = 0 give π and a result of 180.
        Return Math.Atan2(dLen, dScal) * (180.0 / Math.PI)
    End Function

    ''' <summary>
    ''' Shifts dAngDeg by whole turns of 360 so that it lies in [dAngMinDeg, dAngMaxDeg] and returns
    ''' True. It returns False if the range is reversed by more than 1e-7 or no shifted value fits.
    ''' dAngDeg is only written on success. A NaN angle passes no test and returns False.
    ''' </summary>
    Public Function AdjustAngleInRange(ByRef dAngDeg As Double, ByVal dAngMinDeg As Double, ByVal dAngMaxDeg As Double) As Boolean
        ' se la differenza è negativa, i dati non sono validi
        If dAngMaxDeg - dAngMinDeg < -0.0000001 Then Return False
        ' differenza non troppo piccola
        If dAngMaxDeg - dAngMinDeg > 0.001 Then
            ' calcolo in [min,max+360]
            Dim dAng360Deg As Double = dAngDeg
            ' lo porto in [min-360,min+360]
            Do While dAng360Deg < dAngMinDeg : dAng360Deg += 360.0 : Loop
            ' lo porto in [min,min+360]
            Do While dAng360Deg > dAngMaxDeg : dAng360Deg -= 360.0 : Loop
            ' se compreso nell'intervallo ho finito
            If dAng360Deg >= dAngMinDeg AndAlso dAng360Deg <= dAngMaxDeg Then
                ' Example: 400 in [0,90] becomes 40. -300 in [0,90] becomes 60. -30 in [0,90] ends
                ' at -30 and fails, because one shift gives 330, which is above 90.
                dAngDeg = dAng360Deg
                ' Example at the upper edge: for [0,360], an input of 720 is shifted down once to
                ' 360 and accepted. The range is closed at both ends, so 360 is returned rather
                ' than 0.
                Return True
            Else
                ' The second loop can take the value below dAngMinDeg, which is why the range is
                ' tested again. Example: 200 in [0,90] drops to -160, below 0, so False is
                ' returned and dAngDeg keeps 200. Each loop pass moves one whole turn, so the
                ' number of passes grows with the distance between input and range.
                Return False
            End If
        ' differenza piccola, corrisponde all'intero angolo
        Else
            ' A range no wider than 0.001 is treated as a single angle at its midpoint, with a
            ' tolerance of 0.001 either side.
            Dim dAng360Deg As Double = dAngDeg
            ' angolo medio dell'intervallo
            Dim dAngMedDeg As Double = (dAngMinDeg + dAngMaxDeg) / 2.0
            ' mi porto sopra med-toll
            Do While dAng360Deg < dAngMedDeg - 0.001 : dAng360Deg += 360.0 : Loop
            ' mi porto sotto med+toll
            Do While dAng360Deg > dAngMedDeg + 0.001 : dAng360Deg -= 360.0 : Loop
            ' se compreso nell'intervallo ho finito
            If Math.Abs(dAng360Deg - dAngMedDeg) < 0.001 Then
                ' On success the result is snapped to the midpoint. Example: min = max = 90 with
                ' 450.0005 gives 90, not 90.0005.
                dAngDeg = dAngMedDeg
                ' Ranges reversed by less than 1e-7 also land in this branch, because their width
                ' is below 0.001. Their midpoint is used in the same way, so the written angle
                ' lies between the two given bounds.
                Return True
            Else
                ' Example: min = max = 90 and input 100. The first loop does nothing, the second
                ' subtracts 360 once to give -260, and |-260 - 90| = 350 is not below 0.001, so
                ' False is returned and dAngDeg stays 100.
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' The limit is a fixed literal, not EPS_ZERO, so this test and AreSamePointExact use unrelated
    ''' tolerances. AreSameFrameApprox and AreSameBBoxApprox both call this function, so changing
    ''' the value changes them too.
    ''' </summary>
    Public Function AreSamePointApprox(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
        ' The squared distance is compared, so 1e-6 means points closer than 0.001. No square root
        ' is needed.
        Return Point3d.SqDist(ptP1, ptP2) < 0.000001
    End Function

    ''' <summary>
    ''' The comparison is strict, so two points exactly EPS_ZERO apart do not count as the same
    ''' point.
    ''' </summary>
    Public Function AreSamePointExact(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
        ' Squaring EPS_ZERO keeps the test in squared units, so it means a distance below
        ' EPS_ZERO.
        Return Point3d.SqDist(ptP1, ptP2) < EPS_ZERO * EPS_ZERO
    End Function

    ''' <summary>
    ''' Origins only need to match within 0.001. Each axis pair must pass IsSmall on its difference,
    ''' so all four parts must agree for True.
    ''' </summary>
    Public Function AreSameFrameApprox(ByRef frRef1 As Frame3d, ByRef frRef2 As Frame3d) As Boolean
        ' AndAlso stops at the first part that differs, so later accessors are not called once an
        ' earlier comparison fails. The results of Orig() and the axis accessors are not
        ' variables, so VB passes temporaries to the ByRef parameters of the comparison functions.
        Return AreSamePointApprox(frRef1.Orig(), frRef2.Orig()) AndAlso
               AreSameVectorApprox(frRef1.VersX(), frRef2.VersX()) AndAlso
               AreSameVectorApprox(frRef1.VersY(), frRef2.VersY()) AndAlso
               AreSameVectorApprox(frRef1.VersZ(), frRef2.VersZ())
    End Function

    ''' <summary>
    ''' Boxes match when both their Min and Max corners match within 0.001.
    ''' </summary>
    Public Function AreSameBBoxApprox(ByRef b3Box1 As BBox3d, ByRef b3Box2 As BBox3d) As Boolean
        ' Only the corners are compared, so each corner pair must be closer than 0.001, whatever
        ' the boxes' sizes. Min is compared first, and if it differs Max is never read.
        Return AreSamePointApprox(b3Box1.Min(), b3Box2.Min()) AndAlso
               AreSamePointApprox(b3Box1.Max(), b3Box2.Max())
    End Function

#End Region

#Region " Interface "

    ''' <summary>
    ''' Reflects how this assembly was compiled, not the host application. The DEBUG constant is
    ''' fixed at build time.
    ''' </summary>
    Public Function OblanorIsDebug() As Boolean
#If DEBUG Then
        ' passo in modalità DEBUG
        Return True
#Else
        ' passo in modalità RELEASE
        Return False
#End If
    End Function

    ''' <summary>
    ''' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one. Every wrapper in this module
    ''' uses it to pick the matching _32 or _64 entry point. This wrapper first appends this
    ''' assembly's version to sLogMsg, so the log records which interface build started the engine.
    ''' </summary>
    Public Function OblanorInit(ByVal nDebug As Integer, ByVal sLogFile As String, Optional ByVal sLogMsg As String = "") As Boolean
        ' aggiungo info riguardo questo componente
        Dim CurrAssembly As Reflection.AssemblyName = Reflection.Assembly.GetExecutingAssembly().GetName()
        ' Turns the assembly version into text such as "2.5c7". Major and Minor are joined by a
        ' dot, the Build number becomes a letter (96 + Build, so 1 is "a" and 3 is "c"), and
        ' Revision follows with no separator.
        sLogMsg += vbLf + "BelriZo.dll ver. " + CurrAssembly.Version.Major.ToString() + "." + CurrAssembly.Version.Minor.ToString() + ChrW(96 + CurrAssembly.Version.Build).ToString() + CurrAssembly.Version.Revision.ToString()
        ' chiamo la corretta funzione di sistema
        If IntPtr.Size = 4 Then
            ' sLogMsg is ByVal, so the version text reaches only the engine and the caller's
            ' string is unchanged. With the default empty message, the text sent starts with the
            ' vbLf separator.
            Return OblanorInit_32(nDebug, sLogFile, sLogMsg)
        Else
            ' C_sDllEgn64 is a separate library constant from C_sDllEgn. P/Invoke binds a library
            ' only on the first call into it, so a 64-bit process never loads the 32-bit library,
            ' and the reverse also holds.
            Return OblanorInit_64(nDebug, sLogFile, sLogMsg)
        End If
    End Function

    Public Function OblanorExit() As Boolean
        If IntPtr.Size = 4 Then
            ' IntPtr.Size cannot change while the process runs, so every wrapper takes the same
            ' branch on every call and all calls reach one native library.
            Return OblanorExit_32()
        Else
            Return OblanorExit_64()
        End If
    End Function

    ''' <summary>
    ''' The delegate is marshalled as a function pointer. The caller must keep a reference to it for
    ''' as long as the engine may call it, or the garbage collector can reclaim it. The same applies
    ''' to the other callback setters.
    ''' </summary>
    Public Function OblanorSetOnTerminateProcess(ByVal Callback As OnTerminateProcessCallback) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetOnTerminateProcess_32(Callback)
        Else
            Return OblanorSetOnTerminateProcess_64(Callback)
        End If
    End Function

    Public Function OblanorSetUserLevel(ByVal nUserLev As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' nUserLev is forwarded unchanged. No range check happens on the managed side, so any
            ' limits on the value are applied by the engine.
            Return OblanorSetUserLevel_32(nUserLev)
        Else
            Return OblanorSetUserLevel_64(nUserLev)
        End If
    End Function

    Public Function OblanorGetUserLevel() As Integer
        If IntPtr.Size = 4 Then
            ' The Integer is returned as the native side produced it, and there is no separate
            ' success flag to test.
            Return OblanorGetUserLevel_32()
        Else
            Return OblanorGetUserLevel_64()
        End If
    End Function

    Public Function OblanorSetKey(ByVal sKey As String) As Boolean
        If IntPtr.Size = 4 Then
            ' CharSet.Unicode on the import makes sKey cross as UTF-16, and a key of Nothing is
            ' marshalled as a null pointer.
            Return OblanorSetKey_32(sKey)
        Else
            Return OblanorSetKey_64(sKey)
        End If
    End Function

    Public Function OblanorSetNestKey(ByVal sNestKey As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetNestKey_32(sNestKey)
        Else
            Return OblanorSetNestKey_64(sNestKey)
        End If
    End Function

    Public Function OblanorSetFont(ByVal sNfeFontDir As String, ByVal sDefaultFont As String) As Boolean
        If IntPtr.Size = 4 Then
            ' Both strings are passed in one call, so they are set together. No wrapper in this
            ' module sets only one of them.
            Return OblanorSetFont_32(sNfeFontDir, sDefaultFont)
        Else
            Return OblanorSetFont_64(sNfeFontDir, sDefaultFont)
        End If
    End Function

    ''' <summary>
    ''' The engine returns a pointer to a UTF-16 string. It is copied into a managed string first
    ''' and only then released with OblanorFreeMemory. Releasing it before the copy would read
    ''' freed memory. On failure nothing is released and the output is set to String.Empty. All the
    ''' string getters here follow this order.
    ''' </summary>
    Public Function OblanorGetNfeFontDir(ByRef sNfeFontDir As String) As Boolean
        ' pString starts as IntPtr.Zero and is passed by reference, so the native call writes the
        ' address of its buffer into it.
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            bStat = OblanorGetNfeFontDir_32(pString)
        Else
            bStat = OblanorGetNfeFontDir_64(pString)
        End If
        If bStat Then
            ' PtrToStringUni reads UTF-16 up to the first null character. If the engine reports
            ' success but leaves pString at zero, the call returns Nothing, and that becomes the
            ' output.
            sNfeFontDir = Marshal.PtrToStringUni(pString)
            ' The Boolean from OblanorFreeMemory is not checked, so bStat alone decides the
            ' result.
            OblanorFreeMemory(pString)
        Else
            sNfeFontDir = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorGetDefaultFont(ByRef sDefaultFont As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            bStat = OblanorGetDefaultFont_32(pString)
        Else
            bStat = OblanorGetDefaultFont_64(pString)
        End If
        If bStat Then
            ' This uses the same copy-then-free order as OblanorGetNfeFontDir. Each pointer
            ' returned by the engine is freed exactly once, right after its copy.
            sDefaultFont = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sDefaultFont = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorSetLuaLibs(ByVal sLuaLibsDir As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetLuaLibs_32(sLuaLibsDir)
        Else
            Return OblanorSetLuaLibs_64(sLuaLibsDir)
        End If
    End Function

    Public Function OblanorSetIniFile(ByVal sIniFile As String) As Boolean
        If IntPtr.Size = 4 Then
            ' This sets the engine's INI path. OblanorGetStringUtf8FromIni and
            ' OblanorWriteStringUtf8toIni still take their own sIniFile argument on every call.
            Return OblanorSetIniFile_32(sIniFile)
        Else
            Return OblanorSetIniFile_64(sIniFile)
        End If
    End Function

    Public Function OblanorGetIniFile(ByRef sIniFile As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            bStat = OblanorGetIniFile_32(pString)
        Else
            bStat = OblanorGetIniFile_64(pString)
        End If
        If bStat Then
            ' The string is copied into managed memory before the free. After OblanorFreeMemory,
            ' pString must not be read again.
            sIniFile = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sIniFile = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorSetCommandLogger(ByVal sLogFile As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetCommandLogger_32(sLogFile)
        Else
            Return OblanorSetCommandLogger_64(sLogFile)
        End If
    End Function

    Public Sub OblanorEnableCommandLogger()
        If IntPtr.Size = 4 Then
            ' The Enable and Disable entries are Subs with no status, so this wrapper cannot tell
            ' whether they took effect.
            OblanorEnableCommandLogger_32()
        Else
            OblanorEnableCommandLogger_64()
        End If
    End Sub

    Public Sub OblanorDisableCommandLogger()
        If IntPtr.Size = 4 Then
            OblanorDisableCommandLogger_32()
        Else
            OblanorDisableCommandLogger_64()
        End If
    End Sub

    Public Function OblanorGetVersionInfo(ByRef sVerInfo As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            ' Version info uses the same out-pointer handoff, and the value is fetched afresh from
            ' the engine on every call.
            bStat = OblanorGetVersionInfo_32(pString)
        Else
            bStat = OblanorGetVersionInfo_64(pString)
        End If
        If bStat Then
            sVerInfo = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sVerInfo = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorGetKeyInfo(ByRef sKeyInfo As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            bStat = OblanorGetKeyInfo_32(pString)
        Else
            bStat = OblanorGetKeyInfo_64(pString)
        End If
        If bStat Then
            ' Key info comes back through the same pointer-and-free handoff as version info. On
            ' failure the caller gets String.Empty, not the previous contents of sKeyInfo.
            sKeyInfo = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sKeyInfo = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorSetLockType(ByVal nType As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetLockType_32(nType)
        Else
            Return OblanorSetLockType_64(nType)
        End If
    End Function

    Public Function OblanorSetLockId(ByVal sLockId As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetLockId_32(sLockId)
        Else
            Return OblanorSetLockId_64(sLockId)
        End If
    End Function

    Public Function OblanorSetNetHwKey(ByVal bNetHwKey As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            ' bNetHwKey crosses as a 4-byte BOOL under default marshalling, with 1 for True and 0
            ' for False.
            Return OblanorSetNetHwKey_32(bNetHwKey)
        Else
            Return OblanorSetNetHwKey_64(bNetHwKey)
        End If
    End Function

    Public Function OblanorGetKeyLevel(ByVal nProd As Integer, ByVal nVer As Integer, ByVal nLev As Integer, ByRef nKLev As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' nKLev is an output through ByRef. Unlike the string getters, the wrapper does not
            ' reset it when the call returns False, so after a failure it holds either its old
            ' value or whatever the engine wrote.
            Return OblanorGetKeyLevel_32(nProd, nVer, nLev, nKLev)
        Else
            Return OblanorGetKeyLevel_64(nProd, nVer, nLev, nKLev)
        End If
    End Function

    Public Function OblanorGetKeyOptions(ByVal nProd As Integer, ByVal nVer As Integer, ByVal nLev As Integer, ByRef nOpt2 As UInteger) As Boolean
        If IntPtr.Size = 4 Then
            ' nOpt2 is UInteger, so all 32 bits come back unsigned, and a value with the top bit
            ' set stays positive rather than turning negative.
            Return OblanorGetKeyOptions_32(nProd, nVer, nLev, nOpt2)
        Else
            Return OblanorGetKeyOptions_64(nProd, nVer, nLev, nOpt2)
        End If
    End Function

    Public Function OblanorGetKeyLeftDays(ByRef nLeftDays As Integer) As Boolean
        If IntPtr.Size = 4 Then
            ' The three left-days getters share one shape: the count comes back through a ByRef
            ' Integer, and the Boolean is the engine's status. None of them clears its output on
            ' failure.
            Return OblanorGetKeyLeftDays_32(nLeftDays)
        Else
            Return OblanorGetKeyLeftDays_64(nLeftDays)
        End If
    End Function

    Public Function OblanorGetKeyAssLeftDays(ByRef nAssLeftDays As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetKeyAssLeftDays_32(nAssLeftDays)
        Else
            Return OblanorGetKeyAssLeftDays_64(nAssLeftDays)
        End If
    End Function

    Public Function OblanorGetKeyOptLeftDays(ByRef nOptLeftDays As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetKeyOptLeftDays_32(nOptLeftDays)
        Else
            Return OblanorGetKeyOptLeftDays_64(nOptLeftDays)
        End If
    End Function

    Public Function OblanorGetNetHwKey() As Boolean
        If IntPtr.Size = 4 Then
            ' Nothing is cached in this wrapper, so each call asks the engine again.
            Return OblanorGetNetHwKey_32()
        Else
            Return OblanorGetNetHwKey_64()
        End If
    End Function

    Public Function OblanorGetOsInfo(ByRef sOsInfo As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            ' OS, CPU and memory info each come back as engine-allocated text through one pointer,
            ' which is copied and then freed in that order.
            bStat = OblanorGetOsInfo_32(pString)
        Else
            bStat = OblanorGetOsInfo_64(pString)
        End If
        If bStat Then
            sOsInfo = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sOsInfo = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorGetCpuInfo(ByRef sCpuInfo As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            bStat = OblanorGetCpuInfo_32(pString)
        Else
            bStat = OblanorGetCpuInfo_64(pString)
        End If
        If bStat Then
            sCpuInfo = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sCpuInfo = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorGetMemoryInfo(ByRef sMemInfo As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            bStat = OblanorGetMemoryInfo_32(pString)
        Else
            bStat = OblanorGetMemoryInfo_64(pString)
        End If
        If bStat Then
            sMemInfo = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sMemInfo = String.Empty
        End If
        Return bStat
    End Function

    ''' <summary>
    ''' Releases memory handed out by the engine. Pointers from the string getters must come back
    ''' here, not to a managed or other native free, and only once each.
    ''' </summary>
    Public Function OblanorFreeMemory(ByVal sB As IntPtr) As Boolean
        If IntPtr.Size = 4 Then
            ' sB is pointer-sized, 4 bytes in a 32-bit process and 8 in a 64-bit one, so the
            ' address passed back is never truncated.
            Return OblanorFreeMemory_32(sB)
        Else
            Return OblanorFreeMemory_64(sB)
        End If
    End Function

    Public Function OblanorOutLog(ByVal sMsg As String) As Boolean
        If IntPtr.Size = 4 Then
            ' The message is passed as it is, with no prefix or line break added. OblanorInit, by
            ' contrast, appends to its own message.
            Return OblanorOutLog_32(sMsg)
        Else
            Return OblanorOutLog_64(sMsg)
        End If
    End Function

    ''' <summary>
    ''' Same lifetime rule as the terminate callback: hold the delegate while it is registered.
    ''' </summary>
    Public Function OblanorSetProcessEvents(ByVal Callback As ProcessEventsCallback) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetProcessEvents_32(Callback)
        Else
            Return OblanorSetProcessEvents_64(Callback)
        End If
    End Function

    ''' <summary>
    ''' Same lifetime rule: hold the delegate while it is registered.
    ''' </summary>
    Public Function OblanorSetOutText(ByVal Callback As OutTextCallback) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetOutText_32(Callback)
        Else
            Return OblanorSetOutText_64(Callback)
        End If
    End Function

    Public Function OblanorSetTempDir(ByVal sTempDir As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetTempDir_32(sTempDir)
        Else
            Return OblanorSetTempDir_64(sTempDir)
        End If
    End Function

    Public Function OblanorGetTempDir(ByRef sTempDir As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        ' The directory returned is whatever the engine reports. Nothing is looked up on the
        ' managed side.
        If IntPtr.Size = 4 Then
            bStat = OblanorGetTempDir_32(pString)
        Else
            bStat = OblanorGetTempDir_64(pString)
        End If
        If bStat Then
            sTempDir = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sTempDir = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorSetMainWindowHandle(ByVal hMainWnd As IntPtr) As Boolean
        ' hMainWnd is an IntPtr, so it keeps its full width in both process types, and IntPtr.Zero
        ' is passed through unchanged.
        If IntPtr.Size = 4 Then
            Return OblanorSetMainWindowHandle_32(hMainWnd)
        Else
            Return OblanorSetMainWindowHandle_64(hMainWnd)
        End If
    End Function

    ''' <summary>
    ''' sDef is passed to the engine. The result comes back as an engine string and is copied, then
    ''' freed, as in the other getters. On failure sVal is String.Empty, not sDef.
    ''' </summary>
    Public Function OblanorGetStringUtf8FromIni(ByVal sSec As String, ByVal sKey As String, ByVal sDef As String, ByRef sVal As String, ByVal sIniFile As String) As Boolean
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            ' pString is the fourth argument, between sDef and sIniFile. The order must match the
            ' native signature in both import blocks.
            bStat = OblanorGetStringUtf8FromIni_32(sSec, sKey, sDef, pString, sIniFile)
        Else
            bStat = OblanorGetStringUtf8FromIni_64(sSec, sKey, sDef, pString, sIniFile)
        End If
        If bStat Then
            ' Whatever encoding the engine uses for the file, the buffer it hands back is decoded
            ' here as UTF-16.
            sVal = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sVal = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorWriteStringUtf8toIni(ByVal sSec As String, ByVal sKey As String, ByVal sVal As String, ByVal sIniFile As String) As Boolean
        If IntPtr.Size = 4 Then
            ' All four strings go in as UTF-16, and nothing comes back except the status.
            Return OblanorWriteStringUtf8toIni_32(sSec, sKey, sVal, sIniFile)
        Else
            Return OblanorWriteStringUtf8toIni_64(sSec, sKey, sVal, sIniFile)
        End If
    End Function

    Public Function OblanorSetUiUnits(ByVal bMM As Boolean) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetUiUnits_32(bMM)
        Else
            Return OblanorSetUiUnits_64(bMM)
        End If
    End Function

    Public Function OblanorUiUnitsAreMM() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorUiUnitsAreMM_32()
        Else
            Return OblanorUiUnitsAreMM_64()
        End If
    End Function

    ''' <summary>
    ''' Converts a value entered in UI units to the engine's internal units. The unit choice is the
    ''' one last set with OblanorSetUiUnits.
    ''' </summary>
    Public Function OblanorFromUiUnits(ByVal dVal As Double) As Double
        If IntPtr.Size = 4 Then
            ' The Double crosses by value in both directions with no rounding by the marshaller,
            ' so any change in the number comes from the engine's conversion.
            Return OblanorFromUiUnits_32(dVal)
        Else
            Return OblanorFromUiUnits_64(dVal)
        End If
    End Function

    ''' <summary>
    ''' Inverse of OblanorFromUiUnits.
    ''' </summary>
    Public Function OblanorToUiUnits(ByVal dVal As Double) As Double
        If IntPtr.Size = 4 Then
            ' Calling OblanorSetUiUnits between a From call and a To call makes the two
            ' conversions use different unit settings.
            Return OblanorToUiUnits_32(dVal)
        Else
            Return OblanorToUiUnits_64(dVal)
        End If
    End Function

#End Region

#Region " Context "

    Public Function OblanorInitContext() As Integer
        If IntPtr.Size = 4 Then
            ' The Integer from the engine comes back unchecked. The wrapper has no separate
            ' status, so testing the value is up to the caller.
            Return OblanorInitContext_32()
        Else
            Return OblanorInitContext_64()
        End If
    End Function

    Public Function OblanorDeleteContext(ByVal nCtx As Integer) As Boolean
        ' nCtx is passed by value, so no caller variable changes here, and the caller still holds
        ' the same number after the delete.
        If IntPtr.Size = 4 Then
            Return OblanorDeleteContext_32(nCtx)
        Else
            Return OblanorDeleteContext_64(nCtx)
        End If
    End Function

    Public Function OblanorSetCurrentContext(ByVal nCtx As Integer) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetCurrentContext_32(nCtx)
        Else
            Return OblanorSetCurrentContext_64(nCtx)
        End If
    End Function

    Public Function OblanorResetCurrentContext() As Boolean
        ' Reset takes no argument, so it cannot name a context. Which context it affects is
        ' decided by the engine.
        If IntPtr.Size = 4 Then
            Return OblanorResetCurrentContext_32()
        Else
            Return OblanorResetCurrentContext_64()
        End If
    End Function

    Public Function OblanorGetCurrentContext() As Integer
        If IntPtr.Size = 4 Then
            Return OblanorGetCurrentContext_32()
        Else
            Return OblanorGetCurrentContext_64()
        End If
    End Function

    ''' <summary>
    ''' Passed ByRef, so the engine receives the caller's Color3d structure by reference.
    ''' </summary>
    Public Function OblanorSetDefaultMaterial(ByRef DefCol As OblanorInterface.Color3d) As Boolean
        If IntPtr.Size = 4 Then
            ' The Color3d layout must match what the native side reads, because the engine
            ' receives a pointer to the structure rather than its fields one by one.
            Return OblanorSetDefaultMaterial_32(DefCol)
        Else
            Return OblanorSetDefaultMaterial_64(DefCol)
        End If
    End Function

#End Region

#Region " Grid "

    ''' <summary>
    ''' The native entry takes the origin and three axes as separate arguments, so the frame is
    ''' split into them. Both branches do the same split.
    ''' </summary>
    Public Function OblanorSetGridFrame(ByRef frRef As OblanorInterface.Frame3d) As Boolean
        ' frRef itself is never handed to the native call. Only its four parts go, as separate
        ' ByRef arguments.
        If IntPtr.Size = 4 Then
            Dim ptOrig As OblanorInterface.Point3d = frRef.Orig()
            Dim vtVersX As OblanorInterface.Vector3d = frRef.VersX()
            Dim vtVersY As OblanorInterface.Vector3d = frRef.VersY()
            Dim vtVersZ As OblanorInterface.Vector3d = frRef.VersZ()
            ' The order is origin, X, Y, Z. The native import takes them in this order, and
            ' OblanorGetGridFrame reads them back in the same order.
            Return OblanorSetGridFrame_32(ptOrig, vtVersX, vtVersY, vtVersZ)
        Else
            Dim ptOrig As OblanorInterface.Point3d = frRef.Orig()
            Dim vtVersX As OblanorInterface.Vector3d = frRef.VersX()
            Dim vtVersY As OblanorInterface.Vector3d = frRef.VersY()
            Dim vtVersZ As OblanorInterface.Vector3d = frRef.VersZ()
            Return OblanorSetGridFrame_64(ptOrig, vtVersX, vtVersY, vtVersZ)
        End If
    End Function

    ''' <summary>
    ''' If the engine reports failure, a default-constructed Frame3d is returned instead of partial
    ''' data.
    ''' </summary>
    Public Function OblanorGetGridFrame() As OblanorInterface.Frame3d
        Dim bStat As Boolean
        ' The outputs start as Nothing and are passed by reference, so the engine fills them in
        ' place.
        Dim ptOrig As OblanorInterface.Point3d = Nothing
        Dim vtVersX As OblanorInterface.Vector3d = Nothing
        Dim vtVersY As OblanorInterface.Vector3d = Nothing
        Dim vtVersZ As OblanorInterface.Vector3d = Nothing
        If IntPtr.Size = 4 Then
            bStat = OblanorGetGridFrame_32(ptOrig, vtVersX, vtVersY, vtVersZ)
        Else
            bStat = OblanorGetGridFrame_64(ptOrig, vtVersX, vtVersY, vtVersZ)
        End If
        ' The status decides between the two constructors. On failure the four outputs are
        ' discarded, even if the engine wrote some of them.
        If bStat = False Then
            Return New Frame3d()
        Else
            ' The arguments reach the constructor in the order origin, X, Y, Z, matching the order
            ' they came from the engine.
            Return New Frame3d(ptOrig, vtVersX, vtVersY, vtVersZ)
        End If
    End Function

    ''' <summary>
    ''' Reads the whole grid frame and keeps only the origin. The call status is not checked here,
    ''' so the value is whatever the output argument holds afterwards, starting from its default.
    ''' </summary>
    Public Function OblanorGetGridOrigin() As OblanorInterface.Point3d
        Dim ptOrig As OblanorInterface.Point3d = Nothing
        Dim vtVersX As OblanorInterface.Vector3d = Nothing
        Dim vtVersY As OblanorInterface.Vector3d = Nothing
        Dim vtVersZ As OblanorInterface.Vector3d = Nothing
        If IntPtr.Size = 4 Then
            ' Each of the four single-part getters makes a full native read. Fetching the origin
            ' and all three axes this way costs four calls, where OblanorGetGridFrame needs one.
            OblanorGetGridFrame_32(ptOrig, vtVersX, vtVersY, vtVersZ)
        Else
            OblanorGetGridFrame_64(ptOrig, vtVersX, vtVersY, vtVersZ)
        End If
        Return ptOrig
    End Function

    ''' <summary>
    ''' Reads the whole grid frame and keeps only the X axis, without checking the status.
    ''' </summary>
    Public Function OblanorGetGridVersX() As OblanorInterface.Vector3d
        Dim ptOrig As OblanorInterface.Point3d = Nothing
        Dim vtVersX As OblanorInterface.Vector3d = Nothing
        Dim vtVersY As OblanorInterface.Vector3d = Nothing
        Dim vtVersZ As OblanorInterface.Vector3d = Nothing
        If IntPtr.Size = 4 Then
            OblanorGetGridFrame_32(ptOrig, vtVersX, vtVersY, vtVersZ)
        Else
            OblanorGetGridFrame_64(ptOrig, vtVersX, vtVersY, vtVersZ)
        End If
        Return vtVersX
    End Function

    ''' <summary>
    ''' Reads the whole grid frame and keeps only the Y axis, without checking the status.
    ''' </summary>
    Public Function OblanorGetGridVersY() As OblanorInterface.Vector3d
        Dim ptOrig As OblanorInterface.Point3d = Nothing
        Dim vtVersX As OblanorInterface.Vector3d = Nothing
        Dim vtVersY As OblanorInterface.Vector3d = Nothing
        Dim vtVersZ As OblanorInterface.Vector3d = Nothing
        If IntPtr.Size = 4 Then
            ' As in OblanorGetGridVersX, the other three outputs are filled and then dropped.
            OblanorGetGridFrame_32(ptOrig, vtVersX, vtVersY, vtVersZ)
        Else
            OblanorGetGridFrame_64(ptOrig, vtVersX, vtVersY, vtVersZ)
        End If
        Return vtVersY
    End Function

    ''' <summary>
    ''' Reads the whole grid frame and keeps only the Z axis, without checking the status.
    ''' </summary>
    Public Function OblanorGetGridVersZ() As OblanorInterface.Vector3d
        Dim ptOrig As OblanorInterface.Point3d = Nothing
        Dim vtVersX As OblanorInterface.Vector3d = Nothing
        Dim vtVersY As OblanorInterface.Vector3d = Nothing
        Dim vtVersZ As OblanorInterface.Vector3d = Nothing
        If IntPtr.Size = 4 Then
            OblanorGetGridFrame_32(ptOrig, vtVersX, vtVersY, vtVersZ)
        Else
            OblanorGetGridFrame_64(ptOrig, vtVersX, vtVersY, vtVersZ)
        End If
        Return vtVersZ
    End Function

#End Region

#Region " System "

    Public Function OblanorSetCurrFilePath(ByVal sFilePath As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetCurrFilePath_32(sFilePath)
        Else
            Return OblanorSetCurrFilePath_64(sFilePath)
        End If
    End Function

    Public Function OblanorGetCurrFilePath(ByRef sFilePath As String) As Boolean
        ' On failure sFilePath becomes String.Empty, so an empty result alone cannot separate a
        ' failed call from an empty path. The returned Boolean tells them apart.
        Dim pString As IntPtr
        Dim bStat As Boolean
        If IntPtr.Size = 4 Then
            bStat = OblanorGetCurrFilePath_32(pString)
        Else
            bStat = OblanorGetCurrFilePath_64(pString)
        End If
        If bStat Then
            sFilePath = Marshal.PtrToStringUni(pString)
            OblanorFreeMemory(pString)
        Else
            sFilePath = String.Empty
        End If
        Return bStat
    End Function

    Public Function OblanorEnableModified() As Boolean
        If IntPtr.Size = 4 Then
            ' None of the modified-flag wrappers keeps state on the managed side. Each forwards
            ' one call and returns its Boolean.
            Return OblanorEnableModified_32()
        Else
            Return OblanorEnableModified_64()
        End If
    End Function

    Public Function OblanorDisableModified() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorDisableModified_32()
        Else
            Return OblanorDisableModified_64()
        End If
    End Function

    Public Function OblanorGetEnableModified() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetEnableModified_32()
        Else
            Return OblanorGetEnableModified_64()
        End If
    End Function

    Public Function OblanorSetModified() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetModified_32()
        Else
            Return OblanorSetModified_64()
        End If
    End Function

    Public Function OblanorResetModified() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorResetModified_32()
        Else
            Return OblanorResetModified_64()
        End If
    End Function

    Public Function OblanorGetModified() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorGetModified_32()
        Else
            Return OblanorGetModified_64()
        End If
    End Function

#End Region

#Region " File "

    Public Function OblanorNewFile() As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorNewFile_32()
        Else
            Return OblanorNewFile_64()
        End If
    End Function

    Public Function OblanorOpenFile(ByVal sFilePath As String) As Boolean
        If IntPtr.Size = 4 Then
            ' sFilePath goes through as UTF-16, and a path of Nothing becomes a null pointer.
            Return OblanorOpenFile_32(sFilePath)
        Else
            Return OblanorOpenFile_64(sFilePath)
        End If
    End Function

    Public Function OblanorInsertFile(ByVal sFilePath As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorInsertFile_32(sFilePath)
        Else
            Return OblanorInsertFile_64(sFilePath)
        End If
    End Function

    Public Function OblanorSaveFile(ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
        If IntPtr.Size = 4 Then
            ' nFlag keeps its NGE type in the import, so the value reaches the engine unchanged.
            Return OblanorSaveFile_32(sFilePath, nFlag)
        Else
            Return OblanorSaveFile_64(sFilePath, nFlag)
        End If
    End Function

    ''' <summary>
    ''' The element count goes to the engine alongside the array, so the two always agree. Passing
    ''' Nothing throws ArgumentNullException from Count before any native call. An empty array
    ''' passes a count of 0.
    ''' </summary>
    Public Function OblanorSaveObjToFile(ByVal nIds As Integer(), ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
        If IntPtr.Size = 4 Then
            ' An Integer array is blittable, so the marshaller passes a pointer to its first
            ' element. The count sent first is the only length the engine gets.
            Return OblanorSaveObjToFile_32(nIds.Count(), nIds, sFilePath, nFlag)
        Else
            Return OblanorSaveObjToFile_64(nIds.Count(), nIds, sFilePath, nFlag)
        End If
    End Function
    ''' <summary>
    ''' Single-object form: wraps the id in a one-element array.
    ''' </summary>
    Public Function OblanorSaveObjToFile(ByVal nId As Integer, ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
        ' A new one-element array is built on each call, so the count sent is always 1.
        Return OblanorSaveObjToFile(New Integer() {nId}, sFilePath, nFlag)
    End Function

    ' [nMGroupId] identifica il gruppo di macchinature
    ' [nPlusIds] sono gli eventuali geom da salvare nel modello
    Public Function OblanorSaveMachGroupToFile(ByVal nMGroupId As Integer, ByVal nPlusIds As Integer(), ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
        If IntPtr.Size = 4 Then
            ' As with OblanorSaveObjToFile, nPlusIds.Count() is taken before the call, and a
            ' Nothing array throws ArgumentNullException before any native call.
            Return OblanorSaveMachGroupToFile_32(nMGroupId, nPlusIds.Count(), nPlusIds, sFilePath, nFlag)
        Else
            Return OblanorSaveMachGroupToFile_64(nMGroupId, nPlusIds.Count(), nPlusIds, sFilePath, nFlag)
        End If
    End Function
    Public Function OblanorSaveMachGroupToFile(ByVal nMGroupId As Integer, ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
        ' New Integer(-1) {} is a zero-length array, so no extra geometry is saved and the count
        ' sent is 0.
        Return OblanorSaveMachGroupToFile(nMGroupId, New Integer(-1) {}, sFilePath, nFlag)
    End Function

    Public Function OblanorGetFileType(ByVal sFilePath As String) As Integer
        If IntPtr.Size = 4 Then
            ' The file type comes back as a plain Integer, and the wrapper does not map it to
            ' named values.
            Return OblanorGetFileType_32(sFilePath)
        Else
            Return OblanorGetFileType_64(sFilePath)
        End If
    End Function

    Public Function OblanorSetBtlAuxDir(ByVal sBtlAuxDir As String) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorSetBtlAuxDir_32(sBtlAuxDir)
        Else
            Return OblanorSetBtlAuxDir_64(sBtlAuxDir)
        End If
    End Function

    ''' <summary>
    ''' nFlag defaults to 0. Its meaning is defined by the engine.
    ''' </summary>
    Public Function OblanorImportBtl(ByVal sFilePath As String, Optional ByVal nFlag As Integer = 0) As Boolean
        If IntPtr.Size = 4 Then
            ' The default of 0 for nFlag is filled in at the caller's call site, as VB does for
            ' every Optional parameter.
            Return OblanorImportBtl_32(sFilePath, nFlag)
        Else
            Return OblanorImportBtl_64(sFilePath, nFlag)
        End If
    End Function

    Public Function OblanorImportBtlx(ByVal sFilePath As String, Optional ByVal nFlag As Integer = 0) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorImportBtlx_32(sFilePath, nFlag)
        Else
            Return OblanorImportBtlx_64(sFilePath, nFlag)
        End If
    End Function

    Public Function OblanorImportCnc(ByVal sFilePath As String, Optional ByVal nFlag As Integer = 0) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorImportCnc_32(sFilePath, nFlag)
        Else
            Return OblanorImportCnc_64(sFilePath, nFlag)
        End If
    End Function

    Public Function OblanorImportCsf(ByVal sFilePath As String) As Boolean
        ' Unlike the other imports here, this one takes no flag argument.
        If IntPtr.Size = 4 Then
            Return OblanorImportCsf_32(sFilePath)
        Else
            Return OblanorImportCsf_64(sFilePath)
        End If
    End Function

    ''' <summary>
    ''' dScaleFactor is passed through unchanged to the engine for the DXF import.
    ''' </summary>
    Public Function OblanorImportDxf(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
        If IntPtr.Size = 4 Then
            Return OblanorImportDxf_32(sFilePath, dScaleFactor)
        Else
            Return OblanorImportDxf_64(sFilePath, dScaleFactor)
        End If
    End Function

#End Region

    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInit", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorInit_32(ByVal nDebug As Integer, ByVal sLogFile As String, ByVal sLogMsg As String) As Boolean
    End Function
    ''' <summary>
    ''' Declarations like this one carry no CharSet because no string crosses the call.
    ''' CharSet.Unicode matters only where a String parameter appears.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorExit", CallingConvention:=C_nCallConv)>
    Private Function OblanorExit_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetOnTerminateProcess", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOnTerminateProcess_32(ByVal Callback As OnTerminateProcessCallback) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetUserLevel", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetUserLevel_32(ByVal nUserLev As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetUserLevel", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetUserLevel_32() As Integer
    End Function
    ''' <summary>
    ''' The string is marshalled as UTF-16 for the duration of the call only. If the engine keeps
    ''' the text, it has to copy it.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetKey", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetKey_32(ByVal sKey As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetNestKey", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetNestKey_32(ByVal sNestKey As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetFont", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetFont_32(ByVal sNfeFontDir As String, ByVal sDefaultFont As String) As Boolean
    End Function
    ''' <summary>
    ''' The text comes back as a raw IntPtr, so the marshaller neither converts nor frees it. The
    ''' public wrapper does both.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNfeFontDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNfeFontDir_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetDefaultFont", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetDefaultFont_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetLuaLibs", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetLuaLibs_32(ByVal sLuaLibsDir As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetIniFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetIniFile_32(ByVal sIniFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetIniFile", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetIniFile_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCommandLogger", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCommandLogger_32(ByVal sLogFile As String) As Boolean
    End Function
    ''' <summary>
    ''' This is declared as a Sub, so no status is read from the native side.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorEnableCommandLogger", CallingConvention:=C_nCallConv)>
    Private Sub OblanorEnableCommandLogger_32()
    End Sub
    <DllImport(C_sDllEgn, EntryPoint:="OblanorDisableCommandLogger", CallingConvention:=C_nCallConv)>
    Private Sub OblanorDisableCommandLogger_32()
    End Sub
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetVersionInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetVersionInfo_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetKeyInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyInfo_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetLockType", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetLockType_32(ByVal nType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetLockId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetLockId_32(ByVal sLockId As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetNetHwKey", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetNetHwKey_32(ByVal bNetHwKey As Boolean) As Boolean
    End Function
    ''' <summary>
    ''' ByRef Integer parameters are passed as pointers to 32-bit values, in and out, so the engine
    ''' writes straight into the caller's variable.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetKeyLevel", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyLevel_32(ByVal nProd As Integer, ByVal nVer As Integer, ByVal nLev As Integer, ByRef nKLev As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetKeyOptions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyOptions_32(ByVal nProd As Integer, ByVal nVer As Integer, ByVal nLev As Integer, ByRef nOpt2 As UInteger) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetKeyLeftDays", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyLeftDays_32(ByRef nLeftDays As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetKeyAssLeftDays", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyAssLeftDays_32(ByRef nAssLeftDays As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetKeyOptLeftDays", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyOptLeftDays_32(ByRef nOptLeftDays As Integer) As Boolean
    End Function
    ''' <summary>
    ''' With no MarshalAs attribute, each Boolean return is read as a 4-byte BOOL, and any nonzero
    ''' value becomes True.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetNetHwKey", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNetHwKey_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetOsInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOsInfo_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCpuInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCpuInfo_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMemoryInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMemoryInfo_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorFreeMemory", CallingConvention:=C_nCallConv)>
    Private Function OblanorFreeMemory_32(ByVal sB As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorOutLog", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorOutLog_32(ByVal sMsg As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetProcessEvents", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetProcessEvents_32(ByVal Callback As ProcessEventsCallback) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetOutText", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOutText_32(ByVal Callback As OutTextCallback) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetTempDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetTempDir_32(ByVal sTempDir As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetTempDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTempDir_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetMainWindowHandle", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMainWindowHandle_32(ByVal hMainWnd As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' The string parameters use CharSet.Unicode, while pString, an IntPtr, is unaffected by
    ''' CharSet.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetStringUtf8FromIni", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetStringUtf8FromIni_32(ByVal sSec As String, ByVal sKey As String, ByVal sDef As String, ByRef pString As IntPtr, ByVal sIniFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorWriteStringUtf8toIni", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorWriteStringUtf8toIni_32(ByVal sSec As String, ByVal sKey As String, ByVal sVal As String, ByVal sIniFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetUiUnits", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetUiUnits_32(ByVal bMM As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorUiUnitsAreMM", CallingConvention:=C_nCallConv)>
    Private Function OblanorUiUnitsAreMM_32() As Boolean
    End Function
    ''' <summary>
    ''' Double parameters and returns are blittable and pass as 8-byte floating-point values.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorFromUiUnits", CallingConvention:=C_nCallConv)>
    Private Function OblanorFromUiUnits_32(ByVal dVal As Double) As Double
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorToUiUnits", CallingConvention:=C_nCallConv)>
    Private Function OblanorToUiUnits_32(ByVal dVal As Double) As Double
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInitContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitContext_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorDeleteContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorDeleteContext_32(ByVal nCtx As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCurrentContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrentContext_32(ByVal nCtx As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetCurrentContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrentContext_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrentContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrentContext_32() As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetDefaultMaterial", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetDefaultMaterial_32(ByRef DefCol As Color3d) As Boolean
    End Function
    ''' <summary>
    ''' The four structures go by reference, so the native side receives their addresses.
    ''' OblanorGetGridFrame_32 has the same shape, which lets the engine write into them.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetGridFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridFrame_32(ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetGridFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGridFrame_32(ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetCurrFilePath", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCurrFilePath_32(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetCurrFilePath", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrFilePath_32(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorEnableModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorEnableModified_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorDisableModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorDisableModified_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetEnableModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetEnableModified_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetModified_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorResetModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetModified_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetModified_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorNewFile", CallingConvention:=C_nCallConv)>
    Private Function OblanorNewFile_32() As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorOpenFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorOpenFile_32(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorInsertFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorInsertFile_32(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSaveFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSaveFile_32(ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
    End Function
    ''' <summary>
    ''' The count parameter comes before the array, and the public wrapper fills it from the array
    ''' itself.
    ''' </summary>
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSaveObjToFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSaveObjToFile_32(ByVal nIdsCount As Integer, ByVal nIds() As Integer, ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSaveMachGroupToFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSaveMachGroupToFile_32(ByVal nMGroupId As Integer, ByVal nPlusIdsCount As Integer, ByVal nPlusIds() As Integer, ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorGetFileType", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetFileType_32(ByVal sFilePath As String) As Integer
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorSetBtlAuxDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetBtlAuxDir_32(ByVal sBtlAuxDir As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportBtl", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportBtl_32(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportBtlx", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportBtlx_32(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportCnc", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportCnc_32(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportCsf", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportCsf_32(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn, EntryPoint:="OblanorImportDxf", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportDxf_32(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function
    '-------------------------------------------------------------------------------
    ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
    '-------------------------------------------------------------------------------
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInit", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorInit_64(ByVal nDebug As Integer, ByVal sLogFile As String, ByVal sLogMsg As String) As Boolean
    End Function
    ''' <summary>
    ''' Each 64-bit import mirrors the 32-bit one with the same EntryPoint and signature, differing
    ''' only in C_sDllEgn64. A signature change must be made in both blocks, or the two process
    ''' types call the engine differently.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorExit", CallingConvention:=C_nCallConv)>
    Private Function OblanorExit_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetOnTerminateProcess", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOnTerminateProcess_64(ByVal Callback As OnTerminateProcessCallback) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetUserLevel", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetUserLevel_64(ByVal nUserLev As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetUserLevel", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetUserLevel_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetKey", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetKey_64(ByVal sKey As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetNestKey", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetNestKey_64(ByVal sNestKey As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetFont", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetFont_64(ByVal sNfeFontDir As String, ByVal sDefaultFont As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNfeFontDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNfeFontDir_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetDefaultFont", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetDefaultFont_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetLuaLibs", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetLuaLibs_64(ByVal sLuaLibsDir As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetIniFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetIniFile_64(ByVal sIniFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetIniFile", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetIniFile_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCommandLogger", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCommandLogger_64(ByVal sLogFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorEnableCommandLogger", CallingConvention:=C_nCallConv)>
    Private Sub OblanorEnableCommandLogger_64()
    End Sub
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorDisableCommandLogger", CallingConvention:=C_nCallConv)>
    Private Sub OblanorDisableCommandLogger_64()
    End Sub
    ''' <summary>
    ''' C_nCallConv is shared with the 32-bit block. On x64 the runtime uses the platform's single
    ''' calling convention, so the setting mainly affects the 32-bit imports.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetVersionInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetVersionInfo_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetKeyInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyInfo_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetLockType", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetLockType_64(ByVal nType As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetLockId", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetLockId_64(ByVal sLockId As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetNetHwKey", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetNetHwKey_64(ByVal bNetHwKey As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetKeyLevel", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyLevel_64(ByVal nProd As Integer, ByVal nVer As Integer, ByVal nLev As Integer, ByRef nKLev As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetKeyOptions", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyOptions_64(ByVal nProd As Integer, ByVal nVer As Integer, ByVal nLev As Integer, ByRef nOpt2 As UInteger) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetKeyLeftDays", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyLeftDays_64(ByRef nLeftDays As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetKeyAssLeftDays", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyAssLeftDays_64(ByRef nAssLeftDays As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetKeyOptLeftDays", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetKeyOptLeftDays_64(ByRef nOptLeftDays As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetNetHwKey", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetNetHwKey_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetOsInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetOsInfo_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCpuInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCpuInfo_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMemoryInfo", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetMemoryInfo_64(ByRef pString As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' This is the only entry that accepts the pointers handed out by the 64-bit getters, and the
    ''' public OblanorFreeMemory routes to it whenever IntPtr.Size is 8.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorFreeMemory", CallingConvention:=C_nCallConv)>
    Private Function OblanorFreeMemory_64(ByVal sB As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorOutLog", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorOutLog_64(ByVal sMsg As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetProcessEvents", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetProcessEvents_64(ByVal Callback As ProcessEventsCallback) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetOutText", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetOutText_64(ByVal Callback As OutTextCallback) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetTempDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetTempDir_64(ByVal sTempDir As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetTempDir", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetTempDir_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetMainWindowHandle", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetMainWindowHandle_64(ByVal hMainWnd As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetStringUtf8FromIni", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetStringUtf8FromIni_64(ByVal sSec As String, ByVal sKey As String, ByVal sDef As String, ByRef pString As IntPtr, ByVal sIniFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorWriteStringUtf8toIni", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorWriteStringUtf8toIni_64(ByVal sSec As String, ByVal sKey As String, ByVal sVal As String, ByVal sIniFile As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetUiUnits", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetUiUnits_64(ByVal bMM As Boolean) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorUiUnitsAreMM", CallingConvention:=C_nCallConv)>
    Private Function OblanorUiUnitsAreMM_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorFromUiUnits", CallingConvention:=C_nCallConv)>
    Private Function OblanorFromUiUnits_64(ByVal dVal As Double) As Double
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorToUiUnits", CallingConvention:=C_nCallConv)>
    Private Function OblanorToUiUnits_64(ByVal dVal As Double) As Double
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInitContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorInitContext_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorDeleteContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorDeleteContext_64(ByVal nCtx As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCurrentContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetCurrentContext_64(ByVal nCtx As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetCurrentContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetCurrentContext_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrentContext", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrentContext_64() As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetDefaultMaterial", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetDefaultMaterial_64(ByRef DefCol As Color3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetGridFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetGridFrame_64(ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetGridFrame", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetGridFrame_64(ByRef ptOrig As Point3d, ByRef vtVersX As Vector3d, ByRef vtVersY As Vector3d, ByRef vtVersZ As Vector3d) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetCurrFilePath", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetCurrFilePath_64(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetCurrFilePath", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetCurrFilePath_64(ByRef pString As IntPtr) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorEnableModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorEnableModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorDisableModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorDisableModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetEnableModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetEnableModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorSetModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorResetModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorResetModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetModified", CallingConvention:=C_nCallConv)>
    Private Function OblanorGetModified_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorNewFile", CallingConvention:=C_nCallConv)>
    Private Function OblanorNewFile_64() As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorOpenFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorOpenFile_64(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorInsertFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorInsertFile_64(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSaveFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSaveFile_64(ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSaveObjToFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSaveObjToFile_64(ByVal nIdsCount As Integer, ByVal nIds() As Integer, ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSaveMachGroupToFile", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSaveMachGroupToFile_64(ByVal nMGroupId As Integer, ByVal nPlusIdsCount As Integer, ByVal nPlusIds() As Integer, ByVal sFilePath As String, ByVal nFlag As NGE) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetFileType", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorGetFileType_64(ByVal sFilePath As String) As Integer
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorSetBtlAuxDir", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorSetBtlAuxDir_64(ByVal sBtlAuxDir As String) As Boolean
    End Function
    ''' <summary>
    ''' By the time nFlag reaches this import, the Optional default has already been supplied, so
    ''' the native entry always receives an explicit value.
    ''' </summary>
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportBtl", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportBtl_64(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportBtlx", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportBtlx_64(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportCnc", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportCnc_64(ByVal sFilePath As String, ByVal nFlag As Integer) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportCsf", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportCsf_64(ByVal sFilePath As String) As Boolean
    End Function
    <DllImport(C_sDllEgn64, EntryPoint:="OblanorImportDxf", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
    Private Function OblanorImportDxf_64(ByVal sFilePath As String, ByVal dScaleFactor As Double) As Boolean
    End Function

End Module
