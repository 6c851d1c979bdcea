Imports DevExpress.XtraBars.Docking
Namespace Global.QUALALIA
Public Class CustomDockManager
    Inherits DockManager

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal form As System.Windows.Forms.ContainerControl)
        MyBase.New(form)
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
    End Sub

    ''' <summary>
    ''' Every panel this manager creates is a CustomDockPanel, so each one carries the ShowCaption
    ''' and ShowBorder flags that CustomDockLayout reads.
    ''' </summary>
    Protected Overrides Function CreateDockPanel(ByVal dock As DockingStyle, ByVal createControlContainer As Boolean) As DockPanel
        Return New CustomDockPanel(createControlContainer, dock, Me)
    End Function
End Class
End Namespace
