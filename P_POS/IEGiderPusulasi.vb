Public Interface IEGiderPusulasi
    ''' <summary>
    ''' Creates a draft from a POS temporary record id plus return details; every other member
    ''' addresses the document by its ettn string instead.
    ''' </summary>
    Function TaslakKaydet(posGeciciId As Long, iade As EFaturaUtil.GiderPusulasiIadeBilgisi) As EbelgeDonus
    Function DogrulamaKoduGonder(ettn As String, telefon As String) As GiderPusulasiKodSonucu
    Function KoduDogrula(ettn As String, kod As String) As EbelgeDonus
    Function TaslagiGonder(ettn As String) As EbelgeDonus
    Function TaslagiIptalEt(ettn As String) As EbelgeDonus

    Function DurumSorgula(ettn As String) As GiderPusulasiDurum
    Function BelgeUrl(ettn As String) As String

End Interface
