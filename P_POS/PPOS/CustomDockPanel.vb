' Dock panel with ShowCaption and ShowBorder switches, both on by default. The constructor
' installs a CustomDockLayout, which reads these switches when deciding what to draw. Changing
' either switch calls the layout's LayoutChanged so the panel is redrawn, and assigning the
' current value again does nothing.
Imports DevExpress.XtraBars.Docking

Namespace Global.QUALALIA
Public Class CustomDockPanel
    Inherits DockPanel
    Public Sub New()
        Me.New(False, DockingStyle.Float, Nothing)
    End Sub
    Public Sub New(ByVal createControlContainer As Boolean, ByVal dock As DockingStyle, ByVal dockManager As DockManager)
        MyBase.New(createControlContainer, dock, dockManager)
        ' Replaces the base layout so HasCaption and HasBorder consult this panel's switches.
        Me.DockLayout = New CustomDockLayout(dock, Me)
    End Sub
    Private _showCaption As Boolean = True
    Public Property ShowCaption() As Boolean
        Get
            Return _showCaption
        End Get
        Set(ByVal value As Boolean)
            If _showCaption <> value Then
                _showCaption = value
                DockLayout.LayoutChanged()
            End If
        End Set
    End Property

    Private _showBorder As Boolean = True
    Public Property ShowBorder() As Boolean
        Get
            Return _showBorder
        End Get
        Set(ByVal value As Boolean)
            If _showBorder <> value Then
                _showBorder = value
                DockLayout.LayoutChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Private cast of the base layout used by the setters. It returns Nothing if the base layout
    ''' is not a CustomDockLayout.
    ''' </summary>
    Private Shadows Property DockLayout() As CustomDockLayout
        Get
            Return TryCast(MyBase.DockLayout, CustomDockLayout)
        End Get
        Set(ByVal value As CustomDockLayout)
            MyBase.DockLayout = value
        End Set
    End Property
End Class
End Namespace
