Imports System.IO
Imports System.Text

''' <summary>
''' Singleton that appends error entries to text files under the Log folder; GetInstance builds the
''' one instance inside a lock, so concurrent first calls still create only one.
''' </summary>
Public Class LogFile

    Private Sub New()
    End Sub

    Private Shared _instance As LogFile
    Private Shared ReadOnly Lock As New Object()

    Public Shared ReadOnly Property GetInstance As LogFile
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New LogFile()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Writes the message, up to two levels of inner exception messages, the time, nerden and
    ''' KullaniciAdi. Under On Error Resume Next, errors here or inside WriteToFile are skipped, so
    ''' it always returns False.
    ''' </summary>
    Public Function Log(ex As Exception, Optional nerden As String = "") As Boolean
        On Error Resume Next
        Dim msgText As New StringBuilder
        msgText.Append("Message: " & ex.Message)
        If Not IsNothing(ex.InnerException) Then
            msgText.Append(vbNewLine)
            msgText.Append("InnerException: " & ex.InnerException.Message)
            If Not IsNothing(ex.InnerException.InnerException) Then
                msgText.Append(vbNewLine)
                msgText.Append("InnerException.InnerException: " & ex.InnerException.InnerException.Message)
            End If
        End If

        msgText.Append(vbNewLine)
        msgText.Append("Zaman : " & Date.Now)
        msgText.Append(vbNewLine)
        msgText.Append("Yer   : " & nerden)
        msgText.Append(vbNewLine)
        msgText.Append("KullaniciAdi : " & KullaniciAdi)
        WriteToFile(msgText)
        Err.Clear()
        Return False
    End Function

    ''' <summary>
    ''' Builds the same kind of entry from a message string, with the fields in another order and
    ''' KullaniciAdi written without its label.
    ''' </summary>
    Public Function Log(ByRef hatan As String, Optional nerden As String = "") As Boolean
        On Error Resume Next
        Dim msgText As New StringBuilder
        msgText.Append("Message: " & hatan & vbNewLine & "Yer   : " & nerden & vbNewLine & "Zaman : " & Date.Now & vbNewLine & KullaniciAdi)
        WriteToFile(msgText)
        Return False
    End Function

    Private Sub WriteToFile(ByVal msg As StringBuilder)
        If Not Directory.Exists(Util.GetPath("Log\")) Then
            Directory.CreateDirectory(Util.GetPath("Log\"))
        End If
        ' The name joins ErrorFileHarfi with the current date as converted by Conv, so different
        ' errorFileName values passed to SetConfig give separate log files.
        Dim msgFile As String = Util.GetPath("Log\" & ErrorFileHarfi & Conv.CDateToString_(Date.Now.ToShortDateString) & ".txt")
        ' Append mode creates the file when it is missing; the line of equals signs ends each
        ' entry.
        Using aStream As New FileStream(msgFile, FileMode.Append, FileAccess.Write)
            Using sw As New StreamWriter(aStream)
                sw.Write(msg.ToString)
                sw.Write("================================================" & vbNewLine)
            End Using
        End Using
    End Sub

End Class
