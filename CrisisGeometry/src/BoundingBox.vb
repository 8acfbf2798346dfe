''' <summary> Rectángulo que contiene un objeto en el plano X-Y</summary>
<Serializable()> <CLSCompliant(True)> _
Public Class BoundingBox
    Public Xmin, Xmax, Ymin, Ymax As Double
    Sub New(ByVal newXmin As Double, ByVal newXmax As Double, ByVal newYmin As Double, ByVal newYmax As Double)
        Xmin = newXmin : Xmax = newXmax : Ymin = newYmin : Ymax = newYmax
    End Sub
    ''' <summary> Verdad si los rectángulos se tocan o se superponen</summary>
    Public Function Intersects(ByVal B As BoundingBox) As Boolean
        Return Xmin <= B.Xmax And B.Xmin <= Xmax And Ymin <= B.Ymax And B.Ymin <= Ymax
    End Function
End Class
