// Stand-in for the devDept CAD library, written from its callers (023_CAD): the viewport of a workspace with
// its camera, toolbars and the settings the callers give it. Settings keep the values the callers read back;
// nothing is drawn.
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using devDept.Geometry;

namespace devDept.Eyeshot
{
    /// <summary>
    /// The camera looks at Target from Distance away. Rotation turns world directions into the camera's frame, in
    /// which the camera looks along -X with Z up. ZoomFactor divides Distance into the height of world space shown.
    /// </summary>
    public class Camera
    {
        public enum perspectiveFitType
        {
            Accurate
        }

        public enum navigationType
        {
            Examine
        }

        public Point3D Target { get; set; }
        public double Distance { get; set; }
        public Quaternion Rotation { get; set; }
        public projectionType ProjectionMode { get; set; }
        public double FocalLength { get; set; }
        public double ZoomFactor { get; set; }

        public Camera(Point3D target, double distance, Quaternion rotation, projectionType projectionMode, double focalLength, double zoomFactor)
        {
            Target = target;
            Distance = distance;
            Rotation = rotation;
            ProjectionMode = projectionMode;
            FocalLength = focalLength;
            ZoomFactor = zoomFactor;
        }

        /// <summary>
        /// moveTarget and nearPlaneDistanceFactor are ignored in this stub, unlike Eyeshot, where
        /// the camera keeps them; the call gives the same camera as the six-argument constructor.
        /// </summary>
        public Camera(Point3D target, double distance, Quaternion rotation, projectionType projectionMode, double focalLength, double zoomFactor,
            bool moveTarget, double nearPlaneDistanceFactor)
            : this(target, distance, rotation, projectionMode, focalLength, zoomFactor) { }

        private Quaternion Inverse()
        {
            var q = new Quaternion(Rotation.X, Rotation.Y, Rotation.Z, Rotation.W);
            return q.Normalize() ? q.Conjugate() : new Quaternion(0, 0, 0, 1);
        }

        /// <summary>The unit direction the camera looks along.</summary>
        internal Vector3D Direction => Inverse().Rotate(new Vector3D(-1, 0, 0));

        /// <summary>The unit direction shown upwards on the screen.</summary>
        internal Vector3D Up => Inverse().Rotate(new Vector3D(0, 0, 1));

        internal Vector3D Right => Vector3D.Cross(Direction, Up);

        /// <summary>Where the camera stands: Distance back from Target along the view direction.</summary>
        public Point3D Location => Target - Distance * Direction;

        /// <summary>Brings Location up to date (it always is: it follows Target, Distance and Rotation).</summary>
        public void UpdateLocation() { }
    }

    public class Viewport
    {
        public class SavedViewsManager
        {
            public int MaxCount { get; }

            public SavedViewsManager(int maxCount)
            {
                MaxCount = maxCount;
            }
        }

        public System.Drawing.Point Location { get; set; }
        public Size Size { get; set; }
        public BackgroundSettings Background { get; set; }
        public Camera Camera { get; set; }
        public ToolBar[] ToolBars { get; set; }
        public displayType DisplayMode { get; set; }
        public Grid[] Grids { get; set; }
        public OriginSymbol[] OriginSymbols { get; set; }
        public RotateSettings Rotate { get; set; }
        public ZoomSettings Zoom { get; set; }
        public PanSettings Pan { get; set; }
        public NavigationSettings Navigate { get; set; }
        public SavedViewsManager SavedViews { get; set; }
        public viewType InitialView { get; set; }
        public CoordinateSystemIcon CoordinateSystemIcon { get; set; }
        public Legend[] Legends { get; set; }
        public ViewCubeIcon ViewCubeIcon { get; set; }

