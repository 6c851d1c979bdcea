' Makes the DevExpress dock manager build CustomDockPanel instances whenever it creates a panel,
' so every panel it creates gets the caption and border switches. The constructors only pass
' through to the base.
Imports DevExpress.XtraBars.Docking
Imports System.ComponentModel

Namespace PPOS
Public Class CustomDockManager
    Inherits DockManager
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal form As ContainerControl)
        MyBase.New(form)
    End Sub

    Public Sub New(ByVal container As IContainer)
        MyBase.New(container)
    End Sub

    Protected Overrides Function CreateDockPanel(ByVal dock As DockingStyle, ByVal createControlContainer As Boolean) As DockPanel
        Return New CustomDockPanel(createControlContainer, dock, Me)
    End Function
End Class
End Namespace
