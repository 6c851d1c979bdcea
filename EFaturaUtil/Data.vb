''' <summary>
''' The data part of a send-document answer (SendBelgeResult.data): the number the document got
''' and its ETTN (the UUID of the e-invoice).
''' </summary>
Public Class Data
    Public Property docNo As String
    Public Property invoiceETTN As String
End Class