        /// <summary>
        /// The show flags (grid, origin symbol, labels, legends and coordinate system icon) are
        /// ignored in this stub, unlike Eyeshot, which applies them; CoordinateSystemIcon, Legends
        /// and ViewCubeIcon also stay null here.
        /// </summary>
        public Viewport(System.Drawing.Point location, Size size, BackgroundSettings background, Camera camera, ToolBar[] toolBars,
            displayType displayMode, bool showGrid, bool showOriginSymbol, bool showLabels, bool showLegends, Grid[] grids,
            OriginSymbol[] originSymbols, bool showCoordinateSystemIcon, RotateSettings rotate, ZoomSettings zoom, PanSettings pan,
            NavigationSettings navigate, SavedViewsManager savedViews, viewType initialView)
        {
            Location = location;
            Size = size;
            Background = background;
            Camera = camera;
            ToolBars = toolBars;
            DisplayMode = displayMode;
            Grids = grids;
            OriginSymbols = originSymbols;
            Rotate = rotate;
            Zoom = zoom;
            Pan = pan;
            Navigate = navigate;
            SavedViews = savedViews;
            InitialView = initialView;
        }

        /// <summary>The viewport a workspace makes for itself when none was added.</summary>
        internal static Viewport CreateDefault(Size size)
        {
            var none = new MouseButton(mouseButtonsZPR.Middle, modifierKeys.None);
            return new Viewport(System.Drawing.Point.Empty, size,
                new BackgroundSettings(backgroundStyleType.LinearGradient, Color.White, Color.White, Color.White, 0.5, null),
                new Camera(new Point3D(), 100, Workspace.ViewRotation(viewType.Trimetric), projectionType.Orthographic, 50, 1),
                new[] { new ToolBar() }, displayType.Rendered, false, false, false, false,
                new[] { new Grid(new Point3D(-100, -100, 0), new Point3D(100, 100, 0), 10, new Plane(new Point3D(), new Vector3D(0, 0, 1)),
                    Color.Gray, Color.Gray, Color.Gray, false, false, false, false, 10, 100, 10, Color.Gray, Color.Transparent, false) },
                new[] { new OriginSymbol(10, originSymbolStyleType.Ball, Color.Black, Color.Black, Color.Black, Color.Black, Color.Red,
                    Color.Green, Color.Blue, "", "", "", "", false, null, false) },
                false, new RotateSettings(none, 10, true, 1, rotationType.Turntable, rotationCenterType.CursorLocation, new Point3D(), false),
                new ZoomSettings(none, 25, true, zoomStyleType.AtCursorLocation, false, 1, Color.Blue, Camera.perspectiveFitType.Accurate, false, 10, true),
                new PanSettings(none, 25, true), null, new SavedViewsManager(8), viewType.Trimetric);
        }

        /// <summary>The first toolbar.</summary>
        public ToolBar ToolBar => ToolBars?.FirstOrDefault();

        public Grid Grid => Grids?.FirstOrDefault();

        public OriginSymbol OriginSymbol => OriginSymbols?.FirstOrDefault();
    }

    public class BackgroundSettings
    {
        public backgroundStyleType StyleMode { get; set; }
        public Color BottomColor { get; set; }
        public Color IntermediateColor { get; set; }
        public Color TopColor { get; set; }

        /// <summary>
        /// intermediateColorPosition and image are ignored in this stub, unlike Eyeshot, whose
        /// background settings keep them.
        /// </summary>
        public BackgroundSettings(backgroundStyleType styleMode, Color bottomColor, Color intermediateColor, Color topColor,
            double intermediateColorPosition, Image image)
        {
            StyleMode = styleMode;
            BottomColor = bottomColor;
            IntermediateColor = intermediateColor;
            TopColor = topColor;
        }

        public BackgroundSettings(backgroundStyleType styleMode, Color bottomColor, Color intermediateColor, Color topColor,
            double intermediateColorPosition, Image leftImage, Image rightImage, double imageOpacity)
            : this(styleMode, bottomColor, intermediateColor, topColor, intermediateColorPosition, leftImage) { }
    }

    public class Grid
    {
        public bool Visible { get; set; }

        /// <summary>
        /// Only visible is kept in this stub; the extents, step, plane, colours and line counts are
        /// ignored, unlike Eyeshot, whose grid keeps them.
        /// </summary>
        public Grid(Point3D min, Point3D max, double step, Plane plane, Color majorLineColor, Color minorLineColor, Color borderColor,
            bool autoSize, bool autoStep, bool alwaysBehind, bool fillColorOn, int maxNumberOfLines, int majorLinesEvery,
            int minorLinesEvery, Color axisColor, Color fillColor, bool visible)
        {
            Visible = visible;
        }
    }

    /// <summary>A mouse button with a modifier key.</summary>
    public class MouseButton
    {
        public MouseButtons Button { get; }
        public modifierKeys ModifierKey { get; }

