Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Docking.Helpers
Namespace Global.QUALALIA
Public Class CustomDockLayout
    Inherits DockLayout

    Public Sub New(ByVal dock As DockingStyle, ByVal panel As DockPanel)
        MyBase.New(dock, panel)
    End Sub

    Public Sub New(ByVal dock As DockingStyle, ByVal size As Size, ByVal panel As DockPanel)
        MyBase.New(dock, size, panel)
    End Sub

    ''' <summary>
    ''' A caption is shown only when both the panel's ShowCaption and the base layout allow it.
    ''' Panels that are not CustomDockPanel keep the base behavior.
    ''' </summary>
    Protected Overrides ReadOnly Property HasCaption As Boolean
        Get
            Dim customPanel As CustomDockPanel = TryCast(MyBase.Panel, CustomDockPanel)
            If customPanel IsNot Nothing Then
                Return customPanel.ShowCaption AndAlso MyBase.HasCaption
            End If

            Return MyBase.HasCaption
        End Get
    End Property

    ''' <summary>
    ''' Same rule for borders: both the panel's ShowBorder and the base must allow one.
    ''' </summary>
    Protected Overrides ReadOnly Property HasBorder As Boolean
        Get
            Dim customPanel As CustomDockPanel = TryCast(MyBase.Panel, CustomDockPanel)
            If customPanel IsNot Nothing Then
                Return customPanel.ShowBorder AndAlso MyBase.HasBorder
            End If

            Return MyBase.HasBorder
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the owning manager is not a CustomDockManager.
    ''' </summary>
    Public ReadOnly Property DockManager As CustomDockManager
        Get
            Return TryCast(MyBase.DockManager, CustomDockManager)
        End Get
    End Property

    ''' <summary>
    ''' Exposes the protected base LayoutChanged to code in the same assembly.
    ''' </summary>
    Friend Overloads Sub LayoutChanged()
        MyBase.LayoutChanged()
    End Sub
End Class
End Namespace
