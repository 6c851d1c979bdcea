Imports IntegrationCore.BaseClasses

''' <summary>
''' Singleton that sends this PC's pending e-documents. Each document either goes to the provider or
''' takes the document number the server already holds, and the outcome is written back to the
''' matching POS_GECICI row.
''' </summary>
Public Class EFisManage
    ''' <summary>
    ''' Lazy(Of T) in its default mode builds the single instance on the first GetInstance call,
    ''' with thread-safe creation.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of EFisManage)(Function() New EFisManage())

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property GetInstance As EFisManage
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Returns at once when the current sender has EFis switched off. Otherwise it handles every
    ''' row the procedure returns for this PC, in order, through Send(item).
    ''' </summary>
    Public Sub Send()
        If FactoryFatura.GetInstance.Gonderici.EFis = False Then
            Return
        End If
        Dim list = DataDapper.GetList(Of SendInfoDto)("EXEC POS_GONDERILEMEMIS_EBELGELER @PC_ID=" & Sabitler.PcId)
        For Each item As SendInfoDto In list
            Send(item)
        Next
    End Sub

    ''' <summary>
    ''' Repeats the EFis check so this overload is also guarded when called on its own. When the
    ''' server check on Fis returns True the document is sent; otherwise CheckStatusServer copies
    ''' the number the server already has.
    ''' </summary>
    Public Sub Send(item As SendInfoDto)
        If FactoryFatura.GetInstance.Gonderici.EFis = False Then Return
        Dim sendCheck = Sabitler.DblServer.EBelgeGonderilmeMis(item.Fis)
        If sendCheck Then
            SendWork(item)
        Else
            CheckStatusServer(item)
        End If
    End Sub

    ''' <summary>
    ''' Puts all status rows for this PC into one StatusList so the manager answers them in a single
    ''' GetStatus call. It stops early when there is no manager or no rows.
    ''' </summary>
    Public Sub Check()
        Try
            Dim manager = FactoryFatura.GetInstance.Instance()
            If IsNothing(manager) Then Return
            Dim list = DataDapper.GetList(Of StatusList.Status)("EXEC POS_E_BELGE_STATUS @PC_ID=" & Sabitler.PcId)
            If list.Count = 0 Then Return
            Dim status As New StatusList
            status.AddRange(list)
            manager.GetStatus(status)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Before sending, the provider is asked about this one document, and only a status code of 0
    ''' lets sending go on. Print type 3 uses SendFatura with the fis alias, 8 uses SendFatura with
    ''' an empty alias, and 4 and 5 use SendArsiv with the type. Any other type returns without a
    ''' status update.
    ''' </summary>
    Private Sub SendWork(item As SendInfoDto)
        Try
            Dim manager = FactoryFatura.GetInstance.Instance()
            If IsNothing(manager) Then Return
            Dim status As New StatusList
            status.Add(item.PosGecici, item.Uid)
            Dim sttCode = manager.GetStatus(status)
            If sttCode <> 0 Then Return
            Dim tip = EUtil.GetFisBasimTipi(item.Fis)
            If tip.In(3, 4, 5, 8) Then
                Dim donus As EbelgeDonus = Nothing
                If tip = 3 Then
                    Dim alias_ = EUtil.GetAlias(item.Fis)
                    donus = manager.SendFatura(item.Fis, alias_)
                Else
                    If tip = 8 Then
                        donus = manager.SendFatura(item.Fis, "")
                    Else
                        donus = manager.SendArsiv(item.Fis, tip)
                    End If
                End If
                ' A Nothing result, a nonzero code and an exception all record status 0. Only
                ' ErrorCode 0 records status 1.
                If IsNothing(donus) Then
                    UpdateEGonderStatus(item.PosGecici, 0, "Not Gönderildi")
                Else
                    If donus.ErrorCode = 0 Then
                        ' This runs before the status procedure, so a successful row has its URL
                        ' and document number by the time it is marked sent.
                        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_GONDERILE_BILIR = 1 ,URL ='" & SqlMetin(donus.DocumentUrl) & "' , BELGE_NUMARASI='" & SqlMetin(donus.BelgeNo) & "' WHERE ID = " & item.PosGecici, True)
                        UpdateEGonderStatus(item.PosGecici, 1, "Gonderildi")
                    Else
                        ' The message is Uid with apostrophes turned into spaces, then the code.
                        ' For example Uid "A'B" and code 5 give "A B/5".
                        UpdateEGonderStatus(item.PosGecici, 0, donus.Uid?.Replace("'", " ") & "/" & donus.ErrorCode)
                    End If
                End If
            End If
        Catch ex As Exception
            UpdateEGonderStatus(item.PosGecici, 0, "Not Gönderildi")
        End Try
    End Sub

    ''' <summary>
    ''' The server's number is accepted only when it has exactly 16 characters and the four
    ''' characters from index 3 parse to a year after last year. Text that does not parse becomes 0
    ''' and is rejected. A rejected or empty value leaves the row unchanged.
    ''' </summary>
    Private Sub CheckStatusServer(item As SendInfoDto)
        Dim no = Sabitler.DblServer.GetString("EXEC POS_E_BELGE_CHECK_SERVER @ID=" & item.Fis & ",@UUID='" & SqlMetin(item.Uid) & "'")
        If no.ExNotEmpty Then
            If no.Length = 16 Then
                Dim sene = Sabitler.Conv.CInt_(no.Substring(3, 4), 0)
                If sene > Date.Now.Year - 1 Then
                    UpdatePosGecicBelgeNumarasi(item, no)
                    UpdateEGonderStatus(item.PosGecici, 1, "Gonderildi")
                End If
            End If
        End If
    End Sub

    Private Shared Sub UpdatePosGecicBelgeNumarasi(item As SendInfoDto, belgeNo As String)
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET  BELGE_NUMARASI='" & SqlMetin(belgeNo) & "' WHERE ID = " & item.PosGecici, True)
    End Sub

    ''' <summary>
    ''' In this class status 1 means sent and 0 means not sent, and the message is escaped before it
    ''' goes into the procedure call.
    ''' </summary>
    Private Sub UpdateEGonderStatus(posGecici As Long, status As Integer, mesaj As String)
        Dim sql = "EXEC POS_GECICI_EGONDER_UPDATE @MESAJ='" & SqlMetin(mesaj) & "', @STATUS=" & status & ",@ID=" & posGecici
        Sabitler.DblLocal.SaveRow(sql, True)
    End Sub

    ''' <summary>
    ''' Doubles apostrophes so the value can sit inside a quoted SQL literal; "O'K" becomes "O''K".
    ''' Nothing is returned as Nothing, which string concatenation treats as empty.
    ''' </summary>
    Private Shared Function SqlMetin(value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function
End Class


''' <summary>
''' Caches provider results by key. Succes stores the result with a lifetime of 5 and Fatal stores
''' one of 120, in Utility.Cache units. Failures are stored with ErrorCode -1 and a Uid prefixed
''' "Ertelenmis Belge :".
''' </summary>
Public Class Erteleme
    Private Shared ReadOnly Lazy As New Lazy(Of Erteleme)(Function() New Erteleme())

    Public Sub Succes(key As Long, value As EbelgeDonus)
        Utility.Cache.Add(key.ToString(), value, 5)
    End Sub

    Public Sub Succes(key As String, value As EbelgeDonus)
        Utility.Cache.Add(key.ToString(), value, 5)
    End Sub

    Public Sub Fatal(key As Long, errorr As Utility.UtilityException)
        Utility.Cache.Add(key.ToString(), New EbelgeDonus With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr.Message}, 120)
    End Sub

    Public Sub Fatal(key As String, errorr As Utility.UtilityException)
        Utility.Cache.Add(key, New EbelgeDonus With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr.Message}, 120)
    End Sub

    Public Sub Fatal(key As Long, errorr As String)
        Utility.Cache.Add(key.ToString(), New EbelgeDonus With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr}, 120)
    End Sub

    Public Sub Fatal(key As String, errorr As String)
        ' Only this overload also fills ErrorMesage; the other Fatal overloads leave it Nothing.
        Utility.Cache.Add(key.ToString(), New EbelgeDonus With {.ErrorCode = -1, .Uid = "Ertelenmis Belge :" & errorr, .ErrorMesage = errorr}, 120)
    End Sub

    ''' <summary>
    ''' A Long key is turned into its string, so Has(5) and Has("5") read the same entry. The result
    ''' is Nothing when the entry is missing or is not an EbelgeDonus.
    ''' </summary>
    Public Function Has(key As Long) As EbelgeDonus
        Dim item = Utility.Cache.GetCache(key.ToString())
        If IsNothing(item) = False Then
            Return TryCast(item.Value, EbelgeDonus)
        End If
        Return Nothing
    End Function

    Public Function Has(key As String) As EbelgeDonus
        Dim item = Utility.Cache.GetCache(key)
        If IsNothing(item) = False Then
            Return TryCast(item.Value, EbelgeDonus)
        End If
        Return Nothing
    End Function

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property GetInstance As Erteleme
        Get
            Return Lazy.Value
        End Get
    End Property
End Class