        public MouseButton(mouseButtonsZPR button, modifierKeys modifierKey)
        {
            Button = button == mouseButtonsZPR.Left ? MouseButtons.Left : button == mouseButtonsZPR.Right ? MouseButtons.Right : MouseButtons.Middle;
            ModifierKey = modifierKey;
        }

        public MouseButton(MouseButtons button, modifierKeys modifierKey)
        {
            Button = button;
            ModifierKey = modifierKey;
        }

        // Inside a control, Visual Basic callers that write modifierKeys reach the control's ModifierKeys
        // property, so the modifier comes as a Keys value.
        public MouseButton(mouseButtonsZPR button, Keys modifierKey) : this(button, Modifier(modifierKey)) { }

        public MouseButton(MouseButtons button, Keys modifierKey) : this(button, Modifier(modifierKey)) { }

        private static modifierKeys Modifier(Keys keys) =>
            (keys & Keys.Control) != 0 ? modifierKeys.Ctrl : (keys & Keys.Shift) != 0 ? modifierKeys.Shift : modifierKeys.None;
    }

    public class RotateSettings
    {
        public MouseButton MouseButton { get; set; }
        public bool Enabled { get; set; }
        public rotationType RotationMode { get; set; }

        /// <summary>
        /// Only the mouse button, Enabled and the rotation mode are kept in this stub; step angle,
        /// sensitivity, rotation centre, center and showCenter are ignored, unlike Eyeshot, which
        /// keeps them.
        /// </summary>
        public RotateSettings(MouseButton mouseButton, double stepAngle, bool enabled, double sensitivity, rotationType rotationMode,
            rotationCenterType rotationCenter, Point3D center, bool showCenter)
        {
            MouseButton = mouseButton;
            Enabled = enabled;
            RotationMode = rotationMode;
        }
    }

    public class ZoomSettings
    {
        public MouseButton MouseButton { get; set; }

        /// <summary>
        /// Only the mouse button is kept in this stub; step factor, enabled, style and the other
        /// zoom options are ignored, unlike Eyeshot, which keeps them.
        /// </summary>
        public ZoomSettings(MouseButton mouseButton, int stepFactor, bool enabled, zoomStyleType style, bool reverse, double sensitivity,
            Color zoomWindowColor, Camera.perspectiveFitType perspectiveFitMode, bool acceleratedZoom, int zoomWindowLineWidth, bool inverted)
        {
            MouseButton = mouseButton;
        }
    }

    public class PanSettings
    {
        public MouseButton MouseButton { get; set; }

        /// <summary>
        /// stepFactor and enabled are ignored in this stub, unlike Eyeshot, which keeps them.
        /// </summary>
        public PanSettings(MouseButton mouseButton, int stepFactor, bool enabled)
        {
            MouseButton = mouseButton;
        }
    }

    public class NavigationSettings
    {
        /// <summary>
        /// The body is empty in this stub, so no argument is kept, unlike Eyeshot, whose navigation
        /// settings keep them.
        /// </summary>
        public NavigationSettings(Camera.navigationType mode, MouseButton mouseButton, Point3D min, Point3D max, double speed,
            double rotationSpeed, double acceleration) { }
    }

    public class OriginSymbol
    {
        public bool Visible { get; set; }
        public Font LabelFont { get; set; }

        public OriginSymbol(int size, originSymbolStyleType style, Color labelColor, Color textColor, Color arrowColorX, Color arrowColorY,
            Color colorX, Color colorY, Color colorZ, string labelX, string labelY, string labelZ, string label, bool lighting,
            Font labelFont, bool visible)
        {
            LabelFont = labelFont;
            Visible = visible;
        }
    }

    public class CoordinateSystemIcon
    {
        public Font LabelFont { get; set; }

        public CoordinateSystemIcon(Color labelColor, Color textColor, Color arrowColorX, Color arrowColorY, Color arrowColorZ, Color color,
            Color centerColor, string labelX, string labelY, string labelZ, string label, bool lighting,
            coordinateSystemPositionType position, int size, Font labelFont, bool visible)
        {
            LabelFont = labelFont;
        }
    }

    public class Legend
    {
        public Font TextFont { get; set; }
        public Font TitleFont { get; set; }

