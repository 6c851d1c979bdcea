' Extends the DevExpress dock layout so a CustomDockPanel can hide its caption and border. Each
' switch can only turn off what the base layout would already show, and panels of other types keep
' the base behaviour. LayoutChanged is exposed as Friend so CustomDockPanel can request a relayout
' when a switch changes.
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Docking.Helpers
Imports System.Drawing
Imports System.Windows.Forms

Namespace PPOS
Public Class CustomDockLayout
    Inherits DockLayout
    Sub New(ByVal dock As DockingStyle, ByVal panel As DockPanel)
        MyBase.New(dock, panel)
    End Sub

    Sub New(ByVal dock As DockingStyle, ByVal size As Size, ByVal panel As DockPanel)
        MyBase.New(dock, size, panel)
    End Sub

    Protected Overrides ReadOnly Property HasCaption() As Boolean
        Get
            Dim pnl As CustomDockPanel = TryCast(Panel, CustomDockPanel)
            If pnl IsNot Nothing Then
                Return pnl.ShowCaption AndAlso MyBase.HasCaption
            End If

            Return MyBase.HasCaption
        End Get
    End Property
    Protected Overrides ReadOnly Property HasBorder() As Boolean
        Get
            Dim pnl As CustomDockPanel = TryCast(Panel, CustomDockPanel)
            If pnl IsNot Nothing Then
                Return pnl.ShowBorder AndAlso MyBase.HasBorder
            End If

            Return MyBase.HasBorder
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the owning manager is not a CustomDockManager.
    ''' </summary>
    Public Shadows ReadOnly Property DockManager() As CustomDockManager
        Get
            Return TryCast(MyBase.DockManager, CustomDockManager)
        End Get
    End Property

    Friend Shadows Sub LayoutChanged()
        MyBase.LayoutChanged()
    End Sub
End Class
End Namespace
