''' <summary>
''' Checks the small value types on their own, with no Scene or kernel context: colour text parsing,
''' moving angles into a range, bounding boxes and preset frames. Each test builds its own values
''' and reads them back through ToString, the Boolean queries or the returned flag. The expected
''' strings fix the formats: plain integers for colours and three decimals for boxes.
''' </summary>
Public Class ColorTests

    <Fact>
    Public Sub TextRoundTripKeepsTheChannels()
        Dim col As New Color3d
        col.FromString("10,20,30,40")
        Assert.Equal("10,20,30,40", col.ToString())
        Dim colBack As New Color3d
        colBack.FromString(col.ToString())
        Assert.True(Color3d.Similar(col, colBack, 1))
    End Sub

    <Fact>
    Public Sub ChannelsAreClampedAndShortTextGivesBlack()
        Dim col As New Color3d
        col.FromString("300,-5,128,250")
        ' Out-of-range channels are clamped, so 300 becomes 255, -5 becomes 0 and 250 in the
        ' fourth place becomes 100; with too few fields the result is 0,0,0,100.
        Assert.Equal("255,0,128,100", col.ToString())
        col.FromString("7,8")
        Assert.Equal("0,0,0,100", col.ToString())
        ' With x in the fourth field, A reads 0.
        col.FromString("1,2,3,x")
        Assert.Equal(0, col.A)
    End Sub

End Class

Public Class AngleTests

    <Theory>
    <InlineData(400.0, 0.0, 90.0, True, 40.0)>
    <InlineData(-30.0, 0.0, 90.0, False, -30.0)>
    <InlineData(450.0005, 90.0, 90.0, True, 90.0)>
    <InlineData(10.0, 90.0, 0.0, False, 10.0)>
    Public Sub AngleIsShiftedByWholeTurnsIntoTheRange(dAng As Double, dMin As Double, dMax As Double, bOk As Boolean, dExpected As Double)
        ' In the rows, 400 less one turn is 40, inside 0..90; -30 plus a turn is 330, outside the
        ' range, so the call returns False and leaves the angle unchanged; 450.0005 less a turn
        ' reads as 90; a minimum above the maximum fails.
        Assert.Equal(bOk, AdjustAngleInRange(dAng, dMin, dMax))
        Assert.Equal(dExpected, dAng, 9)
    End Sub

End Class

Public Class BBoxTests

    <Fact>
    Public Sub AddGrowsEachAxisFromEmpty()
        Dim b3Box As New BBox3d
        Assert.True(b3Box.IsEmpty())
        b3Box.Add(New Point3d(1, 5, -2))
        Assert.False(b3Box.IsEmpty())
        b3Box.Add(New Point3d(4, 2, 3))
        Assert.Equal("1.000,2.000,-2.000,4.000,5.000,3.000", b3Box.ToString())
        ' Adding an empty box leaves the bounds as they were.
        b3Box.Add(New BBox3d)
        Assert.Equal("1.000,2.000,-2.000,4.000,5.000,3.000", b3Box.ToString())
    End Sub

    <Fact>
    Public Sub EnclosesAllowsSmallToleranceAndRejectsEmpty()
        Dim b3Box As New BBox3d(New Point3d(0, 0, 0), New Point3d(10, 10, 10))
        ' 10.0005 on x still counts as inside, but 10.01 does not.
        Assert.True(b3Box.Encloses(New Point3d(10.0005, 5, 5)))
        Assert.False(b3Box.Encloses(New Point3d(10.01, 5, 5)))
        Assert.False(b3Box.Encloses(New BBox3d))
        Assert.True(b3Box.Encloses(New BBox3d(New Point3d(1, 1, 1), New Point3d(9, 9, 9))))
    End Sub

    <Fact>
    Public Sub OverlapsWhenTouchingButNotWhenApart()
        Dim b3Box As New BBox3d(New Point3d(0, 0, 0), New Point3d(10, 10, 10))
        ' Boxes sharing the face at x = 10 overlap; OverlapsXY ignores z, so a z range of 50..60
        ' does not matter.
        Assert.True(b3Box.Overlaps(New BBox3d(New Point3d(10, 0, 0), New Point3d(20, 10, 10))))
        Assert.False(b3Box.Overlaps(New BBox3d(New Point3d(10.1, 0, 0), New Point3d(20, 10, 10))))
        Assert.True(b3Box.OverlapsXY(New BBox3d(New Point3d(5, 5, 50), New Point3d(6, 6, 60))))
        Assert.False(b3Box.Overlaps(New BBox3d))
    End Sub

End Class

Public Class FrameTests

    <Fact>
    Public Sub PresetTypesAreValidAndOthersAreNot()
        Dim ptO As New Point3d(1, 2, 3)
        Dim frBack As New Frame3d(ptO, Frame3d.TYPE.BACK)
        Assert.True(frBack.IsValid())
        Assert.Equal(-1.0, frBack.VersX().x)
        Assert.False(New Frame3d(ptO, Frame3d.TYPE.GEN).IsValid())
        Assert.False(New Frame3d(ptO, 99).IsValid())
    End Sub

End Class
