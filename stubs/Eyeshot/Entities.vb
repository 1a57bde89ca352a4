' Stand-in for the devDept Eyeshot library (devDept.Eyeshot.Entities): lines, faces and meshes,
' each giving the polygons that the stand-in viewport draws and picks.
Imports devDept.Geometry

Namespace Eyeshot.Entities

    Public MustInherit Class Entity
        Public Property LayerIndex As Integer
        Public Property Color As Color
        Public Property ColorMethod As colorMethodType

        ''' <summary>The corner lists to draw, in model coordinates.</summary>
        Friend MustOverride Function Polygons() As List(Of Point3D())

        ''' <summary>True when the polygons are faces that filled display modes fill.</summary>
        Friend IsFace As Boolean = True
    End Class

    Public Class Line
        Inherits Entity
        Public Property StartPoint As Point3D
        Public Property EndPoint As Point3D

        Public Sub New(startPoint As Point3D, endPoint As Point3D)
            Me.StartPoint = startPoint
            Me.EndPoint = endPoint
            IsFace = False
        End Sub

        Friend Overrides Function Polygons() As List(Of Point3D())
            Return New List(Of Point3D()) From {New Point3D() {StartPoint, EndPoint}}
        End Function
    End Class

    Public Class Mesh
        Inherits Entity
        Public Enum natureType
            RichSmooth
        End Enum

        Public Property Vertices As Point3D()
        Public Property Triangles As IndexTriangle()
        Public Property MaterialName As String

        Public Sub New()
            Me.New(0, 0, natureType.RichSmooth)
        End Sub

        Public Sub New(vertexCount As Integer, triangleCount As Integer, nature As natureType)
            ReDim _Vertices(vertexCount - 1)
            ReDim _Triangles(triangleCount - 1)
        End Sub

        ''' <summary>Keeps the material's name; the viewport fills the mesh with its image.</summary>
        Public Sub ApplyMaterial(materialName As String, mapping As textureMappingType, uScale As Double, vScale As Double)
            Me.MaterialName = materialName
        End Sub

        Friend Overrides Function Polygons() As List(Of Point3D())
            Return Triangles.Select(Function(t) New Point3D() {Vertices(t.V1), Vertices(t.V2), Vertices(t.V3)}).ToList()
        End Function
    End Class

    ''' <summary>A flat face given by its corners (a Quad has four, a Triangle three).</summary>
    Public MustInherit Class Face
        Inherits Entity
        Public ReadOnly Property Vertices As Point3D()

        Protected Sub New(corners() As Point3D)
            Vertices = corners
        End Sub

        ''' <summary>One Mesh of the face, fanned from its first corner.</summary>
        Public Function GetPolygonMeshes() As Mesh()
            Dim m As New Mesh(Vertices.Length, Vertices.Length - 2, Mesh.natureType.RichSmooth)
            m.Vertices = Vertices.ToArray()
            For i As Integer = 0 To Vertices.Length - 3
                m.Triangles(i) = New IndexTriangle(0, i + 1, i + 2)
            Next
            m.Color = Color
            m.ColorMethod = ColorMethod
            m.LayerIndex = LayerIndex
            Return New Mesh() {m}
        End Function

        Friend Overrides Function Polygons() As List(Of Point3D())
            Return New List(Of Point3D()) From {Vertices}
        End Function
    End Class

    Public Class Quad
        Inherits Face

        Public Sub New(p1 As Point3D, p2 As Point3D, p3 As Point3D, p4 As Point3D)
            MyBase.New({p1, p2, p3, p4})
        End Sub
    End Class

    Public Class Triangle
        Inherits Face

        Public Sub New(p1 As Point3D, p2 As Point3D, p3 As Point3D)
            MyBase.New({p1, p2, p3})
        End Sub
    End Class

End Namespace
