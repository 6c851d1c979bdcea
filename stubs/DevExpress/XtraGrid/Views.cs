// Stand-in for further pieces of DevExpress.XtraGrid (DevExpress WinForms): the view registrators of a
// grid, the card (layout) view, the views' scroll bars, the empty-grid drawing event, the active
// filter and the group summaries.
using System;
using System.Collections;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid.Views.Base
{
    public class CustomDrawEventArgs : EventArgs
    {
        public CustomDrawEventArgs(Graphics graphics, Rectangle bounds) { Graphics = graphics; Bounds = bounds; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();
        public bool Handled { get; set; }
    }
    public delegate void CustomDrawEventHandler(object sender, CustomDrawEventArgs e);

    /// <summary>The view's filter; Clear removes it so every row shows again.</summary>
    public class ViewFilter
    {
        readonly ColumnView view;
        internal ViewFilter(ColumnView view) { this.view = view; }
        public void Clear() { view.ActiveFilterString = ""; }
        public bool IsEmpty { get { return string.IsNullOrEmpty(view.ActiveFilterString); } }
    }
}

namespace DevExpress.XtraGrid
{
    public class GridGroupSummaryItem
    {
        public DevExpress.Data.SummaryItemType SummaryType { get; set; }
        public string FieldName { get; set; } = "";
        public GridColumn ShowInGroupColumnFooter { get; set; }
        public string DisplayFormat { get; set; } = "";
    }

    /// <summary>Summaries of grouped rows (kept as settings: the grid draws no group rows).</summary>
    public class GridGroupSummaryItemCollection : CollectionBase
    {
        public GridGroupSummaryItem this[int index] { get { return (GridGroupSummaryItem)List[index]; } }
        public GridGroupSummaryItem Add(DevExpress.Data.SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter, string displayFormat)
        {
            var i = new GridGroupSummaryItem { SummaryType = summaryType, FieldName = fieldName, ShowInGroupColumnFooter = showInGroupColumnFooter, DisplayFormat = displayFormat ?? "" };
            List.Add(i);
            return i;
        }
        public GridGroupSummaryItem Add(DevExpress.Data.SummaryItemType summaryType, string fieldName) { return Add(summaryType, fieldName, null, ""); }
        public GridGroupSummaryItem Add(DevExpress.Data.SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter) { return Add(summaryType, fieldName, showInGroupColumnFooter, ""); }
    }
}

namespace DevExpress.XtraGrid.Registrator
{
    /// <summary>Knows one kind of view by name and makes views of it for a grid.</summary>
    public abstract class BaseInfoRegistrator
    {
        public abstract string ViewName { get; }
        public abstract BaseView CreateView(GridControl grid);
    }

    public class GridInfoRegistrator : BaseInfoRegistrator
    {
        public override string ViewName { get { return "GridView"; } }
        public override BaseView CreateView(GridControl grid) { return new DevExpress.XtraGrid.Views.Grid.GridView(grid); }
    }

    public class LayoutViewInfoRegistrator : BaseInfoRegistrator
    {
        public override string ViewName { get { return "LayoutView"; } }
        public override BaseView CreateView(GridControl grid) { return new DevExpress.XtraGrid.Views.Layout.LayoutView(grid); }
    }

    public class InfoCollection : CollectionBase
    {
        public BaseInfoRegistrator this[int index] { get { return (BaseInfoRegistrator)List[index]; } }
        /// <summary>The registrator of that view name; the one added last wins.</summary>
        public BaseInfoRegistrator this[string viewName]
        {
            get { for (int i = List.Count - 1; i >= 0; i--) if (((BaseInfoRegistrator)List[i]).ViewName == viewName) return (BaseInfoRegistrator)List[i]; return null; }
        }
        public int Add(BaseInfoRegistrator registrator) { return List.Add(registrator); }
    }
}

namespace DevExpress.XtraGrid.Views.Layout
{
    /// <summary>A view showing each record as a card; here the records are listed as the grid's rows.</summary>
    public class LayoutView : ColumnView
    {
        public LayoutView() { }
        public LayoutView(GridControl grid) { grid.MainView = this; }
        protected override string ViewName { get { return "LayoutView"; } }
    }
}

namespace DevExpress.XtraEditors
{
    public interface IScrollBar
    {
        int Minimum { get; set; }
        int Maximum { get; set; }
        int Value { get; set; }
        int LargeChange { get; set; }
        int SmallChange { get; set; }
    }
}

namespace DevExpress.XtraEditors.ViewInfo
{
    /// <summary>Sizes of a scroll bar's parts.</summary>
    public class ScrollBarViewInfo
    {
        public ScrollBarViewInfo(IScrollBar scrollBar) { ScrollBar = scrollBar; }
        public IScrollBar ScrollBar { get; }
        public virtual int ButtonWidth { get { return SystemInformation.VerticalScrollBarArrowHeight; } }
    }
}

namespace DevExpress.XtraGrid.Scrolling
{
    /// <summary>A view's scroll bars and their thickness.</summary>
    public class ScrollInfo
    {
        VCrkScrollBar vscroll;
        HCrkScrollBar hscroll;
        public ScrollInfo(BaseView view) { View = view; }
        public BaseView View { get; }
        public VCrkScrollBar VScroll { get { return vscroll ?? (vscroll = CreateVScroll()); } }
        public HCrkScrollBar HScroll { get { return hscroll ?? (hscroll = CreateHScroll()); } }
        protected virtual VCrkScrollBar CreateVScroll() { return new VCrkScrollBar(this); }
        protected virtual HCrkScrollBar CreateHScroll() { return new HCrkScrollBar(this); }
        public virtual int VScrollSize { get { return SystemInformation.VerticalScrollBarWidth; } }
        public virtual int HScrollSize { get { return SystemInformation.HorizontalScrollBarHeight; } }
    }

    /// <summary>
    /// This is a standard Windows Forms scroll bar sized by system metrics. DevExpress draws its
    /// grid scroll bars as skinned controls that follow the look and feel.
    /// </summary>
    public class VCrkScrollBar : VScrollBar, DevExpress.XtraEditors.IScrollBar
    {
        DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo viewInfo;
        public VCrkScrollBar(ScrollInfo scrollInfo) { ScrollInfo = scrollInfo; Width = scrollInfo.VScrollSize; }
        public ScrollInfo ScrollInfo { get; }
        public DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo ViewInfo { get { return viewInfo ?? (viewInfo = CreateScrollBarViewInfo()); } }
        protected virtual DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo CreateScrollBarViewInfo() { return new DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo(this); }
    }

    public class HCrkScrollBar : HScrollBar, DevExpress.XtraEditors.IScrollBar
    {
        DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo viewInfo;
        public HCrkScrollBar(ScrollInfo scrollInfo) { ScrollInfo = scrollInfo; Height = scrollInfo.HScrollSize; }
        public ScrollInfo ScrollInfo { get; }
        public DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo ViewInfo { get { return viewInfo ?? (viewInfo = CreateScrollBarViewInfo()); } }
        protected virtual DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo CreateScrollBarViewInfo() { return new DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo(this); }
    }
}