        public Legend(double min, double max, string title, string subtitle, System.Drawing.Point position, Size itemSize, bool isSlave,
            bool isContinuous, bool reversed, string formatString, Color backgroundColor, Color textColor, Color titleColor,
            Color[] colorTable, bool showBackground, bool visible) { }
    }

    public class ViewCubeIcon
    {
        public string FrontText { get; set; }
        public string BackText { get; set; }
        public string LeftText { get; set; }
        public string RightText { get; set; }
        public string TopText { get; set; }
        public string BottomText { get; set; }
        public char FrontRingLabel { get; set; }
        public char BackRingLabel { get; set; }
        public char LeftRingLabel { get; set; }
        public char RightRingLabel { get; set; }
        public Font Font { get; set; }
        public Quaternion InitialRotation { get; set; }

        public ViewCubeIcon(coordinateSystemPositionType position, bool showRing, Color highlightColor, bool showCompass,
            string frontText, string backText, string leftText, string rightText, string topText, string bottomText,
            Color frontColor, Color backColor, Color leftColor, Color rightColor, Color topColor, Color bottomColor,
            char frontRingLabel, char backRingLabel, char leftRingLabel, char rightRingLabel, bool lighting, Font font,
            Color textColor, Color ringColor, int size, bool visible, bool showFaceTexts, Image frontImage, Image backImage,
            Image leftImage, Image rightImage, Image topImage, Image bottomImage, bool useImages, Quaternion initialRotation,
            bool rotateToFaces)
        {
            FrontText = frontText;
            BackText = backText;
            LeftText = leftText;
            RightText = rightText;
            TopText = topText;
            BottomText = bottomText;
            FrontRingLabel = frontRingLabel;
            BackRingLabel = backRingLabel;
            LeftRingLabel = leftRingLabel;
            RightRingLabel = rightRingLabel;
            Font = font;
            InitialRotation = initialRotation;
        }
    }

    public class ButtonSettings
    {
        /// <summary>Side of a toolbar button in pixels.</summary>
        public int Size { get; }

        public ButtonSettings(int size, int padding, int spacing, Color highlightColor)
        {
            Size = size;
        }
    }

    public class ShortcutKeysSettings
    {
        public Keys[] Keys { get; }

        public ShortcutKeysSettings(params Keys[] keys)
        {
            Keys = keys;
        }
    }

    /// <summary>The progress indicator shown while the workspace does lengthy work.</summary>
    public class ProgressBar
    {
        public enum styleType
        {
            Circular
        }

        public ProgressBar(styleType style, int size, string text, Color textColor, Color backgroundColor, Color color,
            double lineWeightFactor, bool lighting, CancelToolBarButton cancelButton, bool visible, double minTime, double refreshTime,
            bool showText) { }
    }

    public class BackfaceSettings
    {
        public backfaceColorMethodType ColorMethod { get; set; }
        public Color Color { get; set; }

        public BackfaceSettings(backfaceColorMethodType colorMethod, Color color)
        {
            ColorMethod = colorMethod;
            Color = color;
        }
    }

    public class DisplayModeSettings
    {
        public bool ShowEdges { get; set; } = true;
    }

    public class DisplayModeSettingsShaded : DisplayModeSettings
    {
        public shadowType ShadowMode { get; set; }
        public silhouettesDrawingType SilhouettesDrawingMode { get; set; }
        public bool ShowInternalWires { get; set; }
        public float SilhouetteThickness { get; set; } = 1;
    }

    public class DisplayModeSettingsRendered : DisplayModeSettingsShaded
    {
        public bool PlanarReflections { get; set; }
        public bool EnvironmentMapping { get; set; }
        public realisticShadowQualityType RealisticShadowQuality { get; set; }
    }

    public class SelectionSettings
    {
        public Color ColorDynamic { get; set; } = Color.Yellow;
    }

    /// <summary>A plane that cuts the scene while it is being edited.</summary>
    public class ClippingPlane
    {
        public Plane Plane { get; set; } = new Plane(new Point3D(), new Vector3D(0, 0, 1));
        public bool Capping { get; set; }
        public bool Active { get; private set; }

        public void Edit() => Active = true;

        public void Cancel() => Active = false;
    }
}
