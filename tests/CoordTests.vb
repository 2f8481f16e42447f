''' <summary>
''' Class_coord's arc_p: the point a length along the arc of radius R from point 0 to point 1.
''' </summary>
Public Class CoordTests
    ''' <summary>
    ''' Half the arc's length along, the point is the arc's middle. From (0,0) to (0,10) with R 10
    ''' the centre is (8.66,5) and the arc spans 60°; to (6,8) with R √50 it is (7,1) and 90°.
    ''' </summary>
    <Theory>
    <InlineData(0, 10, 10, 5.235988, -1.339746, 5)>
    <InlineData(6, 8, 7.071068, 5.553604, 1.343146, 5.242641)>
    Public Sub ArcPoint_HalfwayIsTheMiddleOfTheArc(x1 As Double, y1 As Double, r As Double, length As Double, x As Double, y As Double)
        Dim coord As New Class_coord
        Assert.Equal(x, coord.arc_p(0, 0, x1, y1, r, 1, length, 1), 3)
        Assert.Equal(y, coord.arc_p(0, 0, x1, y1, r, 1, length, 2), 3)
        Assert.Null(coord.ClasErr1)
    End Sub
End Class
