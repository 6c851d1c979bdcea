Imports DevExpress.XtraWaitForm

Partial Public Class bekleyici
    Inherits WaitForm

    ''' <summary>
    ''' BekleyiciMesaj is read only here, so it must be set before the form is created. Both texts
    ''' pass through Sabitler.Dil.Cevir.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        progressPanel1.AutoHeight = True
        progressPanel1.AutoHeight = True
        SetCaption(Sabitler.Dil.Cevir("LUTFENBEKLEYINIZ", False))
        SetDescription(Sabitler.Dil.Cevir(BekleyiciMesaj, False))
    End Sub
    ''' <summary>
    ''' Mirrors the text into progressPanel1, the control the user actually sees, after the base
    ''' call. SetDescription does the same.
    ''' </summary>
    Public Overrides Sub SetCaption(ByVal caption As String)
        MyBase.SetCaption(caption)
        progressPanel1.Caption = caption
    End Sub
    Public Overrides Sub SetDescription(ByVal description As String)
        MyBase.SetDescription(description)
        progressPanel1.Description = description
    End Sub
    ''' <summary>
    ''' Passes every command to the base unchanged; WaitFormCommand is not handled here.
    ''' </summary>
    Public Overrides Sub ProcessCommand(ByVal cmd As [Enum], ByVal arg As Object)
        MyBase.ProcessCommand(cmd, arg)
    End Sub

    Public Enum WaitFormCommand
        SomeCommandId
    End Enum
End Class
