' Dock layout that lets a CustomDockPanel hide its caption and border. Each panel flag is ANDed
' with the base result, so a flag can hide a part but never show one the base layout would not.
' Panels of other types keep the base behaviour.
Imports DevExpress.XtraBars.Docking.Helpers

Namespace PPOS
Public Class CustomDockLayout
    Inherits DockLayout
    Public Sub New(ByVal dock As DevExpress.XtraBars.Docking.DockingStyle, ByVal panel As DevExpress.XtraBars.Docking.DockPanel)
        MyBase.New(dock, panel)
    End Sub


    Public Sub New(ByVal dock As DevExpress.XtraBars.Docking.DockingStyle, ByVal size As Size, ByVal panel As DevExpress.XtraBars.Docking.DockPanel)
        MyBase.New(dock, size, panel)
    End Sub


    Protected Overrides ReadOnly Property HasCaption() As Boolean
        Get
            Dim p As CustomDockPanel = TryCast(Panel, CustomDockPanel)
            If p IsNot Nothing Then
                Return p.ShowCaption AndAlso MyBase.HasCaption
            End If
            Return MyBase.HasCaption
        End Get
    End Property


    Protected Overrides ReadOnly Property HasBorder() As Boolean
        Get
            Dim p As CustomDockPanel = TryCast(Panel, CustomDockPanel)
            If p IsNot Nothing Then
                Return p.ShowBorder AndAlso MyBase.HasBorder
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


    ''' <summary>
    ''' Exposed so CustomDockPanel can request a relayout after one of its flags changes.
    ''' </summary>
    Friend Overloads Sub LayoutChanged()
        MyBase.LayoutChanged()
    End Sub
End Class


End Namespace
