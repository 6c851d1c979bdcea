' Gathers order-state constants and helpers used by integration order handling. One helper decides
' whether the document's meal-voucher account belongs to the current integration firm: it compares
' the account's firm link with the firm definition and checks whether payment was collected
' online. Both lookup lists load on the first call and stay cached for the process. GetCariKodu
' builds the next customer code on the server: it reads a series pattern, expands it through
' SeriUret, and increments the highest existing number under that prefix.
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
Imports System.Runtime.ExceptionServices
Imports System.Runtime.InteropServices
Imports Extensions
Imports Utility
Imports System.Text.RegularExpressions

Module UtilityModule
    Public Const VAR_SIPARIS_OTOMATIK_PARK As Integer = 5000 'OTOMATIK PARK İŞLEMİ YAPILDI
    Public Const VAR_SIPARIS_YEMEK_SEPETI_ESKI As Integer = 10000 'ESKI YEMEKSEPETI BACKEND DEN SIPARIS GELMIS
    Public Const VAR_SIPARIS_EKRANLI As Integer = 15000 'VAR OLAN ESKI GELMIS
    Public Const YOK_SIPARIS As Integer = 30000  'SIPARIS YOK
    Public Const SIPARIS_ERTELE As Integer = 31000  'SIPARIS ERTELE

    '------------------------------------------------------------------------------------------------
    'GROUP
    '------------------------------------------------------------------------------------------------
    Public EntKartList As List(Of EntKart)
    ''' <summary>
    ''' Firm definitions reuse EntKart: Id holds the Pos_Ent_Firma row id and EntId its
    ''' FK_Ent_Firma. This makes EntId directly comparable with an account's EntId.
    ''' </summary>
    Public EntTanimlari As List(Of EntKart)
    '------------------------------------------------------------------------------------------------

    Public Function EntYemekCekiBelgeninGeldigiFimaTarafindanKullanilabilir(entCariId As Long, Optional entFirmaId As Long = 0, Optional posGeciciId As Long = 0) As Boolean
        ' A zero firm id falls back to the firm on the current POS screen.
        If entFirmaId = 0 Then
            entFirmaId = Pos_ekrani.ENT_FIRMA_ID
        End If
        ' A negative account id is matched by its absolute value, so -12 finds account 12.
        entCariId = Math.Abs(entCariId)
        ' Both lists load only while EntKartList is Nothing, so later database changes are not
        ' seen in this process.
        If IsNothing(EntKartList) Then
            EntKartList = DataDapper.GetList(Of EntKart)("EXEC ENT_CARILERI")
            EntTanimlari = DataDapper.GetList(Of EntKart)("SELECT ID AS Id,FK_Ent_Firma as EntId FROM Pos_Ent_Firma")
        End If
        ' With no accounts to check against, the document is allowed.
        If EntKartList.ExEmptyList() Then
            Return True
        End If

        Dim entKart As EntKart = Nothing
        For Each itm In EntKartList
            If itm.Id = entCariId Then
                entKart = itm
                Exit For
            End If
        Next
        Dim entTanimi As EntKart = Nothing
        For Each entTnim In EntTanimlari
            If entTnim.Id = entFirmaId Then
                entTanimi = entTnim
                Exit For
            End If
        Next

        Dim tahsilEdildimi As Boolean = EntBelgeOnlineTahsilEdildi(entFirmaId, posGeciciId)

        ' A linked account passes only if the firm definition has the same EntId and payment was
        ' collected online. Example: account EntId 3, definition EntId 3, collected gives True,
        ' while definition EntId 5 gives False. An account that is unlinked or not found passes
        ' only when nothing was collected online.
        If Not IsNothing(entKart) AndAlso entKart.EntId > 0 Then
            'firmada cari var
            If Not IsNothing(entTanimi) AndAlso entTanimi.EntId = entKart.EntId AndAlso tahsilEdildimi Then
                Return True
                'firma online ise ve tahsil edilmisse firma cariyle eslesiyordur
            Else
                Return False
                'firma online degilse kart tipi eslesmemis demektir
            End If
        Else
            'firmada cari yoksa ve firma tahsil etmemisse true dönülür
            If tahsilEdildimi Then Return False
            Return True
        End If
    End Function
    Public Function EntBelgeOnlineTahsilEdildi(Optional entFirmaId As Long = 0, Optional posGeciciId As Long = 0) As Boolean
        If entFirmaId = 0 Then
            entFirmaId = Pos_ekrani.ENT_FIRMA_ID
        End If
        ' With no firm id even after the fallback, no query runs and the result is False.
        If entFirmaId = 0 Then Return False
        If posGeciciId = 0 Then posGeciciId = Pos_ekrani.Id
        Return Sabitler.DblLocal.Has("EXEC ENT_ONLINE_MI @ID=" & posGeciciId, False, 120, "LOCAL")
    End Function

    Public Function GetCariKodu() As String
        Try
            If Sabitler.DblServer.HasConnectServer() Then
                ' FIS_TURU=26 together with this PC's id selects the series pattern and first
                ' number for customer codes.
                Dim val = DataDapper.GetValueServer(Of BelgeKodDto)("EXEC KOD_BELGE_VER @FIS_TURU=26,@PC_ID=" & Sabitler.PcId, True, 300, "SERVER")
                If IsNothing(val) Then
                    Return String.Empty
                End If

                Dim seri As String = SeriUret(val.SERI)
                Dim carino = DataDapper.GetValueServer(Of String)("EXEC CARI_NO_VER @SERI='" + seri + "'", False, 120, "SERVER")
                ' When no code exists yet for the prefix, the first code is the prefix plus
                ' ILK_NO.
                If carino.ExEmpty() Then
                    Return seri + val.ILK_NO
                End If

                ' The prefix is stripped before the numeric part is incremented, and zero padding
                ' is kept. Example: prefix "C-", last code "C-00041": 41+1=42, padded to five
                ' digits gives "C-00042". With "999", the result "1000" is longer and is used
                ' unpadded.
                Dim cari_No As String = If(carino.StartsWith(seri, StringComparison.Ordinal), carino.Substring(seri.Length), carino)
                If IsNumeric(cari_No) Then
                    Dim artan As String = Sabitler.Clng_(cari_No, 0) + 1
                    Return seri & If(cari_No.Length > artan.Length, artan.PadLeft(cari_No.Length, "0"c), artan)
                Else
                    ' A non-numeric remainder shows the KOD_YAPISI_BOZUK message and falls through
                    ' to an empty result.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "KOD_YAPISI_BOZUK", carino, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' The last character of the pattern is the separator, kept only if it is "." or "-". The rest,
    ''' trimmed, names the format. Example: "hm-" at 09:07 gives "0907-", while "hm" alone reads
    ''' format "h" and is returned unchanged. Slashes in a date format never reach the output.
    ''' </summary>
    Private Function SeriUret(seri As String) As String
        Dim retval As String
        Dim szDateFrmt As String = String.Empty
        If seri.Length > 0 Then
            szDateFrmt = Mid(seri, 1, seri.Length - 1).Trim
        End If
        Dim ayrac As String = seri.Substring(seri.Length - 1, 1)

        If ayrac <> "." AndAlso ayrac <> "-" Then
            ayrac = String.Empty
        End If

        Select Case szDateFrmt
            Case "dd/mm/yyyy"
                retval = DateTime.Now.Day.ToString.PadLeft(2, "0"c) & DateTime.Now.Month.ToString.PadLeft(2, "0"c) & DateTime.Now.Year & ayrac
            Case "yyyy/mm/dd"
                retval = DateTime.Now.Year & DateTime.Now.Month.ToString.PadLeft(2, "0"c) & DateTime.Now.Day.ToString.PadLeft(2, "0"c) & ayrac
            Case "hm"
                retval = DateTime.Now.Hour.ToString.PadLeft(2, "0"c) + DateTime.Now.Minute.ToString.PadLeft(2, "0"c) + ayrac
            Case Else
                retval = seri
        End Select
        Return retval
    End Function
End Module

''' <summary>
''' Receives the KOD_BELGE_VER result read in GetCariKodu: SERI is the pattern passed to SeriUret,
''' and ILK_NO is the number used when no code exists yet.
''' </summary>
Class BelgeKodDto
    Public SERI As String
    Public ILK_NO As String
    Public unboundTARIH As Date
End Class

Public Class YemekSepetiInfo
	Public DunkanIndex As Long
	Public Order As YemekSepetiDto.Order
    Public Sub New(dukkanIndexi As Long)
        DunkanIndex = dukkanIndexi
    End Sub

    ''' <summary>
    ''' Order must be assigned before this call. A non-empty description is followed by "/" with no
    ''' space, so the result is "Address / Desc/Region / City", and an empty description gives
    ''' "Address / Region / City".
    ''' </summary>
    Public Function GetAddress() As String
        Return (Order.Address & " / " & If(Order.AddressDescription.ExNotEmpty(), Order.AddressDescription & "/", "") & Order.Region & " / " &
        Order.City).Trim
    End Function


    ''' <summary>
    ''' Drops the receipt request phrase and keeps the text before the first "(". Example: "Nakit
    ''' (Kapıda) - Lütfen fiş getiriniz." gives "Nakit".
    ''' </summary>
    Public Function GetTahsilatTipi() As String
		Return Order.PaymentNote.Replace("- Lütfen fiş getiriniz.", "").Split("("c)(0).Trim
	End Function
End Class
