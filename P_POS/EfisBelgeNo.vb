Imports System.Security.Cryptography.X509Certificates
Imports TaxManager

Partial Module EfisBelgeNo
    ''' <summary>
    ''' Returns the e-receipt serial number, or an empty string when none applies. That happens when
    ''' e-receipt sending is off, a fiscal register brand is set, the document is a PELNOVAN receipt, or
    ''' FIS_TIPI is not 3, 4, 5 or 8.
    ''' </summary>
    Public Function GetEBelgeFisNo(valueArray As Hashtable, toplamlar As Toplamlar) As String
        If (FactoryFatura.GetInstance.Gonderici.EFis = False) OrElse YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.None Then _
            Return ""

        Dim Id As Long = Sabitler.Conv.Clng_(valueArray("ID"), 0L)

        ' PELNOVAN is checked only for a saved document (ID > 0) that has a mobile cash register and a
        ' PELNOVAN entry in MobilPosList.
        Dim PriniterPelnovan As Boolean = If(Id > 0 AndAlso toplamlar.HasMobilKasa(),
            MobilPosList.Any(Function(ManageMobilPos) ManageMobilPos.Name = "PELNOVAN"), False)

        If (PriniterPelnovan) Then
            Dim Pavofismi = Sabitler.DblLocal.GetBoolean("POS_PELNOVAN_FISIMI @Id=" & Id)
            ' A PELNOVAN receipt writes FIS_TIPI 0 into the caller's table, adding the key if it is
            ' missing.
            If Pavofismi Then
                If valueArray.ContainsKey("FIS_TIPI") Then
                    valueArray("FIS_TIPI") = 0
                Else
                    valueArray.Add("FIS_TIPI", 0)
                End If
                Return ""
            End If
        End If

        Dim FisTipi As Integer = 0

        If valueArray.ContainsKey("FIS_TIPI") Then
            FisTipi = Sabitler.Conv.CInt_(valueArray("FIS_TIPI"), 0)
        End If

        Dim vergiNo As String = String.Empty

        If valueArray.ContainsKey("VERGI_NUMARASI") Then
            vergiNo = valueArray("VERGI_NUMARASI").ToString()
        End If

        ' For example, FIS_TIPI 4 goes on to GetEfisSeriNo, while a missing FIS_TIPI stays 0 and
        ' ends here, logged and empty.
        If FisTipi.NotIn(3, 4, 5, 8) Then
            Sabitler.GetLog("GetEBelgeFisNo").WriteError("FisBasimTipi : " & FisTipi)
            Return ""
        End If

        Return GetEfisSeriNo(valueArray, FisTipi, vergiNo)
    End Function

    ' Written from its callers (GetEBelgeFisNo, ManageSybenoMobil.2.vb): returns the statement that
    ' numbers the receipt, queued in the same save with FOREGEN_KEY standing for the receipt's ID. As
    ' in PosEfisBelgeNo, type 3 takes the e-invoice series and types 4, 5 and 8 the e-archive series.
    Public Function GetEfisSeriNo(valueArray As Hashtable, fisTipi As Integer, vergiNo As String) As String
        If fisTipi = 3 Then Return $"EXEC E_BELGE_NO_VER @ID=FOREGEN_KEY, @SEGUNCES='{ESeriNolar.Efatura}'"
        If fisTipi = 4 OrElse fisTipi = 5 OrElse fisTipi = 8 Then Return $"EXEC E_BELGE_NO_VER @ID=FOREGEN_KEY, @SEGUNCES='{ESeriNolar.Earsiv}'"
        Return ""
    End Function
End Module
