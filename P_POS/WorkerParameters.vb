''' <summary>
''' What AnaFrm's WorkerGonder hands from DoWork to RunWorkerCompleted: whether the server answered,
''' whether unsent receipts are left and how many incoming depot transfers wait. The caller starts
''' the worker with a new, empty one and disposes it after the screen shows its values.
''' </summary>
Public Class WorkerParameters
    Implements IDisposable

    Public BaglantiVarmi As Boolean
    Public ServeraGonderilmemisFisVarmi As Boolean
    Public BekleyenGelenDepoFisiSayisi As Integer

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
