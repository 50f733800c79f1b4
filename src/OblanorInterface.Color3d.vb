' Holds an RGB colour with opacity as a percentage, and converts it to and from
' System.Drawing.Color and "R,G,B,A" text. FromString funnels through Setup, which clamps R, G and
' B to 0-255 and A to 0-100.
Imports System.Runtime.InteropServices

Partial Public Module OblanorInterface

#Region "Strutture"

    Partial Public Structure Color3d

        Public Sub Setup(ByVal nRed As Integer, ByVal nGreen As Integer, _
                         ByVal nBlue As Integer, Optional ByVal nAlpha As Integer = 100)
            ' colore RGB
            R = OblanorInterface.Color3d.Clamp(nRed, 0, 255)
            G = OblanorInterface.Color3d.Clamp(nGreen, 0, 255)
            B = OblanorInterface.Color3d.Clamp(nBlue, 0, 255)
            ' opacità %
            A = OblanorInterface.Color3d.Clamp(nAlpha, 0, 100)
        End Sub
        Public Function ToColor() As Color
            ' The opacity percentage becomes an alpha byte: A = 50 gives 127.5, which CInt rounds
            ' to 128.
            Return Color.FromArgb(CInt(A * 255 / 100), R, G, B)
        End Function
        Public Sub FromColor(ByVal SysCol As Color)
            R = SysCol.R
            G = SysCol.G
            B = SysCol.B
            ' Reverse scaling: 128 gives 50.2, rounded to 50, so any 0-100 opacity survives a
            ' round trip through ToColor.
            A = CInt(SysCol.A * 100 / 255)
        End Sub
        Public Overrides Function ToString() As String
            Return R.ToString + "," + G.ToString + "," + B.ToString + "," + A.ToString
        End Function
        Public Sub FromString(ByVal sData As String)
            Dim aVal() As String = sData.Split(","c)
            Dim nR As Integer = 0, nG As Integer = 0, nB As Integer = 0
            ' With fewer than three fields all channels stay 0. TryParse also writes 0 for a field
            ' it cannot parse, the alpha field included, while a missing fourth field keeps 100.
            If aVal.Count() >= 3 Then
                Integer.TryParse(aVal(0), nR)
                Integer.TryParse(aVal(1), nG)
                Integer.TryParse(aVal(2), nB)
            End If
            Dim nA As Integer = 100
            If aVal.Count() >= 4 Then
                Integer.TryParse(aVal(3), nA)
            End If
            Setup(nR, nG, nB, nA)
        End Sub

        Public Shared Function Clamp(ByVal nVal As Integer, ByVal nMin As Integer, ByVal nMax As Integer) As Integer
            If nVal < nMin Then Return nMin
            If nVal > nMax Then Return nMax
            Return nVal
        End Function

        Public Shared Function Similar(ByRef colOne As Color3d, ByRef colTwo As Color3d, ByVal nTol As Integer) As Boolean
            ' Strict per-channel test that ignores alpha: with nTol = 10 a difference of 9 matches
            ' and 10 does not, and an nTol of 0 or less never matches.
            Return ((Math.Abs(colOne.R - colTwo.R) < nTol) AndAlso _
                    (Math.Abs(colOne.G - colTwo.G) < nTol) AndAlso _
                    (Math.Abs(colOne.B - colTwo.B) < nTol))
        End Function
    End Structure

#End Region

End Module
