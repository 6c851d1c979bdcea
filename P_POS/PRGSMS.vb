''' <summary>
''' A question put to the user: the translation key of the text, the title key and the keys of
''' the yes/no buttons.
''' </summary>
Public Class Msgprm
    Public ReadOnly Mesaj As String
    Public ReadOnly Baslik As String
    Public ReadOnly Evet As String
    Public ReadOnly Hayir As String
    Public Sub New(mesaj As String, baslik As String, evet As String, hayir As String)
        Me.Mesaj = mesaj : Me.Baslik = baslik : Me.Evet = evet : Me.Hayir = hayir
    End Sub
End Class

''' <summary>
''' Asks a Msgprm question with SorMesajciFrm; EVET answers OK, HAYIR or closing answers Cancel.
''' Callable from any thread: the dialog is shown on the main form's thread.
''' </summary>
Public Module PRGSMS
    Public Function ShowDialog(prm As Msgprm) As DialogResult
        Dim main = If(Application.OpenForms.Count > 0, Application.OpenForms(0), Nothing)
        If main IsNot Nothing AndAlso main.InvokeRequired Then
            Return CType(main.Invoke(New Func(Of DialogResult)(Function() ShowDialog(prm))), DialogResult)
        End If
        Using frm As New SorMesajciFrm
            frm.MesajMetni = prm.Mesaj
            frm.MesajBasligi = prm.Baslik
            frm.HayirButonuVarmi = prm.Hayir IsNot Nothing
            Return frm.ShowDialog()
        End Using
    End Function
End Module
