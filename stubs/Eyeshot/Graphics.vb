' Stand-in for the devDept Eyeshot library (devDept.Graphics): only the members that Part Preview calls.
Namespace Graphics

    Public Enum shadowType
        None
        Planar
        Realistic
    End Enum

    Public Enum realisticShadowQualityType
        High
    End Enum

    Public Enum lightType
        Directional
    End Enum

    Public Enum backgroundStyleType
        CubicGradient
    End Enum

    Public Enum colorThemeType
        Auto
    End Enum

    Public Enum projectionType
        Orthographic
    End Enum

    Public Enum antialiasingSamplesNumberType
        x16
    End Enum

    ''' <summary>Settings that only the designer passes; nothing reads them.</summary>
    Public Class LightSettings
        Public Property LinearAttenuation As Double

        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class BackgroundSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    ''' <summary>A texture: its image fills the faces of a Mesh that applies it.</summary>
    Public Class Material
        Public Property Environment As Single
        Friend ReadOnly Image As Bitmap

        Public Sub New(image As Bitmap)
            Me.Image = image
        End Sub
    End Class

End Namespace
