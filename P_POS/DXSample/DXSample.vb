' Extends a DevExpress grid so that its grid and layout views use wider scroll bars. MyGridControl
' adds two registrators to the grid's view registry, and each registrator's CreateView builds the
' matching view. Each view's CreateScrollInfo returns a MyScrollInfo, which creates vertical and
' horizontal bars whose view info reports a wider arrow button. MyScrollInfo also reports a larger
' vertical bar size. Control, view, scroll bar and drawing info are linked only through these
' factory overrides.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Registrator
Imports DevExpress.XtraGrid.Scrolling
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports System.Windows.Forms

Namespace DXSample

Public Class MyGridControl
    Inherits GridControl
    Public DilUygulandi As Boolean = False
	Protected Overrides Sub RegisterAvailableViewsCore(ByVal collection As InfoCollection)
		' The base registrations are kept first, so the standard views stay available alongside
		' the two custom ones.
		MyBase.RegisterAvailableViewsCore(collection)
		collection.Add(New MyGridViewInfoRegistrator())
		collection.Add(New MyLayoutViewInfoRegistrator())
	End Sub
End Class

Public Class MyGridView
	Inherits GridView
	''' <summary>
	''' The registrator returns this same constant, so the view's name and its registered name
	''' always match.
	''' </summary>
	Friend Const MyGridViewName As String = "MyGridView"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal grid As GridControl)
		MyBase.New(grid)
	End Sub
	Protected Overrides ReadOnly Property ViewName() As String
		Get
			Return MyGridViewName
		End Get
	End Property
	Protected Overrides Function CreateScrollInfo() As ScrollInfo
		Return New MyScrollInfo(Me)
	End Function
End Class

Public Class MyGridViewInfoRegistrator
	Inherits GridInfoRegistrator
	Public Overrides ReadOnly Property ViewName() As String
		Get
			Return MyGridView.MyGridViewName
		End Get
	End Property
	Public Overrides Function CreateView(ByVal grid As GridControl) As BaseView
		Return New MyGridView(TryCast(grid, GridControl))
	End Function
End Class

Public Class MyLayoutView
	Inherits LayoutView
	Friend Const MyLayoutViewName As String = "MyLayoutView"
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal grid As GridControl)
		MyBase.New(grid)
	End Sub
	Protected Overrides ReadOnly Property ViewName() As String
		Get
			Return MyLayoutViewName
		End Get
	End Property
	Protected Overrides Function CreateScrollInfo() As ScrollInfo
		Return New MyScrollInfo(Me)
	End Function
End Class

Public Class MyLayoutViewInfoRegistrator
	Inherits LayoutViewInfoRegistrator
	Public Overrides ReadOnly Property ViewName() As String
		Get
			Return MyLayoutView.MyLayoutViewName
		End Get
	End Property
	Public Overrides Function CreateView(ByVal grid As GridControl) As BaseView
		Return New MyLayoutView(TryCast(grid, GridControl))
	End Function
End Class

Public Class MyScrollInfo
	Inherits ScrollInfo
	Public Sub New(ByVal view As BaseView)
		MyBase.New(view)
	End Sub
	Protected Overrides Function CreateVScroll() As VCrkScrollBar
		Return New MyVCrkScrollBar(Me)
	End Function
    Protected Overrides Function CreateHScroll() As HCrkScrollBar
		Return New MyHCrkScrollBar(Me)
	End Function
    Public Overrides ReadOnly Property VScrollSize As Integer
		Get
            ' Example: with a system bar width of 17, 17 × 2.5 = 42.5, and CInt rounds half to
            ' even, giving 42 pixels.
            Return CInt(1.0F * SystemInformation.VerticalScrollBarWidth * 2.5)
		End Get
	End Property
End Class

Public Class MyVCrkScrollBar
	Inherits VCrkScrollBar
    Public Sub New(ByVal scrollInfo As ScrollInfo)
		MyBase.New(scrollInfo)
	End Sub
	Protected Overrides Function CreateScrollBarViewInfo() As ScrollBarViewInfo
		Return New MyScrollBarViewinfo(Me)
	End Function
End Class

Public Class MyHCrkScrollBar
	Inherits HCrkScrollBar
    Public Sub New(ByVal scrollInfo As ScrollInfo)
		MyBase.New(scrollInfo)
	End Sub
    Protected Overrides Function CreateScrollBarViewInfo() As ScrollBarViewInfo
		Return New MyScrollBarViewinfo(Me)
	End Function
End Class

Public Class MyScrollBarViewinfo
	Inherits ScrollBarViewInfo
    Public Sub New(ByVal scrollBar As IScrollBar)
		MyBase.New(scrollBar)
	End Sub
    Public Overrides ReadOnly Property ButtonWidth As Integer
		Get
            ' This is twice the system arrow height, so an arrow height of 17 gives 34-pixel
            ' buttons. The vertical and horizontal bars both use this view info.
            Return SystemInformation.VerticalScrollBarArrowHeight * 2

		End Get
	End Property
End Class
End Namespace
