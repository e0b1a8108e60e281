// Stand-in for the devDept CAD library, written from its callers (023_CAD): the option values of the viewport.
namespace devDept.Eyeshot
{
    /// <summary>What the mouse does in the viewport.</summary>
    public enum actionType
    {
        None = 0,
        Zoom,
        Pan,
        Rotate,
        ZoomWindow,
        MagnifyingGlass,
        /// <summary>Clicking an entity selects it (callers also name this value by its number, 10).</summary>
        SelectVisibleByPick = 10,
        SelectVisibleByPickDynamic
    }

    public enum projectionType
    {
        Orthographic,
        Perspective
    }

    public enum displayType
    {
        Wireframe,
        Shaded,
        Rendered,
        HiddenLines
    }

    /// <summary>Standard views (callers also pick one by its number: 6 is the isometric view).</summary>
    public enum viewType
    {
        Top,
        Bottom,
        Front,
        Back,
        Left,
        Right,
        Isometric,
        Trimetric
    }

    public enum backgroundStyleType
    {
        LinearGradient,
        CubicGradient
    }

    /// <summary>How back faces are coloured (callers give the values as numbers).</summary>
    public enum backfaceColorMethodType
    {
    }

    public enum shadowType
    {
        None,
        Planar,
        Realistic
    }

    public enum silhouettesDrawingType
    {
        None,
        LastFrame,
        Always
    }

    public enum realisticShadowQualityType
    {
        Low,
        Medium,
        High
    }

    public enum mouseButtonsZPR
    {
        Left,
        Middle,
        Right
    }

    public enum modifierKeys
    {
        None,
        Ctrl,
        Shift
    }

    public enum rotationType
    {
        Turntable
    }

    public enum rotationCenterType
    {
        CursorLocation
    }

    public enum zoomStyleType
    {
        AtCursorLocation
    }

    public enum originSymbolStyleType
    {
        Ball
    }

    public enum coordinateSystemPositionType
    {
        BottomLeft,
        BottomRight
    }
}
