// Stand-in for the devDept CAD library, written from its callers (023_CAD): the toolbars a viewport shows over
// its scene and their buttons. A click on a button toggles it (toggle buttons), raises its Click event and, for
// the navigation buttons, sets the workspace's action or view.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

namespace devDept.Eyeshot
{
    public class ToolBar
    {
        public enum positionType
        {
            HorizontalTopRight,
            HorizontalBottomCenter
        }

        public positionType Position { get; set; }
        public bool Visible { get; set; }
        public List<ToolBarButton> Buttons { get; }

        /// <summary>Where the toolbar sits in its workspace, as of the workspace's last layout.</summary>
        internal Rectangle Bounds { get; private set; }

        public ToolBar() : this(positionType.HorizontalTopRight, true, new ToolBarButton[0]) { }

        public ToolBar(positionType position, bool visible, ToolBarButton[] buttons)
        {
            Position = position;
            Visible = visible;
            Buttons = buttons.ToList();
        }

        /// <summary>Whether the visible toolbar covers the point (client coordinates).</summary>
        public bool Contains(System.Drawing.Point location) => Visible && Bounds.Contains(location);

        /// <summary>Places the toolbar and its visible buttons in a client area, buttons buttonSize pixels square.</summary>
        internal void Layout(Size client, int buttonSize)
        {
            var shown = Buttons.Where(b => b.Visible).ToList();
            var size = new Size(shown.Count * buttonSize, buttonSize);
            var origin = Position == positionType.HorizontalTopRight
                ? new System.Drawing.Point(client.Width - size.Width, 0)
                : new System.Drawing.Point((client.Width - size.Width) / 2, client.Height - size.Height);
            Bounds = new Rectangle(origin, size);
            for (int i = 0; i < shown.Count; i++)
                shown[i].Bounds = new Rectangle(origin.X + i * buttonSize, origin.Y, buttonSize, buttonSize);
        }

        internal ToolBarButton ButtonAt(System.Drawing.Point location) =>
            Contains(location) ? Buttons.FirstOrDefault(b => b.Visible && b.Bounds.Contains(location)) : null;
    }

    public class ToolBarButton
    {
        public enum styleType
        {
            PushButton,
            ToggleButton
        }

        public Image Image { get; set; }
        public string Name { get; set; }
        public string ToolTipText { get; set; }
        public styleType Style { get; set; }
        public bool Visible { get; set; }
        public bool Enabled { get; set; } = true;
        public bool Pushed { get; set; }

        internal Rectangle Bounds { get; set; }

        public event EventHandler Click;

        public ToolBarButton(Image image, string name, string toolTipText, styleType style, bool visible)
        {
            Image = image;
            Name = name;
            ToolTipText = toolTipText;
            Style = style;
            Visible = visible;
        }

        protected ToolBarButton(string name, styleType style, bool visible, bool enabled) : this(null, name, name, style, visible)
        {
            Enabled = enabled;
        }

        /// <summary>A click on the button in the workspace.</summary>
        internal void PerformClick(Workspace workspace)
        {
            if (!Enabled) return;
            if (Style == styleType.ToggleButton) Pushed = !Pushed;
            OnClick(workspace);
            Click?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>What the button does to the workspace besides raising Click.</summary>
        internal virtual void OnClick(Workspace workspace) { }
    }

    /// <summary>Navigation buttons: each sets its action while pushed (None when released).</summary>
    public abstract class ActionToolBarButton : ToolBarButton
    {
        private readonly actionType _action;

        protected ActionToolBarButton(actionType action, string name, styleType style, bool visible, bool enabled)
            : base(name, style, visible, enabled)
        {
            _action = action;
        }

        internal override void OnClick(Workspace workspace) => workspace.ActionMode = Pushed ? _action : actionType.None;
    }

    public class ZoomToolBarButton : ActionToolBarButton
    {
        public ZoomToolBarButton(string name, styleType style, bool visible, bool enabled) : base(actionType.Zoom, name, style, visible, enabled) { }
    }

    public class PanToolBarButton : ActionToolBarButton
    {
        public PanToolBarButton(string name, styleType style, bool visible, bool enabled) : base(actionType.Pan, name, style, visible, enabled) { }
    }

    public class RotateToolBarButton : ActionToolBarButton
    {
        public RotateToolBarButton(string name, styleType style, bool visible, bool enabled) : base(actionType.Rotate, name, style, visible, enabled) { }
    }

    public class ZoomWindowToolBarButton : ActionToolBarButton
    {
        public ZoomWindowToolBarButton(string name, styleType style, bool visible, bool enabled) : base(actionType.ZoomWindow, name, style, visible, enabled) { }
    }

    public class MagnifyingGlassToolBarButton : ActionToolBarButton
    {
        public MagnifyingGlassToolBarButton(string name, styleType style, bool visible, bool enabled) : base(actionType.MagnifyingGlass, name, style, visible, enabled) { }
    }

    /// <summary>Fits the whole scene in the viewport.</summary>
    public class ZoomFitToolBarButton : ToolBarButton
    {
        public ZoomFitToolBarButton(string name, styleType style, bool visible, bool enabled) : base(name, style, visible, enabled) { }

        internal override void OnClick(Workspace workspace)
        {
            workspace.ZoomFit();
            workspace.Invalidate();
        }
    }

    /// <summary>Goes back to the initial view and fits the scene.</summary>
    public class HomeToolBarButton : ToolBarButton
    {
        public HomeToolBarButton(string name, styleType style, bool visible, bool enabled) : base(name, style, visible, enabled) { }

        internal override void OnClick(Workspace workspace)
        {
            workspace.SetView(workspace.ActiveViewport.InitialView);
            workspace.ZoomFit();
            workspace.Invalidate();
        }
    }

    /// <summary>The cancel button of the progress bar.</summary>
    public class CancelToolBarButton : ToolBarButton
    {
        public CancelToolBarButton(string name, styleType style, bool visible, bool enabled) : base(name, style, visible, enabled) { }
    }
}
