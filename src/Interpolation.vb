Module Interpolation

    ''' <summary>
    ''' The value at x of the straight line through (x1, y1) and (x2, y2).
    ''' </summary>
    Public Function proReckonA(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal x As Single) As Single
        Return y1 + (y2 - y1) * (x - x1) / (x2 - x1)
    End Function

End Module
