' Stand-in for the devDept Eyeshot library (devDept.Eyeshot): the types that frmMain's designer names.
' Settings that nothing reads take their arguments as ParamArray and keep none.
Namespace Eyeshot

    Public Enum displayType
        Rendered
        Shaded
        Wireframe
        HiddenLines
        Flat
    End Enum

    ''' <summary>
    ''' Only three views exist here; Eyeshot's viewType also has Front, Back, Left, Right, Bottom
    ''' and Isometric.
    ''' </summary>
    Public Enum viewType
        Top
        Dimetric
        Trimetric
    End Enum

    ''' <summary>
    ''' Only two modes exist here; the library's actionType also has zoom, pan and selection modes.
    ''' </summary>
    Public Enum actionType
        None
        Rotate
    End Enum

    Public Enum textureMappingType
        Parametric
    End Enum

    Public Enum colorMethodType
        byLayer
        byEntity
    End Enum

    Public Enum edgeColorMethodType
        SingleColor
        EntityColor
    End Enum

    Public Enum silhouettesDrawingType
        Never
    End Enum

    Public Enum flatColorMethodType
        EntityColor
    End Enum

    Public Enum hiddenLinesColorMethodType
        SingleColor
    End Enum

    Public Enum rotationType
        Turntable
    End Enum

    Public Enum rotationCenterType
        CursorLocation
    End Enum

    Public Enum mouseButtonsZPR
        None
        Left
        Middle
    End Enum

    Public Enum modifierKeys
        None
        Shift
    End Enum

    Public Enum zoomStyleType
        ViewportCenter
    End Enum

    Public Enum coordinateSystemPositionType
        BottomLeft
        TopRight
    End Enum

    Public Enum originSymbolStyleType
        Standard
    End Enum

    Public Class ButtonSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class BorderSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class MouseButton
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class RotateSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class ZoomSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class PanSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class NavigationSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class Grid
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class DisplayModeSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class DisplayModeSettingsFlat
        Inherits DisplayModeSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class HiddenLinesSettings
        Inherits DisplayModeSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class DisplayModeSettingsRendered
        Inherits DisplayModeSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
        Public Property PlanarReflections As Boolean
    End Class

    Public Class DisplayModeSettingsShaded
        Inherits DisplayModeSettings
        Public Sub New(ParamArray args() As Object)
        End Sub
        Public Property ShadowMode As devDept.Graphics.shadowType
    End Class

    Public Class Camera
        Public Enum perspectiveFitType
            Quick
        End Enum

        Public Enum navigationType
            Examine
        End Enum

        ''' <summary>
        ''' The arguments are dropped here; Eyeshot's Camera keeps its target, rotation and distance
        ''' and sets the view from them.
        ''' </summary>
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class ToolBarButton
        Public Enum styleType
            ToggleButton
            PushButton
        End Enum

        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class CancelToolBarButton
        Inherits ToolBarButton
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class ZoomWindowToolBarButton
        Inherits ToolBarButton
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class ZoomToolBarButton
        Inherits ToolBarButton
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class PanToolBarButton
        Inherits ToolBarButton
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class RotateToolBarButton
        Inherits ToolBarButton
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class ZoomFitToolBarButton
        Inherits ToolBarButton
        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class ToolBar
        Public Enum positionType
            HorizontalTopCenter
        End Enum

        Public Property Visible As Boolean

        ''' <summary>
        ''' Only visibility is kept; the position and buttons are dropped, while Eyeshot's ToolBar
        ''' shows the buttons at that position.
        ''' </summary>
        Public Sub New(position As positionType, visible As Boolean, buttons() As ToolBarButton)
            Me.Visible = visible
        End Sub
    End Class

    ''' <summary>The progress text that the viewport draws while Visible.</summary>
    Public Class ProgressBar
        Public Enum styleType
            Circular
        End Enum

        Public Property Visible As Boolean
        Public Property Text As String
        Public Property Value As Integer

        Public Sub New(style As styleType, value As Integer, text As String, ParamArray args() As Object)
            Me.Value = value
            Me.Text = text
        End Sub
    End Class

    Public Class CoordinateSystemIcon
        Public Property LabelFont As Font

        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class OriginSymbol
        Public Property LabelFont As Font

        Public Sub New(ParamArray args() As Object)
        End Sub
    End Class

    Public Class ViewCubeIcon
        Public Property Visible As Boolean

        ''' <summary>
        ''' Only visibility is kept; the position is dropped and nothing here draws the cube, which
        ''' Eyeshot shows in the viewport at that position.
        ''' </summary>
        Public Sub New(position As coordinateSystemPositionType, visible As Boolean, ParamArray args() As Object)
            Me.Visible = visible
        End Sub
    End Class

    Public Class Viewport
        Public Class SavedViewsManager
            Public Sub New(ParamArray args() As Object)
            End Sub
        End Class

        Public ReadOnly Property ToolBars As ToolBar()
        Public Property CoordinateSystemIcon As CoordinateSystemIcon
        Public Property OriginSymbol As OriginSymbol
        Public Property ViewCubeIcon As ViewCubeIcon

        ''' <summary>The fifth argument is the viewport's tool bars; the rest is kept by none.</summary>
        Public Sub New(ParamArray args() As Object)
            ToolBars = args(4)
        End Sub
    End Class

End Namespace
