' Returns an electronic receipt number for a sale, or an empty string when none applies. It
' returns empty when the EFis flag of FactoryFatura's Gonderici is False, when YazarKasaUtil.Marka
' is nonzero, or in the mobile-terminal case below. Otherwise it reads FIS_TIPI and VERGI_NUMARASI
' from valueArray and passes them to GetEfisSeriNo.
Partial Module EfisBelgeNo
    Public Function GetEBelgeFisNo(ByVal valueArray As Hashtable, toplamlar As Toplamlar) As String
        If FactoryFatura.GetInstance.Gonderici.EFis = False OrElse Not YazarKasaUtil.Marka = 0 Then
            Return ""
        End If

        ' For a saved record on a PELNOVAN mobile terminal, FIS_TIPI is forced to 0 in the caller's
        ' table before returning empty.
        If Conv.Clng_(valueArray("ID"), 0) > 0 AndAlso toplamlar.HasMobilKasa AndAlso Not IsNothing(ManageMobilPos) AndAlso ManageMobilPos.Name = "PELNOVAN" Then
            If valueArray.ContainsKey("FIS_TIPI") Then
                valueArray("FIS_TIPI") = 0
            Else
                valueArray.Add("FIS_TIPI", 0)
            End If
            Return ""
        End If

        ' Both keys are optional. A missing or unconvertible FIS_TIPI becomes 0, which the check
        ' below logs and rejects.
        Dim fisTipi As Integer = 0
        If valueArray.ContainsKey("FIS_TIPI") Then
            fisTipi = Conv.CInt_(valueArray("FIS_TIPI"), 0)
        End If
        Dim vkn As String = String.Empty
        If valueArray.ContainsKey("VERGI_NUMARASI") Then
            vkn = valueArray("VERGI_NUMARASI").ToString()
        End If


        ' Only receipt types 3, 4, 5 and 8 reach GetEfisSeriNo. For example, type 1 is written to
        ' the log and returns empty.
        If fisTipi.NotIn({3, 4, 5, 8}) Then
            GetLog("GetEBelgeFisNo").WriteError("FisBasimTipi : " & fisTipi)
            Return ""
        End If

        Return GetEfisSeriNo(valueArray, fisTipi, vkn)
    End Function
End Module
