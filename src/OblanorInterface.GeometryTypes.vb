' Provides 3D geometry types: points, vectors, coordinate frames, axis-aligned bounding boxes and
' colours, and passes transforms to the Oblanor* module functions. Point3d and Vector3d combine
' through operators (point minus point gives a vector, point plus or minus a vector gives a
' point), and point distances are measured on the vector between the two points. Frame3d keeps an
' origin, three axes and a validity flag set when it is built or set up. Every ToGlob, ToLoc and
' LocToLoc returns False without converting when a frame it uses is flagged invalid. BBox3d starts
' empty with inverted sentinel corners, grows through Add, and tests containment and overlap with
' an EPS_SMALL tolerance.
Option Strict Off
Option Explicit On

Imports System.Globalization


Partial Public Module OblanorInterface

    '----------------------------- VECTOR 3D --------------------------------
    Partial Public Structure Vector3d

        ''' <summary>
        ''' Converts from the frame identified by nIdSou to the one identified by nIdDest, passing
        ''' through global coordinates. The work is done on a copy, so this vector is never altered.
        ''' If either step reports failure, the original values come back.
        ''' </summary>
        Public Function LocLoc(ByVal nIdSou As Integer, ByVal nIdDest As Integer) As Vector3d
            Dim vtSou As New Vector3d(x, y, z)
            ' And does not short-circuit, so the local conversion runs even when the global one
            ' has already failed; the result is still the fallback.
            If (OblanorVectorToIdGlob(vtSou, nIdSou) And OblanorVectorToIdLoc(vtSou, nIdDest)) Then
                Return vtSou
            Else
                Return Me
            End If
        End Function

        ''' <summary>
        ''' Writes six decimals per component, comma-separated, in the invariant culture, so the
        ''' decimal mark is always '.' and cannot be mistaken for the separator; (1, 0.5, 0) becomes
        ''' "1.000000,0.500000,0.000000".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return x.ToString("F6", CultureInfo.InvariantCulture) & "," & y.ToString("F6", CultureInfo.InvariantCulture) & "," & z.ToString("F6", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Each of these shared factories returns a new value, so a caller may change the result
        ''' without affecting later calls.
        ''' </summary>
        Public Shared Function NULL() As Vector3d
            Return New Vector3d(0, 0, 0)
        End Function

        Public Shared Function X_AX() As Vector3d
            Return New Vector3d(1, 0, 0)
        End Function

        Public Shared Function Y_AX() As Vector3d
            Return New Vector3d(0, 1, 0)
        End Function

        Public Shared Function Z_AX() As Vector3d
            Return New Vector3d(0, 0, 1)
        End Function

    End Structure

    '----------------------------- POINT 3D --------------------------------
    Public Structure Point3d
        ''' <summary>
        ''' Public fields with no invariant: any Double, including NaN or infinities, is accepted as
        ''' is.
        ''' </summary>
        Public x As Double
        Public y As Double
        Public z As Double

        Public Sub New(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double)
            x = dX
            y = dY
            z = dZ
        End Sub

        ''' <summary>
        ''' Copy constructor; ByRef only avoids a copy on the call, and the fields are copied, so
        ''' the new point is independent of PtP.
        ''' </summary>
        Public Sub New(ByRef PtP As Point3d)
            x = PtP.x
            y = PtP.y
            z = PtP.z
        End Sub

        ''' <summary>
        ''' A point moved by a vector; the two overloads let the vector stand on either side of +.
        ''' </summary>
        Public Shared Operator +(ByVal PtP1 As Point3d, ByVal VtV2 As Vector3d) As Point3d
            Return New Point3d(PtP1.x + VtV2.x, PtP1.y + VtV2.y, PtP1.z + VtV2.z)
        End Operator

        Public Shared Operator +(ByVal VtV1 As Vector3d, ByVal PtP2 As Point3d) As Point3d
            Return New Point3d(VtV1.x + PtP2.x, VtV1.y + PtP2.y, VtV1.z + PtP2.z)
        End Operator

        ''' <summary>
        ''' The difference of two points is the vector from PtP2 to PtP1; the distance helpers below
        ''' build ptP2 - ptP1 and measure it.
        ''' </summary>
        Public Shared Operator -(ByVal PtP1 As Point3d, ByVal PtP2 As Point3d) As Vector3d
            Return New Vector3d(PtP1.x - PtP2.x, PtP1.y - PtP2.y, PtP1.z - PtP2.z)
        End Operator

        Public Shared Operator -(ByVal PtP1 As Point3d, ByVal VtV2 As Vector3d) As Point3d
            Return New Point3d(PtP1.x - VtV2.x, PtP1.y - VtV2.y, PtP1.z - VtV2.z)
        End Operator

        ''' <summary>
        ''' Linear interpolation: dCoeff 0 gives ptP1, 1 gives ptP2, and the default 0.5 gives the
        ''' midpoint; values outside 0..1 extrapolate. For (0,0,0) and (10,4,2) with 0.25 the result
        ''' is (2.5,1,0.5).
        ''' </summary>
        Public Shared Function Media(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d, Optional ByVal dCoeff As Double = 0.5) As Point3d
            Return New Point3d((1 - dCoeff) * ptP1.x + dCoeff * ptP2.x, _
                               (1 - dCoeff) * ptP1.y + dCoeff * ptP2.y, _
                               (1 - dCoeff) * ptP1.z + dCoeff * ptP2.z)
        End Function

        ''' <summary>
        ''' Squared distances skip the square root, so they suit comparisons; the XY variants use
        ''' the vector's SqLenXY and LenXY.
        ''' </summary>
        Public Shared Function SqDist(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Double
            Return (ptP2 - ptP1).SqLen()
        End Function

        Public Shared Function SqDistXY(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Double
            Return (ptP2 - ptP1).SqLenXY()
        End Function

        Public Shared Function Dist(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Double
            Return (ptP2 - ptP1).Len()
        End Function

        Public Shared Function DistXY(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Double
            Return (ptP2 - ptP1).LenXY()
        End Function

        ''' <summary>
        ''' Compares the squared distance with 1e-6, so points count as the same when they are
        ''' closer than 0.001; two points 0.0005 apart in x give 2.5e-7 and return True.
        ''' </summary>
        Public Shared Function SameApprox(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
            Return (ptP2 - ptP1).SqLen() < 0.000001
        End Function

        ''' <summary>
        ''' Move, Rotate, Scale, Mirror and Shear hand this point's coordinates to the matching
        ''' module function and return its Boolean result. Angles are in degrees.
        ''' </summary>
        Public Function Move(ByRef VtMove As Vector3d) As Boolean
            Return OblanorPointTranslate(x, y, z, VtMove)
        End Function

        Public Function Rotate(ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
            Return OblanorPointRotate(x, y, z, PtAx, VtAx, dAngRotDeg)
        End Function

        ''' <summary>
        ''' The frame gives the origin and the three axes along which dCoeffX, dCoeffY and dCoeffZ
        ''' apply. Unlike ToGlob and ToLoc, frRef.IsValid is not consulted here.
        ''' </summary>
        Public Function Scale(ByRef frRef As Frame3d, ByVal dCoeffX As Double, ByVal dCoeffY As Double, ByVal dCoeffZ As Double) As Boolean
            Return OblanorPointScale(x, y, z, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ, dCoeffX, dCoeffY, dCoeffZ)
        End Function

        Public Function Mirror(ByRef PtOn As Point3d, ByRef VtNorm As Vector3d) As Boolean
            Return OblanorPointMirror(x, y, z, PtOn, VtNorm)
        End Function

        Public Function Shear(ByRef PtOn As Point3d, ByRef VtNorm As Vector3d, ByRef VtDir As Vector3d, ByVal dCoeff As Double) As Boolean
            Return OblanorPointShear(x, y, z, PtOn, VtNorm, VtDir, dCoeff)
        End Function

        ''' <summary>
        ''' An invalid frame gives False before any module call, so the coordinates are left as they
        ''' were.
        ''' </summary>
        Public Function ToGlob(ByRef frRef As Frame3d) As Boolean
            If (frRef.IsValid()) Then
                Return OblanorPointToGlob(x, y, z, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ)
            Else
                Return False
            End If
        End Function

        Public Function ToLoc(ByRef frRef As Frame3d) As Boolean
            If (frRef.IsValid()) Then
                Return OblanorPointToLoc(x, y, z, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Both frames must be valid; And evaluates both IsValid calls before the conversion from
        ''' frSou to frDest is attempted.
        ''' </summary>
        Public Function LocToLoc(ByRef frSou As Frame3d, ByRef frDest As Frame3d) As Boolean
            If (frSou.IsValid() And frDest.IsValid()) Then
                Return OblanorPointLocToLoc(x, y, z, frSou.Orig, frSou.VersX, frSou.VersY, frSou.VersZ, frDest.Orig, frDest.VersX, frDest.VersY, frDest.VersZ)
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns a converted copy and leaves this point as is. The Boolean from the module call
        ''' is discarded, so the caller cannot tell a failed conversion from a successful one. Loc
        ''' below does the same.
        ''' </summary>
        Public Function Glob(ByVal nId As Integer) As Point3d
            Dim ptP As New Point3d(x, y, z)
            OblanorPointToIdGlob(ptP, nId)
            Return ptP
        End Function

        Public Function Loc(ByVal nId As Integer) As Point3d
            Dim ptP As New Point3d(x, y, z)
            OblanorPointToIdLoc(ptP, nId)
            Return ptP
        End Function

        ''' <summary>
        ''' Same route as Vector3d.LocLoc: through global coordinates from frame nIdSou, then into
        ''' frame nIdDest. If either step fails, an unchanged copy of this point is returned.
        ''' </summary>
        Public Function LocLoc(ByVal nIdSou As Integer, ByVal nIdDest As Integer) As Point3d
            Dim ptP As New Point3d(x, y, z)
            If (OblanorPointToIdGlob(ptP, nIdSou) And OblanorPointToIdLoc(ptP, nIdDest)) Then
                Return ptP
            Else
                Return Me
            End If
        End Function

        ''' <summary>
        ''' Points use three decimals where vectors use six; (1, 0.5, 0) becomes
        ''' "1.000,0.500,0.000".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return x.ToString("F3", CultureInfo.InvariantCulture) & "," & y.ToString("F3", CultureInfo.InvariantCulture) & "," & z.ToString("F3", CultureInfo.InvariantCulture)
        End Function

        Public Shared Function ORIG() As Point3d
            Return New Point3d(0, 0, 0)
        End Function
    End Structure

    '----------------------------- FRAME 3D --------------------------------
    Public Class Frame3d
        ''' <summary>
        ''' The origin and the three axes are structures returned by value through Orig and
        ''' VersX/Y/Z, so callers get copies and cannot change the frame through them.
        ''' </summary>
        Dim PtOrig As Point3d
        Dim VtDirX As Vector3d
        Dim VtDirY As Vector3d
        Dim VtDirZ As Vector3d
        ''' <summary>
        ''' Validity flag. Move, Rotate, Invert, GetOblanorType and the ToGlob/ToLoc/LocToLoc
        ''' conversions check it first. ChangeOrigin and the Setup overloads do not.
        ''' </summary>
        Dim bOk As Boolean

        ''' <summary>
        ''' The default frame is the global one: origin at zero and the unit axes X, Y, Z. GLOB
        ''' returns one of these.
        ''' </summary>
        Public Sub New()
            ' sistema globale predefinito
            PtOrig = Point3d.ORIG()
            VtDirX = Vector3d.X_AX()
            VtDirY = Vector3d.Y_AX()
            VtDirZ = Vector3d.Z_AX()
            bOk = True
        End Sub

        ''' <summary>
        ''' Each axis must pass Normalize with tolerance 0.001, and the normalized set must then
        ''' pass Verify. Because And does not short-circuit, all three axes are normalized and
        ''' Verify runs even after an earlier failure, but bOk still ends False.
        ''' </summary>
        Public Sub New(ByRef PtOri As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d)
            ' sistema locale esplicito ma da normalizzare e verificare
            PtOrig = PtOri
            VtDirX = VtX
            VtDirY = VtY
            VtDirZ = VtZ
            ' verifica degli assi e normalizzazione
            bOk = (VtDirX.Normalize(0.001) And VtDirY.Normalize(0.001) And VtDirZ.Normalize(0.001) And Verify())
        End Sub

        Public Sub New(ByRef PtOri As Point3d)
            ' sistema parallelo al globale 
            PtOrig = PtOri
            VtDirX = Vector3d.X_AX()
            VtDirY = Vector3d.Y_AX()
            VtDirZ = Vector3d.Z_AX()
            bOk = True
        End Sub

        ''' <summary>
        ''' Delegates to Setup by type. For an unknown type, bOk is False and the origin and axes
        ''' keep their zero default values.
        ''' </summary>
        Public Sub New(ByRef PtOri As Point3d, ByVal nType As Integer)
            ' definito da tipo
            Setup(PtOri, nType)
        End Sub

        ''' <summary>
        ''' Copies origin and axes through the accessors and sets bOk to True whatever the source
        ''' frame's flag was.
        ''' </summary>
        Public Sub New(ByRef frFrame As Frame3d)
            PtOrig = frFrame.Orig
            VtDirX = frFrame.VersX
            VtDirY = frFrame.VersY
            VtDirZ = frFrame.VersZ
            bOk = True
        End Sub

        ''' <summary>
        ''' Integer codes accepted by Setup(PtOri, nType) and reported by GetOblanorType. ERR and
        ''' GEN fall into the Case Else branch of Setup, so they produce an invalid frame.
        ''' </summary>
        Public Enum TYPE
            ERR = 0 ' errore
            [TOP] = 1 ' Standard
            [BOTTOM] = 2 ' Rotazione attorno X di 180°
            [FRONT] = 3 ' Rotazione attorno X di 90°, asse Z verso il basso (verso Y negativa)
            [BACK] = 4 ' asse Z verso Y positiva
            [LEFT] = 5 ' asse Z verso X negativa
            [RIGHT] = 6 ' asse Z verso X positiva
            [GEN] = 7 ' Generico
        End Enum

        '----------------------------------------------------------------------------
        Public Function Setup(ByRef PtOri As Point3d, ByRef VtX As Vector3d, ByRef VtY As Vector3d, ByRef VtZ As Vector3d) As Boolean
            ' sistema locale esplicito ma da normalizzare e verificare
            PtOrig = PtOri
            VtDirX = VtX
            VtDirY = VtY
            VtDirZ = VtZ
            ' verifica degli assi e normalizzazione
            bOk = (VtDirX.Normalize(0.001) And VtDirY.Normalize(0.001) And VtDirZ.Normalize(0.001) And Verify())
            Return bOk
        End Function

        ''' <summary>
        ''' Like the New(PtOri) constructor: axes parallel to the global ones and always valid.
        ''' </summary>
        Public Function Setup(ByRef PtOri As Point3d) As Boolean
            PtOrig = PtOri
            VtDirX = Vector3d.X_AX()
            VtDirY = Vector3d.Y_AX()
            VtDirZ = Vector3d.Z_AX()
            bOk = True
            Return bOk
        End Function

        '--------------------------------------------------------------------
        Public Function Setup(ByRef PtOri As Point3d, ByRef PtOnX As Point3d, ByRef PtNearY As Point3d) As Boolean
            ' The origin and axes are computed by the module function from an origin, a point on X
            ' and a point near Y. This overload and the next one return that result but leave bOk
            ' as it was.
            Return OblanorFrameFrom3Points(PtOri, PtOnX, PtNearY, PtOrig, VtDirX, VtDirY, VtDirZ)
        End Function

        '--------------------------------------------------------------------
        Public Function Setup(ByRef PtOri As Point3d, ByRef VtZ As Vector3d) As Boolean
            ' Builds the frame from an origin and a Z direction only; X and Y are chosen by
            ' OblanorFrameOCS.
            Return OblanorFrameOCS(PtOri, VtZ, PtOrig, VtDirX, VtDirY, VtDirZ)
        End Function

        '--------------------------------------------------------------
        Public Function Setup(ByRef PtOri As Point3d, ByVal nType As Integer) As Boolean
            ' Each case gives a right-handed set: X cross Y equals Z. For FRONT, X cross Z is -Y,
            ' so local Z points to global -Y. For RIGHT, Y cross Z is X.
            Select Case nType
                Case TYPE.TOP
                    VtDirX = Vector3d.X_AX()
                    VtDirY = Vector3d.Y_AX()
                    VtDirZ = Vector3d.Z_AX()
                Case TYPE.BOTTOM
                    VtDirX = Vector3d.X_AX()
                    VtDirY = -Vector3d.Y_AX()
                    VtDirZ = -Vector3d.Z_AX()
                Case TYPE.FRONT
                    VtDirX = Vector3d.X_AX()
                    VtDirY = Vector3d.Z_AX()
                    VtDirZ = -Vector3d.Y_AX()
                Case TYPE.BACK
                    VtDirX = -Vector3d.X_AX()
                    VtDirY = Vector3d.Z_AX()
                    VtDirZ = Vector3d.Y_AX()
                Case TYPE.LEFT
                    VtDirX = -Vector3d.Y_AX()
                    VtDirY = Vector3d.Z_AX()
                    VtDirZ = -Vector3d.X_AX()
                Case TYPE.RIGHT
                    VtDirX = Vector3d.Y_AX()
                    VtDirY = Vector3d.Z_AX()
                    VtDirZ = Vector3d.X_AX()
                ' Unknown codes make the frame invalid and return early, so PtOrig is not updated.
                Case Else
                    bOk = False
                    Return False
            End Select
            PtOrig = PtOri
            bOk = True
            Return True
        End Function

        '--------------------------------------------------------------
        Public Function ChangeOrigin(ByRef PtOri As Point3d) As Boolean
            ' Replaces only the origin; the axes and bOk are untouched, so this also works on an
            ' invalid frame.
            PtOrig = PtOri
            Return True
        End Function

        '------------------------------------------------------------
        Private Function Verify() As Boolean
            ' bDirX, bDirY e bDirZ sono gia' supposte normalizzate con neg si controlla che il prodotto misto sia 1 o -1
            Dim dDotXY As Double = VtDirX * VtDirY
            ' Vector * Vector is assigned to Double here, so it is the dot product. Each pair of
            ' axes must have a dot product within EPS_ZERO of zero.
            Dim dDotYZ As Double = VtDirY * VtDirZ
            Dim dDotZX As Double = VtDirZ * VtDirX
            ' The cross product X^Y dotted with Z gives the mixed product: about +1 for a
            ' right-handed unit set and about -1 for a left-handed one.
            Dim dMixProd As Double = ((VtDirX ^ VtDirY) * VtDirZ)
            ' Any non-perpendicular pair fails, and so does a mixed product below EPS_ZERO, so a
            ' left-handed set with mixed product near -1 is rejected as well.
            If (Math.Abs(dDotXY) > EPS_ZERO Or Math.Abs(dDotYZ) > EPS_ZERO Or Math.Abs(dDotZX) > EPS_ZERO Or dMixProd < EPS_ZERO) Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Function IsValid() As Boolean
            Return bOk
        End Function

        ''' <summary>
        ''' An invalid frame reports TYPE.ERR without calling the module; otherwise
        ''' OblanorFrameGetType classifies the origin and axes.
        ''' </summary>
        Public Function GetOblanorType() As Integer
            If Not bOk Then Return TYPE.ERR
            Return OblanorFrameGetType(PtOrig, VtDirX, VtDirY, VtDirZ)
        End Function

        Public Function Orig() As Point3d
            Return PtOrig
        End Function

        Public Function VersX() As Vector3d
            Return VtDirX
        End Function

        Public Function VersY() As Vector3d
            Return VtDirY
        End Function

        Public Function VersZ() As Vector3d
            Return VtDirZ
        End Function

        '-------------------------------------------------------------------------------
        Public Function Move(ByRef VtMove As Vector3d) As Boolean
            ' Translation and rotation change the stored origin and axes through the module
            ' functions and return False early when the frame is invalid.
            If Not bOk Then Return False
            Return (OblanorFrameTranslate(PtOrig, VtDirX, VtDirY, VtDirZ, VtMove))
        End Function

        '-------------------------------------------------------------------------------
        Public Function Rotate(ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
            If Not bOk Then Return False
            Return (OblanorFrameRotate(PtOrig, VtDirX, VtDirY, VtDirZ, PtAx, VtAx, dAngRotDeg))
        End Function

        '-------------------------------------------------------------------------------
        Public Function Invert()
            ' Takes a fresh global frame, expresses it in this frame's coordinates, and adopts the
            ' result. A frame at (10,0,0) with global axes becomes one at (-10,0,0). The Boolean
            ' from ToLoc is not checked. With no declared return type the function returns Object,
            ' holding a Boolean.
            If Not bOk Then Return False
            ' recupero il riferimendo globale
            Dim frGlob As Frame3d = GLOB()
            ' lo porto nel riferimento locale corrente -> lo inverto
            frGlob.ToLoc(Me)    ' questa passa per valore
            ' lo assegno al riferimento locale corrente
            PtOrig = frGlob.Orig()
            VtDirX = frGlob.VersX()
            VtDirY = frGlob.VersY()
            VtDirZ = frGlob.VersZ()
            Return True
        End Function

        '-----------------------------------------------------------------------------
        Public Function ToGlob(ByRef frRef As Frame3d) As Boolean
            ' Both this frame and frRef must be valid; the module then rewrites this frame's
            ' origin and axes in place.
            If Not (bOk And frRef.IsValid) Then Return False
            Return (OblanorFrameToGlob(PtOrig, VtDirX, VtDirY, VtDirZ, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ))
        End Function

        '-----------------------------------------------------------------------------
        Public Function ToLoc(ByRef frRef As Frame3d) As Boolean
            If Not (bOk And frRef.IsValid) Then Return False
            Return (OblanorFrameToLoc(PtOrig, VtDirX, VtDirY, VtDirZ, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ))
        End Function

        '-----------------------------------------------------------------------------
        Public Function LocToLoc(ByRef frSou As Frame3d, ByRef frDest As Frame3d) As Boolean
            If Not (bOk And frSou.IsValid And frDest.IsValid) Then Return False
            Return (OblanorFrameLocToLoc(PtOrig, VtDirX, VtDirY, VtDirZ, frSou.Orig, frSou.VersX, frSou.VersY, frSou.VersZ, frDest.Orig, frDest.VersX, frDest.VersY, frDest.VersZ))
        End Function

        ''' <summary>
        ''' Twelve comma-separated numbers: the origin with three decimals, then X, Y and Z with six
        ''' decimals each.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return PtOrig.ToString() & "," & VtDirX.ToString() & "," & VtDirY.ToString() & "," & VtDirZ.ToString()
        End Function

        ''' <summary>
        ''' Returns a new global frame on every call, so callers such as Invert may change it
        ''' freely.
        ''' </summary>
        Public Shared Function GLOB() As Frame3d
            Return New Frame3d
        End Function


    End Class
    '--------------------- BOUNDING BOX 3D ------------------
    Public Class BBox3d
        ''' <summary>
        ''' Opposite corners; the box is empty while any axis has PtMin greater than PtMax.
        ''' </summary>
        Dim PtMin As Point3d
        Dim PtMax As Point3d

        ''' <summary>
        ''' Starts empty with min at INFINITO and max at -INFINITO, so the first Add puts both
        ''' corners on the added point, for coordinates within that range.
        ''' </summary>
        Public Sub New()
            PtMin.x = INFINITO
            PtMin.y = INFINITO
            PtMin.z = INFINITO
            PtMax.x = -INFINITO
            PtMax.y = -INFINITO
            PtMax.z = -INFINITO
        End Sub

        ''' <summary>
        ''' A box of a single point; it is not empty, because each PtMin &lt; PtMax + EPS_SMALL
        ''' holds.
        ''' </summary>
        Public Sub New(ByRef ptP As Point3d)
            PtMin = ptP
            PtMax = ptP
        End Sub

        ''' <summary>
        ''' Corners may come in any order; they are sorted per axis. (5,0,2) and (1,3,2) give min
        ''' (1,0,2) and max (5,3,2), a box flat in z that still counts as non-empty.
        ''' </summary>
        Public Sub New(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d)
            PtMin.x = Math.Min(ptP1.x, ptP2.x)
            PtMin.y = Math.Min(ptP1.y, ptP2.y)
            PtMin.z = Math.Min(ptP1.z, ptP2.z)
            PtMax.x = Math.Max(ptP1.x, ptP2.x)
            PtMax.y = Math.Max(ptP1.y, ptP2.y)
            PtMax.z = Math.Max(ptP1.z, ptP2.z)
        End Sub

        ''' <summary>
        ''' Point3d is a structure, so the copied corners are independent of b3Box.
        ''' </summary>
        Public Sub New(ByRef b3Box As BBox3d)
            PtMin = b3Box.PtMin
            PtMax = b3Box.PtMax
        End Sub

        ''' <summary>
        ''' The Setup overloads reset the box exactly as the matching constructors do and always
        ''' return True.
        ''' </summary>
        Public Function Setup() As Boolean
            PtMin.x = INFINITO
            PtMin.y = INFINITO
            PtMin.z = INFINITO
            PtMax.x = -INFINITO
            PtMax.y = -INFINITO
            PtMax.z = -INFINITO
            Return True
        End Function

        Public Function Setup(ByRef ptP As Point3d) As Boolean
            PtMin = ptP
            PtMax = ptP
            Return True
        End Function

        Public Function Setup(ByRef ptP1 As Point3d, ByRef ptP2 As Point3d) As Boolean
            PtMin.x = Math.Min(ptP1.x, ptP2.x)
            PtMin.y = Math.Min(ptP1.y, ptP2.y)
            PtMin.z = Math.Min(ptP1.z, ptP2.z)
            PtMax.x = Math.Max(ptP1.x, ptP2.x)
            PtMax.y = Math.Max(ptP1.y, ptP2.y)
            PtMax.z = Math.Max(ptP1.z, ptP2.z)
            Return True
        End Function

        Public Function IsEmpty() As Boolean
            ' Empty when, on any axis, PtMin reaches PtMax + EPS_SMALL or more; zero thickness on
            ' an axis is still non-empty.
            Return Not (PtMin.x < PtMax.x + EPS_SMALL And
                        PtMin.y < PtMax.y + EPS_SMALL And
                        PtMin.z < PtMax.z + EPS_SMALL)
        End Function

        ' Aggiunta di un punto
        Public Function Add(ByRef ptP As Point3d) As Boolean
            ' Widens each axis on its own, so a point can move PtMin on x and PtMax on y at the
            ' same time; always returns True.
            If (ptP.x < PtMin.x) Then PtMin.x = ptP.x
            If (ptP.y < PtMin.y) Then PtMin.y = ptP.y
            If (ptP.z < PtMin.z) Then PtMin.z = ptP.z
            If (ptP.x > PtMax.x) Then PtMax.x = ptP.x
            If (ptP.y > PtMax.y) Then PtMax.y = ptP.y
            If (ptP.z > PtMax.z) Then PtMax.z = ptP.z
            Return True
        End Function

        ' Aggiunta di una Box globale
        Public Function Add(ByRef b3Box As BBox3d) As Boolean
            ' An empty box adds nothing; its sentinel corners would otherwise stretch this box to
            ' INFINITO. Otherwise both corners are added, since And runs both calls.
            If b3Box.IsEmpty() Then Return True
            Return (Add(b3Box.PtMin) And Add(b3Box.PtMax))
        End Function

        ' Decando tutto di una quantita
        Public Function Expand(ByVal dDelta As Double) As Boolean
            ' An empty box is left as is, so its sentinels stay inverted. A negative dDelta
            ' shrinks the box and can empty it: x from 0 to 1 with -1 ends with min 1 and max 0.
            If IsEmpty() Then Return True
            PtMin.x -= dDelta
            PtMin.y -= dDelta
            PtMin.z -= dDelta
            PtMax.x += dDelta
            PtMax.y += dDelta
            PtMax.z += dDelta
            Return True
        End Function

        ' Decando anisotropicamente
        Public Function Expand(ByVal dDeltaX As Double, ByVal dDeltaY As Double, ByVal dDeltaZ As Double) As Boolean
            If IsEmpty() Then Return True
            ' Uses the Point3d operators with a Vector3d to move both corners outward per axis;
            ' the empty check is as in the isotropic version.
            PtMin -= New Vector3d(dDeltaX, dDeltaY, dDeltaZ)
            PtMax += New Vector3d(dDeltaX, dDeltaY, dDeltaZ)
            Return True
        End Function

        Public Function Min() As Point3d
            Return PtMin
        End Function

        Public Function Max() As Point3d
            Return PtMax
        End Function

        Public Function DimX() As Double
            ' An empty box reports 0 rather than the negative span of its sentinels; DimY and DimZ
            ' do the same.
            If IsEmpty() Then Return 0
            Return PtMax.x - PtMin.x
        End Function

        Public Function DimY() As Double
            If IsEmpty() Then Return 0
            Return PtMax.y - PtMin.y
        End Function

        Public Function DimZ() As Double
            If IsEmpty() Then Return 0
            Return PtMax.z - PtMin.z
        End Function

        ''' <summary>
        ''' The midpoint of the corners, with no empty check, unlike the Dim methods and Radius.
        ''' </summary>
        Public Function Center() As Point3d
            Return Point3d.Media(PtMin, PtMax)
        End Function

        Public Function Radius() As Double
            If IsEmpty() Then Return 0
            ' Half the diagonal: a box from (0,0,0) to (2,2,1) has diagonal 3, so its radius is
            ' 1.5.
            Return Point3d.Dist(PtMin, PtMax) * 0.5
        End Function

        Public Function Move(ByRef VtMove As Vector3d) As Boolean
            ' Move and Rotate pass both corners to the module functions, which update them in
            ' place. Neither checks for an empty box.
            Return OblanorBBoxTranslate(PtMin, PtMax, VtMove)
        End Function

        Public Function Rotate(ByRef PtAx As Point3d, ByRef VtAx As Vector3d, ByVal dAngRotDeg As Double) As Boolean
            Return OblanorBBoxRotate(PtMin, PtMax, PtAx, VtAx, dAngRotDeg)
        End Function

        Public Function ToGlob(ByRef frRef As Frame3d) As Boolean
            If (frRef.IsValid()) Then
                Return OblanorBBoxToGlob(PtMin, PtMax, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ)
            Else
                Return False
            End If
        End Function

        Public Function ToLoc(ByRef frRef As Frame3d) As Boolean
            If (frRef.IsValid()) Then
                Return OblanorBBoxToLoc(PtMin, PtMax, frRef.Orig, frRef.VersX, frRef.VersY, frRef.VersZ)
            Else
                Return False
            End If
        End Function

        Public Function LocToLoc(ByRef frSou As Frame3d, ByRef frDest As Frame3d) As Boolean
            If (frSou.IsValid() And frDest.IsValid()) Then
                Return OblanorBBoxLocToLoc(PtMin, PtMax, frSou.Orig, frSou.VersX, frSou.VersY, frSou.VersZ, frDest.Orig, frDest.VersX, frDest.VersY, frDest.VersZ)
            Else
                Return False
            End If
        End Function

        ' Verifica che un punto sia contenuto
        Public Function Encloses(ByRef ptOther As Point3d) As Boolean
            ' Each axis allows EPS_SMALL beyond the faces, so a point just outside a face still
            ' counts as inside. An empty box has PtMin at INFINITO and encloses nothing.
            If (PtMax.x < ptOther.x - EPS_SMALL) Then Return False
            If (PtMin.x > ptOther.x + EPS_SMALL) Then Return False
            If (PtMax.y < ptOther.y - EPS_SMALL) Then Return False
            If (PtMin.y > ptOther.y + EPS_SMALL) Then Return False
            If (PtMax.z < ptOther.z - EPS_SMALL) Then Return False
            If (PtMin.z > ptOther.z + EPS_SMALL) Then Return False
            Return True
        End Function

        ' Verifica che un punto sia contenuto in XY
        Public Function EnclosesXY(ByRef ptOther As Point3d) As Boolean
            If (PtMax.x < ptOther.x - EPS_SMALL) Then Return False
            If (PtMin.x > ptOther.x + EPS_SMALL) Then Return False
            If (PtMax.y < ptOther.y - EPS_SMALL) Then Return False
            If (PtMin.y > ptOther.y + EPS_SMALL) Then Return False
            Return True
        End Function

        ' Verifica che una GBox sia contenuta
        Public Function Encloses(ByRef b3Other As BBox3d) As Boolean
            ' An empty box is never enclosed. For an axis-aligned box, enclosing both corners
            ' means enclosing the whole box.
            If (b3Other.IsEmpty()) Then Return False
            Return Encloses(b3Other.PtMin) AndAlso Encloses(b3Other.PtMax)
        End Function

        ' Verifica che una GBox sia contenuta in XY
        Public Function EnclosesXY(ByRef b3Other As BBox3d) As Boolean
            If (b3Other.IsEmpty()) Then Return False
            Return EnclosesXY(b3Other.PtMin) AndAlso EnclosesXY(b3Other.PtMax)
        End Function

        ' Verifica che due GBox abbiano almeno un punto in comune
        Public Function Overlaps(ByRef b3Other As BBox3d) As Boolean
            If (b3Other.IsEmpty()) Then Return False
            ' Separating-axis test with tolerance: the boxes overlap unless there is a gap larger
            ' than EPS_SMALL on some axis, so boxes that touch overlap. An empty this box fails on
            ' x, because its PtMax is -INFINITO.
            If (PtMax.x < b3Other.PtMin.x - EPS_SMALL) Then Return False
            If (PtMin.x > b3Other.PtMax.x + EPS_SMALL) Then Return False
            If (PtMax.y < b3Other.PtMin.y - EPS_SMALL) Then Return False
            If (PtMin.y > b3Other.PtMax.y + EPS_SMALL) Then Return False
            If (PtMax.z < b3Other.PtMin.z - EPS_SMALL) Then Return False
            If (PtMin.z > b3Other.PtMax.z + EPS_SMALL) Then Return False
            Return True
        End Function

        ' Verifica che due GBox abbiano almeno un punto in comune in XY
        Public Function OverlapsXY(ByRef b3Other As BBox3d) As Boolean
            If (b3Other.IsEmpty()) Then Return False
            If (PtMax.x < b3Other.PtMin.x - EPS_SMALL) Then Return False
            If (PtMin.x > b3Other.PtMax.x + EPS_SMALL) Then Return False
            If (PtMax.y < b3Other.PtMin.y - EPS_SMALL) Then Return False
            If (PtMin.y > b3Other.PtMax.y + EPS_SMALL) Then Return False
            Return True
        End Function

        Public Overrides Function ToString() As String
            ' Six comma-separated numbers with three decimals each: min corner, then max corner.
            Return PtMin.ToString() & "," & PtMax.ToString()
        End Function


    End Class


    ' Classe colore
    Partial Public Structure Color3d
        ''' <summary>
        ''' Colour channels: R, G and B lie within 0..255, and A within 0..100 once set by the
        ''' constructor below.
        ''' </summary>
        Public R As Integer
        Public G As Integer
        Public B As Integer
        Public A As Integer

        ''' <summary>
        ''' Each channel passes through Clamp, with bounds 0 and 255 for colour and 0 and 100 for
        ''' alpha. Alpha defaults to 100, the top of its range.
        ''' </summary>
        Public Sub New(ByVal nRed As Integer, ByVal nGreen As Integer, ByVal nBlue As Integer, Optional ByVal nAlpha As Integer = 100)
            R = Clamp(nRed, 0, 255)
            G = Clamp(nGreen, 0, 255)
            B = Clamp(nBlue, 0, 255)
            A = Clamp(nAlpha, 0, 100)
        End Sub

        ''' <summary>
        ''' Copy constructor; the values are copied as they are, without clamping again.
        ''' </summary>
        Public Sub New(ByRef colSou As Color3d)
            R = colSou.R
            G = colSou.G
            B = colSou.B
            A = colSou.A
        End Sub

    End Structure
End Module
