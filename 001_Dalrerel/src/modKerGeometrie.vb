''' <summary>
''' Gives the distance between two indexed points that share coordinate 0 or 1; any other pair
''' returns 0.
''' </summary>
Public Module modKerGeometrie

    Public Function kerGeomDistancePoint(pt1 As Object, pt2 As Object) As Double
        ' Calcul horizontale/verticale de distance point à point
        Dim dblReturn As Double = 0

        If pt1(0) = pt2(0) Then dblReturn = Math.Abs(pt2(1) - pt1(1))
        If pt1(1) = pt2(1) Then dblReturn = Math.Abs(pt2(0) - pt1(0))

        Return dblReturn
    End Function
End Module
