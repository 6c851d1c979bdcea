' Dock panel with ShowCaption and ShowBorder switches, both true by default, which
' CustomDockLayout reads when laying out the panel.
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Docking.Helpers

Namespace PPOS
Public Class CustomDockPanel
    Inherits DockPanel
    Public Sub New()
        ' A parameterless panel floats, has no control container and no manager.
        Me.New(False, DockingStyle.Float, Nothing)
    End Sub


    Public Sub New(ByVal createControlContainer As Boolean, ByVal dock As DockingStyle, ByVal dockManager As DockManager)
        MyBase.New(createControlContainer, dock, dockManager)
        ' Replaces the base layout right after construction so that the switches take effect.
        DockLayout = New CustomDockLayout(dock, Me)
    End Sub

    Private _showCaption As Boolean = True
    Private _showBorder As Boolean = True


    Public Property ShowCaption() As Boolean
        Get
            Return _showCaption
        End Get
        Set(ByVal value As Boolean)
            ' Triggers a relayout only when the value actually changes.
            If Me._showCaption <> value Then
                Me._showCaption = value
                DockLayout.LayoutChanged()
            End If
        End Set
    End Property


    Public Property ShowBorder() As Boolean
        Get
            Return _showBorder
        End Get
        Set(ByVal value As Boolean)
            If Me._showBorder <> value Then
                Me._showBorder = value
                DockLayout.LayoutChanged()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns Nothing if the base layout is not a CustomDockLayout.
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
