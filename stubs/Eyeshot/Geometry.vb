' Stand-in for the devDept Eyeshot library (devDept.Geometry): only the members that Part Preview calls.
Namespace Geometry

    Public Enum linearUnitsType
        Inches
    End Enum

    Public Class Point2D
        Public Property X As Double
        Public Property Y As Double
    End Class

    Public Class Point3D
        Inherits Point2D
        Public Property Z As Double

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
    End Class

    ''' <summary>Values that only the designer passes; nothing reads them.</summary>
    Public Class Vector3D
        ''' <summary>
        ''' The arguments are dropped here, while Eyeshot's Vector3D keeps them as its X, Y and Z
        ''' components.
        ''' </summary>
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class Quaternion
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class Plane
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class IndexTriangle
        Public Property V1 As Integer
        Public Property V2 As Integer
        Public Property V3 As Integer

        Public Sub New(v1 As Integer, v2 As Integer, v3 As Integer)
            Me.V1 = v1
            Me.V2 = v2
            Me.V3 = v3
        End Sub
    End Class

    Public Class SmoothTriangle
        Inherits IndexTriangle

        Public Sub New(v1 As Integer, v2 As Integer, v3 As Integer)
            MyBase.New(v1, v2, v3)
        End Sub
    End Class

End Namespace
