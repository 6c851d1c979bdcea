Namespace DXSample
''' <summary>
''' Registers the two custom views so the grid can create them by name.
''' </summary>
Public Class MyGridControl
    Inherits DevExpress.XtraGrid.GridControl
    Public DilUygulandi As Boolean = False
    Protected Overrides Sub RegisterAvailableViewsCore(collection As DevExpress.XtraGrid.Registrator.InfoCollection)
        ' The base call comes first so the standard views stay available.
        MyBase.RegisterAvailableViewsCore(collection)
        collection.Add(New MyGridViewInfoRegistrator())
        collection.Add(New MyLayoutViewInfoRegistrator())
    End Sub

End Class
''' <summary>
''' Same as GridView except that it uses the scroll info that gives wider bars.
''' </summary>
Public Class MyGridView
    Inherits DevExpress.XtraGrid.Views.Grid.GridView

    Public Sub New()
    End Sub

    Public Sub New(ByVal grid As DevExpress.XtraGrid.GridControl)
        MyBase.New(grid)
    End Sub

    ''' <summary>
    ''' Must equal the ViewName returned by MyGridViewInfoRegistrator, because the grid pairs a view
    ''' with its registrator by this name; change both together.
    ''' </summary>
    Friend Const MyGridViewName As String = "MyGridView"

    Protected Overrides ReadOnly Property ViewName() As String
        Get
            Return MyGridViewName
        End Get
    End Property

    ''' <summary>
    ''' The view creates MyScrollInfo, which creates the custom bars, which create
    ''' MyScrollBarViewinfo, where the larger sizes come from.
    ''' </summary>
    Protected Overrides Function CreateScrollInfo() As DevExpress.XtraGrid.Scrolling.ScrollInfo
        Return New MyScrollInfo(Me)
    End Function
End Class

Public Class MyGridViewInfoRegistrator
    Inherits DevExpress.XtraGrid.Registrator.GridInfoRegistrator

#Region "GridInfoRegistrator"
    Public Overrides ReadOnly Property ViewName() As String
        Get
            Return "MyGridView"
        End Get
    End Property

    ''' <summary>
    ''' The grid calls this when a view with the name "MyGridView" is needed.
    ''' </summary>
    Public Overrides Function CreateView(ByVal grid As DevExpress.XtraGrid.GridControl) As DevExpress.XtraGrid.Views.Base.BaseView
        Return New MyGridView(grid)
    End Function
#End Region
End Class

''' <summary>
''' Uses the same wider scrolling as MyGridView.
''' </summary>
Public Class MyLayoutView
    Inherits DevExpress.XtraGrid.Views.Layout.LayoutView

    Public Sub New()
    End Sub

    Public Sub New(ByVal grid As DevExpress.XtraGrid.GridControl)
        MyBase.New(grid)
    End Sub

    ''' <summary>
    ''' Must equal the ViewName returned by MyLayoutViewInfoRegistrator.
    ''' </summary>
    Friend Const MyLayoutViewName As String = "MyLayoutView"

    Protected Overrides ReadOnly Property ViewName() As String
        Get
            Return MyLayoutViewName
        End Get
    End Property

    Protected Overrides Function CreateScrollInfo() As DevExpress.XtraGrid.Scrolling.ScrollInfo
        Return New MyScrollInfo(Me)
    End Function
End Class

Public Class MyLayoutViewInfoRegistrator
    Inherits DevExpress.XtraGrid.Registrator.LayoutViewInfoRegistrator

#Region "LayoutViewInfoRegistrator"
    Public Overrides ReadOnly Property ViewName() As String
        Get
            Return "MyLayoutView"
        End Get
    End Property

    Public Overrides Function CreateView(ByVal grid As DevExpress.XtraGrid.GridControl) As DevExpress.XtraGrid.Views.Base.BaseView
        Return New MyLayoutView(grid)
    End Function
#End Region
End Class

''' <summary>
''' Shared by both views. It makes the vertical bar wider and gives both bars larger buttons; the
''' horizontal bar height is not changed.
''' </summary>
Public Class MyScrollInfo
    Inherits DevExpress.XtraGrid.Scrolling.ScrollInfo

    Public Sub New(ByVal view As DevExpress.XtraGrid.Views.Base.BaseView)
        MyBase.New(view)

    End Sub

    Protected Overrides Function CreateVScroll() As DevExpress.XtraGrid.Scrolling.VCrkScrollBar
        Return New MyVCrkScrollBar(Me)
    End Function

    Protected Overrides Function CreateHScroll() As DevExpress.XtraGrid.Scrolling.HCrkScrollBar
        Return New MyHCrkScrollBar(Me)
    End Function

    Public Overrides ReadOnly Property VScrollSize() As Integer
        Get
            ' The system width times 2.5, with CInt rounding halves to even; for example 17 px
            ' gives 42.5, which becomes 42.
            Return CInt(System.Windows.Forms.SystemInformation.VerticalScrollBarWidth * 2.5)
        End Get
    End Property
End Class

Public Class MyVCrkScrollBar
    Inherits DevExpress.XtraGrid.Scrolling.VCrkScrollBar

    Public Sub New(ByVal scrollInfo As DevExpress.XtraGrid.Scrolling.ScrollInfo)
        MyBase.New(scrollInfo)

    End Sub

    Protected Overrides Function CreateScrollBarViewInfo() As DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo
        Return New MyScrollBarViewinfo(Me)
    End Function
End Class

Public Class MyHCrkScrollBar
    Inherits DevExpress.XtraGrid.Scrolling.HCrkScrollBar

    Public Sub New(ByVal scrollInfo As DevExpress.XtraGrid.Scrolling.ScrollInfo)
        MyBase.New(scrollInfo)

    End Sub

    Protected Overrides Function CreateScrollBarViewInfo() As DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo
        Return New MyScrollBarViewinfo(Me)
    End Function
End Class

Public Class MyScrollBarViewinfo
    Inherits DevExpress.XtraEditors.ViewInfo.ScrollBarViewInfo

    Public Sub New(ByVal scrollBar As DevExpress.XtraEditors.IScrollBar)
        MyBase.New(scrollBar)
    End Sub

    Public Overrides ReadOnly Property ButtonWidth() As Integer
        Get
            ' Twice the system arrow height; for example 17 px gives 34.
            Return System.Windows.Forms.SystemInformation.VerticalScrollBarArrowHeight * 2
        End Get
    End Property
End Class
End Namespace
