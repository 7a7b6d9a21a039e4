/*
 * Describes a host that owns a viewport list and exposes its layout mode, active viewport, size,
 * dock style and progress bar, supports redrawing and recalculating, and lets callers subscribe
 * parameterless ViewportAction callbacks to layout and resize changes.
 */
using System;
using System.Drawing.Design;


using System.Windows.Forms;


using devDept.Eyeshot;

#region IViewportHost
internal interface IViewportHost
{
    void Invalidate();

    void Recalculate();

    void AddLayoutChangedHandler(ViewportAction handler);

    void RemoveLayoutChangedHandler(ViewportAction handler);

    void AddResizedHandler(ViewportAction handler);

    void RemoveResizedHandler(ViewportAction handler);

    ViewportList Viewports { get; set; }

    void UpdateViewportsSizeAndLocation();

    void RefreshLayout();

    void SetLayoutLocked(bool locked);

    void ResetViewports();

    DockStyle Dock { get; set; }

    viewportLayoutType LayoutMode { get; set; }

    viewportLayoutType GetLayoutMode();

    Viewport ActiveViewport { get; }

    int ActiveViewportIndex { get; set; }

    devDept.Eyeshot.ProgressBar ProgressBar { get; set; }

    System.Drawing.Size Size { get; set; }

    event EventHandler SizeChanged;
}
#endregion

/// <summary>
/// Callback with no arguments and no result, the type taken by the layout and resize handler
/// methods.
/// </summary>
internal delegate void ViewportAction();
