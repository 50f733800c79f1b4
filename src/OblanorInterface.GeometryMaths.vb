Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

#Region "Vector3d"

   '-------------------------------------------------------------------------------
   Partial Public Structure Vector3d
      ''' <summary>
      ''' Plain value type of three Double components, so assigning it or passing it ByVal makes a
      ''' copy. Normalize, Rotate, Scale, Mirror, Shear, ToGlob, ToLoc and LocToLoc hand x, y and z
      ''' ByRef to the native engine and change this instance in place. Called on a temporary, such
      ''' as a value returned by a property, they change only that copy.
      ''' </summary>
      Public x As Double
      ''' <summary>
      ''' Fields in a VB structure are laid out sequentially by default, so x, y and z sit in
      ''' declaration order. That order is the memory layout every DllImport taking a Vector3d by
      ''' reference hands to the native library.
      ''' </summary>
      Public y As Double
      ''' <summary>
      ''' Reordering or inserting fields in this structure changes that memory layout. Every native
      ''' call that receives a Vector3d by reference would then read the components from the wrong
      ''' places.
      ''' </summary>
      Public z As Double

      '- - - - - - - - - - - - - constructor - - - - - - - - - - - - - - - - - - -
      Public Sub New(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double)
         ' The arguments are stored without any check, so NaN or Infinity components pass straight
         ' into later arithmetic and into the native calls.
         x = dX
         y = dY
         z = dZ
      End Sub

      '- - - - - - - - - - - - - constructor - - - - - - - - - - - - - - - - - - -
      Public Sub New(ByRef VtV As Vector3d)
         ' Copies the three components. Because Vector3d is a value type, later changes to VtV do
         ' not reach the new vector.
         x = VtV.x
         ' Nothing is written back to VtV. ByRef only avoids copying the argument on the way in,
         ' and the result equals a plain assignment of one Vector3d to another.
         y = VtV.y
         z = VtV.z
      End Sub

      '- - - - - - - - - - - - constructor from spherical - - - - - - - - - - - - - - - - - - -
      Public Shared Function FromSpherical(ByVal dLen As Double, ByVal dAngVertDeg As Double, ByVal dAngOrizzDeg As Double) As Vector3d
         ' Angles are in degrees and are converted to radians here. The vertical angle is measured
         ' from +Z and the horizontal one from +X in the XY plane. Example: FromSpherical(2, 90,
         ' 90) gives about (0, 2, 0). The x and z parts come out near 1E-16 rather than exactly 0,
         ' because the cosine of pi/2 is not exactly zero in floating point.
         Dim dAngVert As Double = dAngVertDeg * Math.PI / 180
         ' Both angles use the same pi/180 factor. Example: 90 degrees becomes about 1.5708
         ' radians and 45 degrees about 0.7854.
         Dim dAngOrizz As Double = dAngOrizzDeg * Math.PI / 180
         ' The sine of the vertical angle scales both x and y, so it sets the length of the XY
         ' projection. At a vertical angle of 0 it is 0, and the result lies on +Z whatever the
         ' horizontal angle is.
         Dim dSinAngVert As Double = Math.Sin(dAngVert)
         ' A dLen of 0 gives (0, 0, 0) for any angles, and a negative dLen reverses the vector.
         ' Example: FromSpherical(1, 45, 0) gives about (0.7071, 0, 0.7071).
         Return New Vector3d(dLen * dSinAngVert * Math.Cos(dAngOrizz), dLen * dSinAngVert * Math.Sin(dAngOrizz), dLen * Math.Cos(dAngVert))
      End Function

      '- - - - - - - - - - - - constructor from polar - - - - - - - - - - - - - - - - - - -
      Public Shared Function FromPolar(ByVal dLen As Double, ByVal dAngOrizzDeg As Double) As Vector3d
         ' The result always has z = 0. Example: FromPolar(3, 180) gives about (-3, 0, 0), with y
         ' near 4E-16 rather than exactly 0.
         Dim dAngOrizz As Double = dAngOrizzDeg * Math.PI / 180
         ' This matches FromSpherical with a vertical angle of 90, except that z is exactly 0 here
         ' rather than a tiny cosine residue. Example: FromPolar(2, 90) gives about (0, 2, 0).
         Return New Vector3d(dLen * Math.Cos(dAngOrizz), dLen * Math.Sin(dAngOrizz), 0)
      End Function

      '- - - - - - - - - all'opposto dell'operatore vector3d - - - - - - - - - - - -
      Public Shared Operator -(ByVal VtV1 As Vector3d) As Vector3d
         ' Reverses the direction and keeps the length.
         Return New Vector3d(-VtV1.x, -VtV1.y, -VtV1.z)
      End Operator

      '- - - - - - - - - - - - - - operator + - - - - - - - - - - - - - - - - - - -
      Public Shared Operator +(ByVal VtV1 As Vector3d, ByVal VtV2 As Vector3d) As Vector3d
         ' The operands are ByVal copies, so neither is changed. Example: (1,2,3) + (4,5,6) =
         ' (5,7,9).
         Return New Vector3d(VtV1.x + VtV2.x, VtV1.y + VtV2.y, VtV1.z + VtV2.z)
      End Operator

      '- - - - - - - - - - - - - - operator - - - - - - - - - - - - - - - - - - -
      Public Shared Operator -(ByVal VtV1 As Vector3d, ByVal VtV2 As Vector3d) As Vector3d
         ' Operand order matters, because the result points from VtV2 toward VtV1. Example:
         ' (5,7,9) - (4,5,6) = (1,2,3), and swapping the operands gives (-1,-2,-3).
         Return New Vector3d(VtV1.x - VtV2.x, VtV1.y - VtV2.y, VtV1.z - VtV2.z)
      End Operator

      '- - - - - - - - - - - - - - operator *(numero) - - - - - - - - - - - - - - - - - - -
      Public Shared Operator *(ByVal dNum As Double, ByVal VtV2 As Vector3d) As Vector3d
         ' Both operand orders are defined, so 2 * v and v * 2 agree. Example: (1,2,3) becomes
         ' (2,4,6) either way.
         Return New Vector3d(dNum * VtV2.x, dNum * VtV2.y, dNum * VtV2.z)
      End Operator

      '- - - - - - - - - - - - - - operator *(numero) - - - - - - - - - - - - - - - - - - -
      Public Shared Operator *(ByVal VtV1 As Vector3d, ByVal dNum As Double) As Vector3d
         ' This uses the same per-component products as the Double-first overload. So v * 0 gives
         ' (0,0,0) for any finite v, while an Infinity or NaN component becomes NaN.
         Return New Vector3d(dNum * VtV1.x, dNum * VtV1.y, dNum * VtV1.z)
      End Operator

      '- - - - - - - - - - - - - - operator /(numero) - - - - - - - - - - - - - - - - - - -
      Public Shared Operator /(ByVal VtV1 As Vector3d, ByVal dDiv As Double) As Vector3d
         ' Division multiplies by the reciprocal. A divisor of 0 gives an infinite reciprocal, so
         ' nonzero components become plus or minus Infinity and zero components become NaN, since
         ' 0 times Infinity is NaN. Double division raises no exception.
         Dim dInv As Double = 1.0 / dDiv
         ' Example: (2,4,6) / 2 uses dInv = 0.5 and gives (1,2,3). Multiplying by a reciprocal can
         ' differ from true division in the last bit, for instance with a divisor of 3.
         Return New Vector3d(dInv * VtV1.x, dInv * VtV1.y, dInv * VtV1.z)
      End Operator

      '- - - - - - - - - - - - - - Scalar del vettore - - - - - - - - - - - - - - - - - -
      Public Shared Operator *(ByVal VtV1 As Vector3d, ByVal VtV2 As Vector3d) As Double
         ' Between two vectors, * returns the Double dot product, while * with a Double scales the
         ' vector. Example: (1,2,3) * (4,5,6) = 4 + 10 + 18 = 32.
         Return VtV1.x * VtV2.x + VtV1.y * VtV2.y + VtV1.z * VtV2.z
      End Operator

      '- - - - - - - - - - - - - - Scalar del vettore XY - - - - - - - - - - - - - - - - -
      Public Shared Function ScalarXY(ByVal VtV1 As Vector3d, ByVal VtV2 As Vector3d) As Double
         ' The z components are ignored. Example: (1,2,9) and (3,4,-5) give 3 + 8 = 11.
         Return VtV1.x * VtV2.x + VtV1.y * VtV2.y
      End Function

      '- - - - - - - - - - - - - - operator prodotto vettoriale - - - - - - - - - - - - - -
      Public Shared Operator ^(ByVal VtV1 As Vector3d, ByVal VtV2 As Vector3d) As Vector3d
         ' The ^ operator is the cross product here, not a power. VB gives ^ higher precedence
         ' than * and unary minus, so d * V1 ^ V2 is d * (V1 ^ V2). Order matters: (1,0,0) ^
         ' (0,1,0) = (0,0,1), while swapping the operands gives (0,0,-1).
         Return New Vector3d(VtV1.y * VtV2.z - VtV1.z * VtV2.y, _
                             VtV1.z * VtV2.x - VtV1.x * VtV2.z, _
                             VtV1.x * VtV2.y - VtV1.y * VtV2.x)
      End Operator

      '- - - - - - - - - - - - - - prodotto vettoriale proiettato su piano XY - - - - - - - -
      Public Shared Function CrossXY(ByVal VtV1 As Vector3d, ByVal VtV2 As Vector3d) As Double
         ' This is the z component of the cross product of the XY projections, and z values are
         ' ignored. It is positive when VtV2 turns counterclockwise from VtV1 seen from +Z,
         ' negative the other way and zero when they are parallel. Example: (1,0,0) and (0,1,0)
         ' give 1, and swapped they give -1.
         Return VtV1.x * VtV2.y - VtV1.y * VtV2.x
      End Function

      '- - - - - - - - - - - - - - lunghezza al quadrato - - - - - - - - - - - - - - - - -
      Public Function SqLen() As Double
         ' The squared length avoids a square root when comparing lengths. Example: (3,4,0) gives
         ' 25 where Len gives 5.
         Return x * x + y * y + z * z
      End Function

      '- - - - - - - - - - - - - - lunghezza al quadrato proiettata su piano XY- - - - - -
      Public Function SqLenXY() As Double
         ' This is the same sum as SqLen without the z term. Example: (3,4,12) gives 25 where
         ' SqLen gives 169.
         Return x * x + y * y
      End Function

      '- - - - - - - - - - - - - - lunghezza - - - - - - - - - - - - - - - - - - - - - -
      Public Function Len() As Double
         ' Example: (2,3,6) gives Sqrt(49) = 7. The squares are summed before the root, so
         ' components of about 1E155 or larger overflow the sum to Infinity even when the true
         ' length would fit in a Double.
         Return Math.Sqrt(x * x + y * y + z * z)
      End Function

      '- - - - - - - - - - - - - - lunghezza proiettata su piano XY- - - - - - - - - - -
      Public Function LenXY() As Double
         ' The z component is ignored. Example: (3,4,12) gives 5 here, while Len gives 13.
         Return Math.Sqrt(x * x + y * y)
      End Function

      '- - - - - - - - - - - - - dice se il vettore e' nullo contro EPS_SMALL - - - - - - - - -
      Public Function IsSmall() As Boolean
         ' The test is on the squared length, so 0.000001 means a length below 0.001. Example:
         ' (0.0005, 0.0005, 0) has a squared length of 5E-7 and counts as small.
         Return (x * x + y * y + z * z) < 0.000001
      End Function

      '- - - - - - - - - - - - - dice se il vettore e' nullo contro EPS_ZERO - - - - - - - - -
      Public Function IsZero() As Boolean
         ' A squared length below 1E-16 means a length below 1E-8, which is much tighter than
         ' IsSmall. A vector can be small without being zero.
         Return (x * x + y * y + z * z) < 1.0E-16
      End Function

      '- - - - - - - - - - - - - normalizzazione - - - - - - - - - - - - - - - - - - -
      Public Function Normalize(Optional ByVal dEps As Double = 0.001) As Boolean
         ' Changes this vector in place and returns the engine's Boolean. dEps is passed through
         ' unchanged.
         Return OblanorVectorNormalize(x, y, z, dEps)
      End Function

      '- - - - - - - - - - - - - coordinate sferiche - - - - - - - - - - - - - - - - -
      Public Sub ToSpherical(ByRef dLen As Double, ByRef dAngVertDeg As Double, ByRef dAngOrizzDeg As Double)
         ' Inverse of FromSpherical. It gives the length, the angle from +Z and the angle from +X
         ' in the XY plane, with both angles in degrees. The outputs go out through ByRef and the
         ' vector itself is not changed.
         dLen = Len()
         ' A zero-length vector has no direction, so both angles are reported as 0 rather than
         ' being left to Atan2 and Acos.
         If dLen < EPS_ZERO Then
            ' Both angle outputs are assigned before leaving, so the ByRef arguments never keep
            ' the caller's old values. dLen already holds the tiny measured length, not a forced
            ' 0.
            dAngVertDeg = 0
            dAngOrizzDeg = 0
            ' Leaving here means the axis and plane tests below only ever see vectors whose length
            ' is at least EPS_ZERO.
            Exit Sub
         End If
         ' On the Z axis there is no meaningful horizontal angle, so it is fixed at 0 and only up
         ' (0) or down (180) is reported. Example: (0,0,-2) gives 180.
         If Math.Abs(x) < EPS_ZERO And Math.Abs(y) < EPS_ZERO Then
            ' Only a strictly positive z gives 0. Every other z on this path gives 180.
            dAngVertDeg = If(z > 0, 0, 180)
            ' With the horizontal angle at 0, FromSpherical rebuilds nearly the same vector. Its
            ' sine factor at 0 or 180 degrees is 0 or about 1E-16, so x and y come back near zero.
            dAngOrizzDeg = 0
            ' Exiting here keeps vectors on the Z axis away from the plane test and the Atan2
            ' calls below.
            Exit Sub
         End If
         ' A vector in the XY plane gets exactly 90 rather than Acos of a near-zero ratio.
         ' Example: (1,1,0) gives length about 1.414, vertical 90 and horizontal 45.
         If Math.Abs(z) < EPS_ZERO Then
            ' The value is set directly, so a vector whose z is a tiny nonzero value below
            ' EPS_ZERO still reports exactly 90.
            dAngVertDeg = 90
            ' Atan2 takes y first and x second, and swapping them would measure from +Y instead of
            ' +X. Example: (0,2,0) gives 90.
            dAngOrizzDeg = Math.Atan2(y, x) * 180 / Math.PI
            ' Atan2 returns angles from -180 to 180, so negative values are shifted to keep the
            ' horizontal angle in [0, 360). Example: (0,-1,0) gives -90, which is stored as 270.
            If dAngOrizzDeg < 0 Then
               ' One addition of 360 is enough, because Atan2 never returns less than -180
               ' degrees. Example: (1,-1,0) gives -45, which is stored as 315.
               dAngOrizzDeg += 360
            End If
         Else
            ' The vertical angle is measured from +Z, matching FromSpherical. Example: (1,0,1)
            ' gives length about 1.414, Acos(0.7071) = 45 and horizontal 0.
            dAngVertDeg = Math.Acos(z / dLen) * 180 / Math.PI
            ' Acos returns 0 to pi, so the vertical angle from the line above is already between 0
            ' and 180 degrees and needs no wrap. Only this horizontal angle does.
            dAngOrizzDeg = Math.Atan2(y, x) * 180 / Math.PI
            ' This is the same wrap to [0, 360) as in the plane branch. Example: (-1,-1,1) gives
            ' an Atan2 result of -135, stored as 225, with a vertical angle of about 54.7.
            If dAngOrizzDeg < 0 Then
               dAngOrizzDeg += 360
            End If
         End If
      End Sub

      '- - - - - - - - - - - - - rotazione - - - - - - - - - - - - - - - - - - - - - -
      Public Function Rotate(ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
         ' Rotates this vector in place through the native engine and returns its Boolean.
         Return OblanorVectorRotate(x, y, z, VtAx, dAngRotDeg)
      End Function

      '- - - - - - - - - - - - - scalatura - - - - - - - - - - - - - - - - - - - - - -
      Public Function Scale(ByRef frRef As Frame3d, _
                            ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
         ' Orig, VersX, VersY and VersZ are called on frRef, and the ByRef parameters receive
         ' those call results as temporaries. So anything the engine writes into them never
         ' reaches frRef. The frame is passed here without the IsValid test that ToGlob and ToLoc
         ' apply.
         Return OblanorVectorScale(x, y, z, _
                               frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ(), _
                               dCoeffX, dCoeffY, dCoeffZ)
      End Function

      '- - - - - - - - - - - - - miraggio - - - - - - - - - - - - - - - - - - - - - -
      Public Function Mirror(ByRef PtOn As Point3d, ByRef VtNorm As Vector3d) As Boolean
         ' VtNorm is forwarded ByRef through the wrapper into the import, so the engine reads the
         ' caller's own variable rather than a copy.
         Return OblanorVectorMirror(x, y, z, VtNorm)
      End Function

      '- - - - - - - - - - - - - shear - - - - - - - - - - - - - - - - - - - - - - -
      Public Function Shear(ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, _
                            ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
         ' dCoeff is the one value passed ByVal, while VtNorm and VtDir both go by reference.
         ' Since they share a type, swapping them still compiles and only changes the result.
         Return OblanorVectorShear(x, y, z, VtNorm, VtDir, dCoeff)
      End Function

      '- - - - - - - - - - - - - converto da locale a globale - - - - - - - - - - - - - -
      Public Function ToGlob(ByRef frRef As Frame3d) As Boolean
         ' An invalid frame returns False without calling the engine, leaving x, y and z as they
         ' were.
         If frRef.IsValid() Then
            ' The four frame parts must follow the native order of origin, X axis, Y axis and Z
            ' axis, because P/Invoke binds arguments by position and not by name.
            Return OblanorVectorToGlob(x, y, z, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ())
         End If
         ' This False cannot be told apart from a False returned by the engine. A caller seeing
         ' False does not know whether the frame was rejected here or the conversion failed in
         ' native code.
         Return False
      End Function

      '- - - - - - - - - - - - - converto da globale a locale - - - - - - - - - - - - - -
      Public Function ToLoc(ByRef frRef As Frame3d) As Boolean
         ' Same rule as ToGlob: unless the frame passes IsValid, nothing is converted and False is
         ' returned.
         If frRef.IsValid() Then
            ' ToGlob and ToLoc pass identical argument lists and differ only in the entry point.
            ' Calling one in place of the other compiles and runs, but converts in the opposite
            ' direction.
            Return OblanorVectorToLoc(x, y, z, frRef.Orig(), frRef.VersX(), frRef.VersY(), frRef.VersZ())
         End If
         Return False
      End Function

      '- - - - - - - - - - - - - converto da locale a locale- - - - - - - - - - - - - - -
      Public Function LocToLoc(ByRef frSou As Frame3d, ByRef frDest As Frame3d) As Boolean
         ' Both frames must pass IsValid. And, unlike AndAlso, always evaluates both calls. When
         ' it returns False, the vector is unchanged.
         If frSou.IsValid() And frDest.IsValid() Then
            ' The source frame's four parts come first and the destination's come last. Exchanging
            ' frSou and frDest does not fail, but it reverses the conversion.
            Return OblanorVectorLocToLoc(x, y, z, frSou.Orig(), frSou.VersX(), frSou.VersY(), frSou.VersZ(), frDest.Orig(), frDest.VersX(), frDest.VersY(), frDest.VersZ())
         End If
         Return False
      End Function

      '- - - - - - - - - - - - - ritorna le correnti coordinate globali - - - - - - - - - -
      Public Function Glob(ByVal nId As Integer) As Vector3d
         ' This works on a copy, so this vector keeps its current coordinates, unlike ToGlob,
         ' which converts in place.
         Dim VtV As New Vector3d(x, y, z)
         ' VtV is a local copy handed to the engine together with nId. Whatever the engine leaves
         ' in it becomes the returned vector.
         OblanorVectorToIdGlob(VtV, nId)
         Return VtV
      End Function

      '- - - - - - - - - - - - - ritorna le correnti coordinate locali - - - - - - - - - -
      Public Function Loc(ByVal nId As Integer) As Vector3d
         ' Uses the same copy-then-convert pattern as Glob, so this instance is left unchanged.
         Dim VtV As New Vector3d(x, y, z)
         ' This has the same call shape as Glob, with the opposite conversion. Calling Glob and
         ' Loc with the same nId gives two independent results, and neither alters this instance.
         OblanorVectorToIdLoc(VtV, nId)
         Return VtV
      End Function

   End Structure

#End Region

   '-----------------------------------------------------------------------------------------
   Public Function OblanorAddPicture(ByVal nParentId As Integer, _
                                 ByVal sName As String, _
                                 ByVal sFile As String, _
                                 ByVal dDimX As Double, _
                                 ByVal dDimY As Double, _
                                 Optional ByVal nRefType As GDB_RT = GDB_RT.LOC) As Integer
      ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so each call goes to the
      ' native entry point built for the current process. Every wrapper below follows this
      ' pattern, so each native call needs both a _32 and a _64 entry point with the same
      ' parameters. The reference type defaults to GDB_RT.LOC.
      If (System.IntPtr.Size = 4) Then
         ' All six arguments are forwarded in the same order. The two strings travel as UTF-16
         ' because the import declares CharSet.Unicode.
         Return OblanorAddPicture_32(nParentId, sName, sFile, dDimX, dDimY, nRefType)
      Else
         ' The 64-bit import uses the same entry point name but is bound to the library named by
         ' C_sDllEgn64. Both libraries must therefore export identical names and signatures.
         Return OblanorAddPicture_64(nParentId, sName, sFile, dDimX, dDimY, nRefType)
      End If
   End Function

#Region "Import Vector3d"

   '-----------------------------------------------------------------------------------------
   ' Operazioni su un vettore riferito ad un frame
   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorNormalize(ByRef X As Double, _
                                       ByRef Y As Double, _
                                       ByRef Z As Double, _
                                       Optional ByVal dEps As Double = 0.001) As Boolean
      ' These wrappers are private. Callers reach them through the Vector3d members, which pass
      ' the fields ByRef so the engine writes its result back into the structure.
      If (System.IntPtr.Size = 4) Then
         ' Normalize always supplies dEps, so this wrapper's own default of 0.001 only matters for
         ' a call made inside the module without that argument.
         Return OblanorVectorNormalize_32(X, Y, Z, dEps)
      Else
         ' The 64-bit branch takes the same four arguments in the same positions, so both
         ' libraries must read dEps as the fourth parameter.
         Return OblanorVectorNormalize_64(X, Y, Z, dEps)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorRotate(ByRef X As Double, _
                                    ByRef Y As Double, _
                                    ByRef Z As Double, _
                                    ByRef VtAx As Vector3d, _
                                    ByVal dAngRotDeg As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The axis VtAx goes by reference and the angle by value. The angle is passed as given,
         ' with no degree-to-radian conversion in managed code, unlike FromSpherical.
         Return OblanorVectorRotate_32(X, Y, Z, VtAx, dAngRotDeg)
      Else
         Return OblanorVectorRotate_64(X, Y, Z, VtAx, dAngRotDeg)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorScale(ByRef X As Double, _
                                   ByRef Y As Double, _
                                   ByRef Z As Double, _
                                   ByRef PtOrig As Point3d, _
                                   ByRef VtX As Vector3d, _
                                   ByRef VtY As Vector3d, _
                                   ByRef VtZ As Vector3d, _
                                   ByVal dCoeffX As Double, _
                                   ByVal dCoeffY As Double, _
                                   ByVal dCoeffZ As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The three scale coefficients follow the frame's four parts, one per axis. All ten
         ' arguments must line up with the native declaration position by position.
         Return OblanorVectorScale_32(X, Y, Z, PtOrig, VtX, VtY, VtZ, dCoeffX, dCoeffY, dCoeffZ)
      Else
         Return OblanorVectorScale_64(X, Y, Z, PtOrig, VtX, VtY, VtZ, dCoeffX, dCoeffY, dCoeffZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorMirror(ByRef X As Double, _
                                    ByRef Y As Double, _
                                    ByRef Z As Double, _
                                    ByRef VtNorm As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The normal VtNorm follows the three coordinates, and all four go by reference.
         Return OblanorVectorMirror_32(X, Y, Z, VtNorm)
      Else
         Return OblanorVectorMirror_64(X, Y, Z, VtNorm)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorShear(ByRef X As Double, _
                                   ByRef Y As Double, _
                                   ByRef Z As Double, _
                                   ByRef VtNorm As Vector3d, _
                                   ByRef VtDir As Vector3d, _
                                   ByVal dCoeff As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' VtNorm precedes VtDir. Both are Vector3d, so a caller that swaps them gets no compile
         ' error, only a different shear.
         Return OblanorVectorShear_32(X, Y, Z, VtNorm, VtDir, dCoeff)
      Else
         Return OblanorVectorShear_64(X, Y, Z, VtNorm, VtDir, dCoeff)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorToGlob(ByRef X As Double, _
                                    ByRef Y As Double, _
                                    ByRef Z As Double, _
                                    ByRef PtOrig As Point3d, _
                                    ByRef VtX As Vector3d, _
                                    ByRef VtY As Vector3d, _
                                    ByRef VtZ As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' There are seven arguments: the three coordinates, then the frame's origin and its X, Y
         ' and Z axes.
         Return OblanorVectorToGlob_32(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      Else
         Return OblanorVectorToGlob_64(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorToLoc(ByRef X As Double, _
                                   ByRef Y As Double, _
                                   ByRef Z As Double, _
                                   ByRef PtOrig As Point3d, _
                                   ByRef VtX As Vector3d, _
                                   ByRef VtY As Vector3d, _
                                   ByRef VtZ As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The argument list is identical to OblanorVectorToGlob, so only the entry point decides
         ' the direction of the conversion.
         Return OblanorVectorToLoc_32(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      Else
         Return OblanorVectorToLoc_64(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorVectorLocToLoc(ByRef X As Double, _
                                      ByRef Y As Double, _
                                      ByRef Z As Double, _
                                      ByRef PtO1 As Point3d, _
                                      ByRef VtX1 As Vector3d, _
                                      ByRef VtY1 As Vector3d, _
                                      ByRef VtZ1 As Vector3d, _
                                      ByRef PtO2 As Point3d, _
                                      ByRef VtX2 As Vector3d, _
                                      ByRef VtY2 As Vector3d, _
                                      ByRef VtZ2 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' There are eleven arguments: the three coordinates, then the source frame's origin and
         ' axes, then the destination frame's. Every one is ByRef, so each is marshalled as a
         ' pointer to the caller's storage.
         Return OblanorVectorLocToLoc_32(X, Y, Z, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      Else
         Return OblanorVectorLocToLoc_64(X, Y, Z, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Public Function OblanorGetVectorRotation(ByRef VtS As Vector3d, _
                                        ByRef VtE As Vector3d, _
                                        ByRef VtAx As Vector3d, _
                                        ByRef dAngRotDeg As Double, _
                                        ByRef bDet As Boolean) As Boolean
      ' A public entry point. VtAx, dAngRotDeg and bDet are all ByRef, so the engine can write
      ' through them. The return value is the engine's Boolean.
      If (System.IntPtr.Size = 4) Then
         ' VtS and VtE are ByRef as well, so the engine receives the addresses of the caller's
         ' variables rather than copies. Anything written to VtAx, dAngRotDeg or bDet stays in the
         ' caller's variables whatever Boolean comes back, so check the result before relying on
         ' them.
         Return OblanorGetVectorRotation_32(VtS, VtE, VtAx, dAngRotDeg, bDet)
      Else
         Return OblanorGetVectorRotation_64(VtS, VtE, VtAx, dAngRotDeg, bDet)
      End If
   End Function

#End Region

#Region "Import Point3d"

   '-----------------------------------------------------------------------------------------
   ' Operazioni su un Punto riferito ad un frame
   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointTranslate(ByRef X As Double, _
                                      ByRef Y As Double, _
                                      ByRef Z As Double, _
                                      ByRef VtMove As Vector3d) As Boolean
      ' As for vectors, X, Y and Z are ByRef, so the engine changes the coordinates in place.
      If (System.IntPtr.Size = 4) Then
         ' Besides the three coordinates, only the displacement VtMove is passed. There is no
         ' frame or axis argument.
         Return OblanorPointTranslate_32(X, Y, Z, VtMove)
      Else
         Return OblanorPointTranslate_64(X, Y, Z, VtMove)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointRotate(ByRef X As Double, _
                                   ByRef Y As Double, _
                                   ByRef Z As Double, _
                                   ByRef PtAx As Point3d, _
                                   ByRef VtAx As Vector3d, _
                                   ByVal dAngRotDeg As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' Unlike OblanorVectorRotate, this call also passes a Point3d, PtAx, ahead of the axis
         ' vector VtAx.
         Return OblanorPointRotate_32(X, Y, Z, PtAx, VtAx, dAngRotDeg)
      Else
         Return OblanorPointRotate_64(X, Y, Z, PtAx, VtAx, dAngRotDeg)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointScale(ByRef X As Double, _
                                  ByRef Y As Double, _
                                  ByRef Z As Double, _
                                  ByRef PtOrig As Point3d, _
                                  ByRef VtX As Vector3d, _
                                  ByRef VtY As Vector3d, _
                                  ByRef VtZ As Vector3d, _
                                  ByVal dCoeffX As Double, _
                                  ByVal dCoeffY As Double, _
                                  ByVal dCoeffZ As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' This uses the same ten-argument layout as OblanorVectorScale, with the point's
         ' coordinates in place of the vector's.
         Return OblanorPointScale_32(X, Y, Z, PtOrig, VtX, VtY, VtZ, dCoeffX, dCoeffY, dCoeffZ)
      Else
         Return OblanorPointScale_64(X, Y, Z, PtOrig, VtX, VtY, VtZ, dCoeffX, dCoeffY, dCoeffZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointMirror(ByRef X As Double, _
                                   ByRef Y As Double, _
                                   ByRef Z As Double, _
                                   ByRef PtOn As Point3d, _
                                   ByRef VtNorm As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' PtOn, a Point3d, precedes the normal VtNorm, and both go by reference.
         Return OblanorPointMirror_32(X, Y, Z, PtOn, VtNorm)
      Else
         Return OblanorPointMirror_64(X, Y, Z, PtOn, VtNorm)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointShear(ByRef X As Double, _
                                  ByRef Y As Double, _
                                  ByRef Z As Double, _
                                  ByRef PtOn As Point3d, _
                                  ByRef VtNorm As Vector3d, _
                                  ByRef VtDir As Vector3d, _
                                  ByVal dCoeff As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' There are seven arguments: the coordinates, then PtOn, VtNorm, VtDir and the ByVal
         ' coefficient, in that order.
         Return OblanorPointShear_32(X, Y, Z, PtOn, VtNorm, VtDir, dCoeff)
      Else
         Return OblanorPointShear_64(X, Y, Z, PtOn, VtNorm, VtDir, dCoeff)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointToGlob(ByRef X As Double, _
                                   ByRef Y As Double, _
                                   ByRef Z As Double, _
                                   ByRef PtOrig As Point3d, _
                                   ByRef VtX As Vector3d, _
                                   ByRef VtY As Vector3d, _
                                   ByRef VtZ As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The layout is the same as OblanorVectorToGlob. The coordinates are ByRef, so the engine
         ' can write its result into them.
         Return OblanorPointToGlob_32(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      Else
         Return OblanorPointToGlob_64(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointToLoc(ByRef X As Double, _
                                  ByRef Y As Double, _
                                  ByRef Z As Double, _
                                  ByRef PtOrig As Point3d, _
                                  ByRef VtX As Vector3d, _
                                  ByRef VtY As Vector3d, _
                                  ByRef VtZ As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The direction is set only by the entry point, because the argument list matches
         ' OblanorPointToGlob exactly.
         Return OblanorPointToLoc_32(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      Else
         Return OblanorPointToLoc_64(X, Y, Z, PtOrig, VtX, VtY, VtZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorPointLocToLoc(ByRef X As Double, _
                                     ByRef Y As Double, _
                                     ByRef Z As Double, _
                                     ByRef PtO1 As Point3d, _
                                     ByRef VtX1 As Vector3d, _
                                     ByRef VtY1 As Vector3d, _
                                     ByRef VtZ1 As Vector3d, _
                                     ByRef PtO2 As Point3d, _
                                     ByRef VtX2 As Vector3d, _
                                     ByRef VtY2 As Vector3d, _
                                     ByRef VtZ2 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The source frame parts come before the destination parts, as in OblanorVectorLocToLoc.
         Return OblanorPointLocToLoc_32(X, Y, Z, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      Else
         Return OblanorPointLocToLoc_64(X, Y, Z, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      End If
   End Function

#End Region

#Region "Import Frame3d"

   '-----------------------------------------------------------------------------------------
   ' Operazioni sui frames
   '-----------------------------------------------------------------------------------------
   Private Function OblanorFrameFrom3Points(ByRef PtO As Point3d, _
                                        ByRef PtOnX As Point3d, _
                                        ByRef PtOnY As Point3d, _
                                        ByRef PtOrig As Point3d, _
                                        ByRef VtX As Vector3d, _
                                        ByRef VtY As Vector3d, _
                                        ByRef VtZ As Vector3d) As Boolean
      ' A frame travels as four separate parts: an origin and three axes. This is the same layout
      ' Vector3d uses when it passes Orig, VersX, VersY and VersZ.
      If (System.IntPtr.Size = 4) Then
         ' All seven parameters are ByRef, so the last four, which form the same frame layout used
         ' elsewhere in this module, can be filled in by the engine. The return value is only a
         ' Boolean.
         Return OblanorFrameFrom3Points_32(PtO, PtOnX, PtOnY, PtOrig, VtX, VtY, VtZ)
      Else
         Return OblanorFrameFrom3Points_64(PtO, PtOnX, PtOnY, PtOrig, VtX, VtY, VtZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorFrameOCS(ByRef PtO As Point3d, _
                                ByRef VtDirZ As Vector3d, _
                                ByRef PtOrig As Point3d, _
                                ByRef VtX As Vector3d, _
                                ByRef VtY As Vector3d, _
                                ByRef VtZ As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' Two leading arguments, a point and a direction, come before the four frame parts.
         Return OblanorFrameOCS_32(PtO, VtDirZ, PtOrig, VtX, VtY, VtZ)
      Else
         Return OblanorFrameOCS_64(PtO, VtDirZ, PtOrig, VtX, VtY, VtZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorFrameGetType(ByRef PtOrig As Point3d, _
                                    ByRef VtX As Vector3d, _
                                    ByRef VtY As Vector3d, _
                                    ByRef VtZ As Vector3d) As Integer
      If (System.IntPtr.Size = 4) Then
         ' This is the one frame wrapper here that returns Integer instead of Boolean. The
         ' engine's value is passed on without interpretation.
         Return OblanorFrameGetType_32(PtOrig, VtX, VtY, VtZ)
      Else
         Return OblanorFrameGetType_64(PtOrig, VtX, VtY, VtZ)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorFrameTranslate(ByRef PtOrig As Point3d, _
                                      ByRef VtX As Vector3d, _
                                      ByRef VtY As Vector3d, _
                                      ByRef VtZ As Vector3d, _
                                      ByRef VtMove As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The frame's four parts come first and the displacement VtMove comes last.
         Return OblanorFrameTranslate_32(PtOrig, VtX, VtY, VtZ, VtMove)
      Else
         Return OblanorFrameTranslate_64(PtOrig, VtX, VtY, VtZ, VtMove)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorFrameRotate(ByRef PtOrig As Point3d, _
                                   ByRef VtX As Vector3d, _
                                   ByRef VtY As Vector3d, _
                                   ByRef VtZ As Vector3d, _
                                   ByRef PtAx As Point3d, _
                                   ByRef VtAx As Vector3d, _
                                   ByVal dAngRotDeg As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' PtAx and VtAx follow the four frame parts, with the angle passed by value at the end.
         Return OblanorFrameRotate_32(PtOrig, VtX, VtY, VtZ, PtAx, VtAx, dAngRotDeg)
      Else
         Return OblanorFrameRotate_64(PtOrig, VtX, VtY, VtZ, PtAx, VtAx, dAngRotDeg)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorFrameToGlob(ByRef PtOrig As Point3d, _
                                   ByRef VtX As Vector3d, _
                                   ByRef VtY As Vector3d, _
                                   ByRef VtZ As Vector3d, _
                                   ByRef PtO1 As Point3d, _
                                   ByRef VtX1 As Vector3d, _
                                   ByRef VtY1 As Vector3d, _
                                   ByRef VtZ1 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' Two frames are passed: first PtOrig with VtX, VtY and VtZ, then PtO1 with VtX1, VtY1
         ' and VtZ1, making eight ByRef arguments in all.
         Return OblanorFrameToGlob_32(PtOrig, VtX, VtY, VtZ, PtO1, VtX1, VtY1, VtZ1)
      Else
         Return OblanorFrameToGlob_64(PtOrig, VtX, VtY, VtZ, PtO1, VtX1, VtY1, VtZ1)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Private Function OblanorFrameToLoc(ByRef PtOrig As Point3d, _
                                  ByRef VtX As Vector3d, _
                                  ByRef VtY As Vector3d, _
                                  ByRef VtZ As Vector3d, _
                                  ByRef PtO1 As Point3d, _
                                  ByRef VtX1 As Vector3d, _
                                  ByRef VtY1 As Vector3d, _
                                  ByRef VtZ1 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The eight-argument layout is the same as OblanorFrameToGlob, so exchanging the two
         ' calls converts in the opposite direction without any error.
         Return OblanorFrameToLoc_32(PtOrig, VtX, VtY, VtZ, PtO1, VtX1, VtY1, VtZ1)
      Else
         Return OblanorFrameToLoc_64(PtOrig, VtX, VtY, VtZ, PtO1, VtX1, VtY1, VtZ1)
      End If
   End Function

   '------------------------------------------------------------------------------
   Private Function OblanorFrameLocToLoc(ByRef PtOrig As Point3d, _
                                     ByRef VtX As Vector3d, _
                                     ByRef VtY As Vector3d, _
                                     ByRef VtZ As Vector3d, _
                                     ByRef PtO1 As Point3d, _
                                     ByRef VtX1 As Vector3d, _
                                     ByRef VtY1 As Vector3d, _
                                     ByRef VtZ1 As Vector3d, _
                                     ByRef PtO2 As Point3d, _
                                     ByRef VtX2 As Vector3d, _
                                     ByRef VtY2 As Vector3d, _
                                     ByRef VtZ2 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' There are twelve ByRef arguments: the frame itself, then two more frames of four parts
         ' each. A mistake in any position shifts every later argument.
         Return OblanorFrameLocToLoc_32(PtOrig, VtX, VtY, VtZ, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      Else
         Return OblanorFrameLocToLoc_64(PtOrig, VtX, VtY, VtZ, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      End If
   End Function

#End Region

#Region "Import BBox3d"

   '------------------------------------------------------------------------------
   ' Operazioni riferite al sistema di coordinate globali
   '------------------------------------------------------------------------------
   Private Function OblanorBBoxTranslate(ByRef PtMin As Point3d, _
                                     ByRef PtMax As Point3d, _
                                     ByRef VtMove As Vector3d) As Boolean
      ' A box travels as its minimum and maximum corners, both passed ByRef.
      If (System.IntPtr.Size = 4) Then
         ' Only the displacement follows the two corners.
         Return OblanorBBoxTranslate_32(PtMin, PtMax, VtMove)
      Else
         Return OblanorBBoxTranslate_64(PtMin, PtMax, VtMove)
      End If
   End Function

   '------------------------------------------------------------------------------
   Private Function OblanorBBoxRotate(ByRef PtMin As Point3d, _
                                  ByRef PtMax As Point3d, _
                                  ByRef PtAx As Point3d, _
                                  ByRef VtAx As Vector3d, _
                                  ByVal dAngRotDeg As Double) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' PtAx and VtAx follow the two corners, with the angle last and passed by value.
         Return OblanorBBoxRotate_32(PtMin, PtMax, PtAx, VtAx, dAngRotDeg)
      Else
         Return OblanorBBoxRotate_64(PtMin, PtMax, PtAx, VtAx, dAngRotDeg)
      End If
   End Function

   '--------------------------------------------------------------------------------
   ' Operazioni riferite ad un frame
   '--------------------------------------------------------------------------------
   Private Function OblanorBBoxToGlob(ByRef PtMin As Point3d, _
                                  ByRef PtMax As Point3d, _
                                  ByRef PtO1 As Point3d, _
                                  ByRef VtX1 As Vector3d, _
                                  ByRef VtY1 As Vector3d, _
                                  ByRef VtZ1 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' One frame of four parts follows the two corners.
         Return OblanorBBoxToGlob_32(PtMin, PtMax, PtO1, VtX1, VtY1, VtZ1)
      Else
         Return OblanorBBoxToGlob_64(PtMin, PtMax, PtO1, VtX1, VtY1, VtZ1)
      End If
   End Function

   '--------------------------------------------------------------------------------
   Private Function OblanorBBoxToLoc(ByRef PtMin As Point3d, _
                                 ByRef PtMax As Point3d, _
                                 ByRef PtO1 As Point3d, _
                                 ByRef VtX1 As Vector3d, _
                                 ByRef VtY1 As Vector3d, _
                                 ByRef VtZ1 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' The layout is the same as OblanorBBoxToGlob, and only the entry point differs.
         Return OblanorBBoxToLoc_32(PtMin, PtMax, PtO1, VtX1, VtY1, VtZ1)
      Else
         Return OblanorBBoxToLoc_64(PtMin, PtMax, PtO1, VtX1, VtY1, VtZ1)
      End If
   End Function

   '--------------------------------------------------------------------------------
   Private Function OblanorBBoxLocToLoc(ByRef PtMin As Point3d, _
                                    ByRef PtMax As Point3d, _
                                    ByRef PtO1 As Point3d, _
                                    ByRef VtX1 As Vector3d, _
                                    ByRef VtY1 As Vector3d, _
                                    ByRef VtZ1 As Vector3d, _
                                    ByRef PtO2 As Point3d, _
                                    ByRef VtX2 As Vector3d, _
                                    ByRef VtY2 As Vector3d, _
                                    ByRef VtZ2 As Vector3d) As Boolean
      If (System.IntPtr.Size = 4) Then
         ' There are ten arguments: the two corners, then the source and destination frames of
         ' four parts each.
         Return OblanorBBoxLocToLoc_32(PtMin, PtMax, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      Else
         Return OblanorBBoxLocToLoc_64(PtMin, PtMax, PtO1, VtX1, VtY1, VtZ1, PtO2, VtX2, VtY2, VtZ2)
      End If
   End Function

#End Region

   '-----------------------------------------------------------------------------------------
   Public Function OblanorLoadMessages(ByVal sMsgFilePath As String) As Boolean
      ' The file path is passed through unchanged, and the result is the engine's Boolean.
      If (System.IntPtr.Size = 4) Then
         ' A Nothing path is marshalled as a null pointer. Any other path is sent as UTF-16,
         ' because the import declares CharSet.Unicode.
         Return OblanorLoadMessages_32(sMsgFilePath)
      Else
         Return OblanorLoadMessages_64(sMsgFilePath)
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Public Function OblanorMsg(nId As Integer) As String
      ' Both branches convert the returned pointer in the same way. The IntPtr.Size test only
      ' selects which library supplies it.
      If (System.IntPtr.Size = 4) Then
         ' The engine returns a pointer to UTF-16 text. PtrToStringUni reads up to the first null
         ' character and gives Nothing for a zero pointer. The pointer is not released here.
         Return Marshal.PtrToStringUni(OblanorGetMsg_32(nId))
      Else
         ' PtrToStringUni copies the characters into a new managed String at once. The text
         ' therefore stays valid even if the engine later reuses the memory behind the pointer.
         Return Marshal.PtrToStringUni(OblanorGetMsg_64(nId))
      End If
   End Function

   '-----------------------------------------------------------------------------------------
   Public Function IsValidDispositionType(ByVal nType As Integer) As Boolean
      ' Only the single value 256 (2^8) is accepted. It lies below every machining code, so a
      ' value never passes both checks.
      Return (nType = 256)
   End Function

   '-----------------------------------------------------------------------------------------
   Public Function IsValidMachiningType(ByVal nType As Integer) As Boolean
      ' Each accepted code is a single power of two, from 512 to 4194304 (2^9 to 2^22). Combined
      ' flags are rejected: the bitwise combination of 512 and 1024 is 1536, which returns False.
      ' Zero also returns False. Or does not short-circuit, so all fourteen comparisons always
      ' run.
      Return (nType = 512 Or nType = 1024 Or _
         nType = 2048 Or nType = 4096 Or _
         nType = 8192 Or nType = 16384 Or _
         nType = 32768 Or nType = 65536 Or _
         nType = 131072 Or nType = 262144 Or _
         nType = 524288 Or nType = 1048576 Or _
         nType = 2097152 Or nType = 4194304)
   End Function


   '-------------------------------------------------------------------------------
   ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 32 bit
   '-------------------------------------------------------------------------------
   <DllImport(C_sDllEgn, EntryPoint:="OblanorAddPicture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
   Private Function OblanorAddPicture_32(ByVal nParentId As Integer, ByVal sName As String, ByVal sFile As String, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nRefType As GDB_RT) As Integer
   End Function
   ''' <summary>
   ''' EntryPoint names the exported symbol explicitly, so the _32 suffix on the VB name never
   ''' reaches the library. No CharSet is needed because no strings are passed.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorNormalize", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorNormalize_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByVal dEps As Double) As Boolean
   End Function
   ''' <summary>
   ''' A ByRef structure is passed as a pointer to the caller's storage. While Vector3d holds only
   ''' Double fields it is blittable, so it is pinned rather than copied.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorRotate_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   ''' <summary>
   ''' This import has ten parameters. A change to the native signature must be repeated here, in
   ''' the _64 twin and in the wrapper.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorScale", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorScale_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
   End Function
   ''' <summary>
   ''' X, Y and Z are separate ByRef Doubles rather than a Vector3d, so the engine receives three
   ''' individual pointers followed by a pointer to VtNorm.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorMirror", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorMirror_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtNorm As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' dCoeff is the one ByVal Double here, and both direction vectors arrive as pointers to
   ''' Vector3d.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorShear", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorShear_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
   End Function
   ''' <summary>
   ''' A Point3d passed ByRef also arrives as a pointer, so its layout must match what the library
   ''' expects, just as Vector3d's does.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorToGlob_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorToLoc_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorVectorLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorLocToLoc_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' There is no MarshalAs attribute, so both the Boolean return and the ByRef bDet are marshalled
   ''' as 4-byte Win32 BOOL values. The native side must use that width.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorGetVectorRotation", CallingConvention:=C_nCallConv)>
   Private Function OblanorGetVectorRotation_32(ByRef VtS As Vector3d, ByRef VtE As Vector3d, ByRef VtAx As Vector3d, ByRef dAngRotDeg As Double, ByRef bDet As Boolean) As Boolean
   End Function
   ''' <summary>
   ''' The point's coordinates travel as three separate Double pointers, as in the vector imports.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointTranslate", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointTranslate_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtMove As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointRotate_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointScale", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointScale_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointMirror", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointMirror_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointShear", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointShear_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointToGlob_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointToLoc_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorPointLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointLocToLoc_32(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' All seven parameters are ByRef, so the library receives seven pointers and no plain values.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameFrom3Points", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameFrom3Points_32(ByRef PtO As Point3d, ByRef PtOnX As Point3d, ByRef PtOnY As Point3d, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameOCS", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameOCS_32(ByRef PtO As Point3d, ByRef VtDirZ As Vector3d, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' VB Integer is always 32 bits, so the returned frame type has the same size from the 32-bit
   ''' and the 64-bit library.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameGetType", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameGetType_32(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Integer
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameTranslate", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameTranslate_32(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef VtMove As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameRotate_32(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameToGlob_32(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameToLoc_32(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorFrameLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameLocToLoc_32(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' The box corners arrive as two Point3d pointers, followed by the displacement vector.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorBBoxTranslate", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxTranslate_32(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef VtMove As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorBBoxRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxRotate_32(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorBBoxToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxToGlob_32(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorBBoxToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxToLoc_32(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn, EntryPoint:="OblanorBBoxLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxLocToLoc_32(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' CharSet.Unicode sends the path as UTF-16. Without it, DllImport would default to an ANSI
   ''' conversion of the string.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorLoadMessages", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
   Private Function OblanorLoadMessages_32(ByVal sMsgFilePath As String) As Boolean
   End Function
   ''' <summary>
   ''' Declaring IntPtr instead of String stops the marshaller from trying to free the native text
   ''' after copying it. OblanorMsg does the conversion instead.
   ''' </summary>
   <DllImport(C_sDllEgn, EntryPoint:="OblanorGetMsg", CallingConvention:=C_nCallConv)>
   Private Function OblanorGetMsg_32(ByVal nId As Integer) As IntPtr
   End Function
   '-------------------------------------------------------------------------------
   ' INTERFACCIA PER CHIAMARE LE FUNZIONI ESTERNE A 64 bit
   '-------------------------------------------------------------------------------
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorAddPicture", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
   Private Function OblanorAddPicture_64(ByVal nParentId As Integer, ByVal sName As String, ByVal sFile As String, ByVal dDimX As Double, ByVal dDimY As Double, ByVal nRefType As GDB_RT) As Integer
   End Function
   ''' <summary>
   ''' The 64-bit declarations repeat the 32-bit ones entry point for entry point and change only
   ''' the library constant, to C_sDllEgn64.
   ''' </summary>
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorNormalize", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorNormalize_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByVal dEps As Double) As Boolean
   End Function
   ''' <summary>
   ''' Each _64 declaration must keep the parameter list of its _32 twin, because the wrapper passes
   ''' identical arguments to both.
   ''' </summary>
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorRotate_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorScale", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorScale_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorMirror", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorMirror_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtNorm As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorShear", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorShear_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorToGlob_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorToLoc_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorVectorLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorVectorLocToLoc_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' The same 4-byte BOOL rule applies here to bDet and to the return value.
   ''' </summary>
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetVectorRotation", CallingConvention:=C_nCallConv)>
   Private Function OblanorGetVectorRotation_64(ByRef VtS As Vector3d, ByRef VtE As Vector3d, ByRef VtAx As Vector3d, ByRef dAngRotDeg As Double, ByRef bDet As Boolean) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointTranslate", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointTranslate_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef VtMove As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointRotate_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointScale", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointScale_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointMirror", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointMirror_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointShear", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointShear_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointToGlob_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointToLoc_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorPointLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorPointLocToLoc_64(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameFrom3Points", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameFrom3Points_64(ByRef PtO As Point3d, ByRef PtOnX As Point3d, ByRef PtOnY As Point3d, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameOCS", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameOCS_64(ByRef PtO As Point3d, ByRef VtDirZ As Vector3d, ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' Integer is still 32 bits in a 64-bit process, so this return needs no change between the two
   ''' libraries.
   ''' </summary>
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameGetType", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameGetType_64(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Integer
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameTranslate", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameTranslate_64(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef VtMove As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameRotate_64(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameToGlob_64(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameToLoc_64(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorFrameLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorFrameLocToLoc_64(ByRef PtOrig As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorBBoxTranslate", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxTranslate_64(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef VtMove As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorBBoxRotate", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxRotate_64(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorBBoxToGlob", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxToGlob_64(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorBBoxToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxToLoc_64(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d) As Boolean
   End Function
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorBBoxLocToLoc", CallingConvention:=C_nCallConv)>
   Private Function OblanorBBoxLocToLoc_64(ByRef PtMin As Point3d, ByRef PtMax As Point3d, ByRef PtO1 As Point3d, ByRef VtX1 As Vector3d, ByRef VtY1 As Vector3d, ByRef VtZ1 As Vector3d, ByRef PtO2 As Point3d, ByRef VtX2 As Vector3d, ByRef VtY2 As Vector3d, ByRef VtZ2 As Vector3d) As Boolean
   End Function
   ''' <summary>
   ''' CharSet.Unicode must stay on both the 32-bit and the 64-bit declarations, or the two kinds of
   ''' process would send the path in different encodings.
   ''' </summary>
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorLoadMessages", CallingConvention:=C_nCallConv, CharSet:=CharSet.Unicode)>
   Private Function OblanorLoadMessages_64(ByVal sMsgFilePath As String) As Boolean
   End Function
   ''' <summary>
   ''' IntPtr is pointer-sized, 8 bytes in this process, so the return is declared as IntPtr rather
   ''' than Integer to avoid cutting off the pointer.
   ''' </summary>
   <DllImport(C_sDllEgn64, EntryPoint:="OblanorGetMsg", CallingConvention:=C_nCallConv)>
   Private Function OblanorGetMsg_64(ByVal nId As Integer) As IntPtr
   End Function

End Module
