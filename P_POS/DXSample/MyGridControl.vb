' Swaps the grid's standard grid and layout views for subclasses with wider scroll bars and larger
' arrow buttons. MyGridControl registers two registrators, and each one creates its view when the
' grid asks for a view by that registrator's name. Each view's CreateScrollInfo returns a
' MyScrollInfo. That object builds the vertical and horizontal bars, and both bars create a
' MyScrollBarViewinfo that widens the arrow buttons. The registrator and its view read the same
' name constant, so renaming it through the constant keeps the grid's name lookup matched.
Namespace DXSample

    Public Class MyGridControl
        Inherits DevExpress.XtraGrid.GridControl
        Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
        ' joined from DXSample/DXSample.vb (left-out copy): set by Language once captions are applied
        Public DilUygulandi As Boolean = False
        ''' <summary>
        ''' The base call runs first so the stock views stay available, and the two additions make
        ''' the custom view names resolvable by this grid.
        ''' </summary>
        Protected Overrides Sub RegisterAvailableViewsCore(ByVal collection As DevExpress.XtraGrid.Registrator.InfoCollection)
            MyBase.RegisterAvailableViewsCore(collection)
            collection.Add(New MyGridViewInfoRegistrator())
            collection.Add(New MyLayoutViewInfoRegistrator())
        End Sub
    End Class

    Public Class MyGridView
        Inherits DevExpress.XtraGrid.Views.Grid.GridView

        ''' <summary>
        ''' ViewName and MyGridViewInfoRegistrator both return this constant, which is how the grid
        ''' pairs a view of this name with the registrator that builds it.
        ''' </summary>
        Friend Const MyGridViewName As String = "MyGridView"

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal grid As DevExpress.XtraGrid.GridControl)
            MyBase.New(grid)
        End Sub
        Protected Overrides ReadOnly Property ViewName() As String
            Get
                Return MyGridViewName
            End Get
        End Property
        ''' <summary>
        ''' Replacing the scroll info here is what routes this view to the custom scroll bars.
        ''' </summary>
        Protected Overrides Function CreateScrollInfo() As DevExpress.XtraGrid.Scrolling.ScrollInfo
            Return New MyScrollInfo(Me)
        End Function

    End Class

    Public Class MyGridViewInfoRegistrator
        Inherits DevExpress.XtraGrid.Registrator.GridInfoRegistrator
        Public Sub New()
            MyBase.New()
        End Sub
        Public Overrides ReadOnly Property ViewName() As String
            Get
                Return MyGridView.MyGridViewName
            End Get

        End Property
        ''' <summary>
        ''' The grid calls this whenever it needs a view registered under MyGridView's name, and the
        ''' grid is handed to the view's constructor.
        ''' </summary>
        Public Overrides Function CreateView(ByVal grid As DevExpress.XtraGrid.GridControl) As DevExpress.XtraGrid.Views.Base.BaseView
            Return New MyGridView(grid)
        End Function


    End Class

    Public Class MyLayoutView
        Inherits DevExpress.XtraGrid.Views.Layout.LayoutView

        Friend Const MyLayoutViewName As String = "MyLayoutView"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal grid As DevExpress.XtraGrid.GridControl)
            MyBase.New(grid)
        End Sub
        Protected Overrides ReadOnly Property ViewName() As String
            Get
                Return MyLayoutViewName
            End Get
        End Property
        ''' <summary>
        ''' The layout view gets the same scroll info as the grid view, so both view kinds share the
        ''' enlarged scroll bars.
        ''' </summary>
        Protected Overrides Function CreateScrollInfo() As DevExpress.XtraGrid.Scrolling.ScrollInfo
            Return New MyScrollInfo(Me)
        End Function

    End Class

    Public Class MyLayoutViewInfoRegistrator
        Inherits DevExpress.XtraGrid.Registrator.LayoutViewInfoRegistrator

        Public Sub New()
            MyBase.New()
        End Sub
        Public Overrides ReadOnly Property ViewName() As String
            Get
                Return MyLayoutView.MyLayoutViewName
            End Get

        End Property
        Public Overrides Function CreateView(ByVal grid As DevExpress.XtraGrid.GridControl) As DevExpress.XtraGrid.Views.Base.BaseView
            Return New MyLayoutView(grid)
        End Function
    End Class

    Public Class MyScrollInfo
        Inherits DevExpress.XtraGrid.Scrolling.ScrollInfo

        Public Sub New(ByVal view As DevExpress.XtraGrid.Views.Base.BaseView)
            MyBase.New(view)
        End Sub
        ''' <summary>
        ''' Both bars are built with this ScrollInfo as owner, and each one then supplies its own
        ''' view info for button sizing.
        ''' </summary>
        Protected Overrides Function CreateVScroll() As DevExpress.XtraGrid.Scrolling.VCrkScrollBar
            Return New MyVCrkScrollBar(Me)
        End Function
        Protected Overrides Function CreateHScroll() As DevExpress.XtraGrid.Scrolling.HCrkScrollBar
            Return New MyHCrkScrollBar(Me)
        End Function
        ''' <summary>
        ''' The width scales the system scroll bar width by 2.5 and CInt rounds half to even, so a
        ''' 17-pixel system width gives 42.5, which becomes 42.
        ''' </summary>
        Public Overrides ReadOnly Property VScrollSize() As Integer
            Get
                Return CInt(SystemInformation.VerticalScrollBarWidth * 2.5)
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
        ''' <summary>
        ''' Both the vertical and horizontal bars create this view info, so both get buttons twice
        ''' the system arrow height; a 17-pixel arrow height gives 34.
        ''' </summary>
        Public Overrides ReadOnly Property ButtonWidth() As Integer
            Get
                Return 2 * SystemInformation.VerticalScrollBarArrowHeight
            End Get
        End Property
    End Class
End Namespace
