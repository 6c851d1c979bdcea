''' <summary>
''' Written for Sabitler.Hata (declared in the left-out Sabitler.4.vb and joined into Sabitler.vb),
''' which no file of the repository defined: JiraIstekFrm hands it a request to record.
''' </summary>
Public Class HataClass
    ''' <summary>
    ''' Records a request typed on JiraIstekFrm (summary, description, issue type, attachment) in the
    ''' program's log, where support reads it.
    ''' </summary>
    Public Sub Jira(ozet As String, aciklama As String, tur As String, ek As String)
        Sabitler.GetLog(GetType(HataClass).ToString()).WriteLog(String.Format("{0} [{1}] {2} {3}", ozet, tur, aciklama, ek).Trim())
    End Sub
End Class
