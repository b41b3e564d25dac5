// Stand-in for ARMSoft FlexibleTreeView, written from this program's calls: the enums and option
// objects the race manager and event wizard designers set. The options are kept; the tree draws
// with row selection whatever they say.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace ARMSoft.FlexibleTreeView
{
    /// <summary>
    /// Each enum holds just the member or flags the designers set, and the option classes are plain
    /// property bags whose nested option objects are created once and exposed read-only.
    /// </summary>
    public enum eVisualTheme { eXP, eWindows, Office2003 }
    [Flags] public enum eBorder { Top = 1, Right = 2, Bottom = 4, Left = 8 }
    public enum eImageLayout { Stretch }
    public enum eColumnImageAlign { Left }
    public enum eStringTrimming { EllipsisCharacter }
    public enum eDragAutoExpandMode { Enabled }
    public enum eNodeExpansionMode { Enabled }
    public enum eNodeControlFilterMode { None }
    public enum eNodeHighlightMode { RowSelection }
    public enum eHoverStyle { PartialRow }
    public enum eNodeSelectionMode { None }
    public enum eTooltipPosition { Normal }
    public enum eTooltipSourceOrder { PreferColumnToolTipThenNodeToolTip }
    // Manual: editing starts on a double-click in the cell, F2 or EditHotKey.
    public enum eEditStartMode { Manual }
    public enum eTextWrapMode { None }

    public class ImageOptions
    {
        public ContentAlignment Align { get; set; }
        public eImageLayout Layout { get; set; }
    }

    public class BackgroundOptions
    {
        public ImageOptions Wallpaper { get; } = new ImageOptions();
        public ImageOptions Watermark { get; } = new ImageOptions();
    }

    public class DragDropOptions
    {
        public bool AllowDrag { get; set; }
        public bool AllowDrop { get; set; }
        public eDragAutoExpandMode AutoExpandMode { get; set; }
        public bool AutoMoveNodes { get; set; }
        public double DragContentOpacity { get; set; }
    }

    public class NodeOptions
    {
        public eNodeExpansionMode AutoCollapseMode { get; set; }
        public eNodeExpansionMode AutoExpandMode { get; set; }
        public DashStyle LineStyle { get; set; }
    }

    public class NodeControlOptions
    {
        public eNodeControlFilterMode NodeControlFilterMode { get; set; }
    }

    public class SelectionOptions
    {
        public eNodeHighlightMode HighlightMode { get; set; }
        public eHoverStyle HoverStyle { get; set; }
        public eNodeSelectionMode SelectionMode { get; set; }
    }

    public class TreeOptions
    {
        public NodeOptions Node { get; } = new NodeOptions();
        public NodeControlOptions NodeControl { get; } = new NodeControlOptions();
        public SelectionOptions Selection { get; } = new SelectionOptions();
    }

    public class TooltipOptions
    {
        public eTooltipPosition Position { get; set; }
        public eTooltipSourceOrder SourceOrder { get; set; }
    }

    public class TextFormat
    {
        public string FormatText { get; set; } = "";
    }
}
