''' <summary>
''' Sends short text to a character display on a serial port, through one shared instance. The
''' constructor reads the port name once and sets a 40-character text mode or an 8-character numeric
''' mode, but only when the port is listed in Sabitler.Portlar. Each public method formats the
''' screen for one point-of-sale moment: opening, idle, an item, totals, a payment, a discount or a
''' selected customer. It then hands the text to Send, which opens the port, writes and closes it on
''' every call. In 40-character mode the text is two 20-character rows built from padded fixed-width
''' fields.
''' </summary>
Public Class Gosterge

    Private ReadOnly _is40 As Boolean
    Private ReadOnly _is8 As Boolean
    Private ReadOnly _posGostergePortu As String
    ''' <summary>
    ''' The constructor is private, so GetInstance is the only way to get an instance. The port is
    ''' read once, so an ini change only takes effect when the process restarts. If the port is not
    ''' listed, or the width is neither 8 nor 40, both flags stay false and no public method sends
    ''' anything.
    ''' </summary>
    Private Sub New()
        _posGostergePortu = "COM6"
        Using ini = New IniFile.Ini(Application.StartupPath, "genel.ini")
            ' The key name is used as it stands. A missing key falls back to COM6, and the value
            ' is trimmed so that stray spaces still match the port list.
            _posGostergePortu = ini.GetString("ANA", "POS_GOCTERGE_PORTU", "COM6").Trim()
        End Using

        _is8 = (Sabitler.Portlar.Contains(_posGostergePortu) And (Sabitler.PosGostergeKacKarekter = 8))
        _is40 = (Sabitler.Portlar.Contains(_posGostergePortu) And (Sabitler.PosGostergeKacKarekter = 40))
    End Sub
    Private Shared _instance As Gosterge
    Private Shared ReadOnly [Lock] As New Object()

    ''' <summary>
    ''' The lock is taken on every call, so the constructor, and with it the ini read, runs only
    ''' once even when several threads call at the same time.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As Gosterge
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New Gosterge()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
    Public Sub Acilis()
        If _is40 Then
            Send("Ralvanor               www.ralvanor.com.tr")
        ElseIf _is8 Then
            Send("0.00")
        End If
    End Sub
    Public Sub Bekleme()
        If _is40 Then
            Dim gosterimDegeri As String
            ' The company name forms the top row and the idle message forms the bottom row.
            ' PadRight only pads and never cuts, so a name longer than 20 characters pushes the
            ' message out of place.
            gosterimDegeri = Sabitler.FirmaAdi.ToString.PadRight(20, " ") & Sabitler.SabitText.GostergeBeklemeMesaji.ToString.PadRight(20, " ")
            Send(gosterimDegeri)
        ElseIf _is8 Then
            Send("0.00")
        End If
    End Sub
    Public Sub Tahsilat(tahsilatTuru As String, tahsilatTutari As String, kalan As String)
        If _is40 Then
            ' The amount is turned into a decimal with a 0 default and formatted again, so the
            ' screen shows a consistent number format.
            tahsilatTutari = Sabitler.StringFormat(Sabitler.Conv.CDec_(tahsilatTutari, 0D))
            Dim gosterimDegeri As String
            ' Mid cuts each field to 10 characters and padding fills it back to 10, so labels sit
            ' on the left and amounts on the right. For example, "Nakit" and "125,50" become
            ' "Nakit     " and "    125,50".
            gosterimDegeri = Mid(tahsilatTuru, 1, 10).PadRight(10, " ") & Mid(tahsilatTutari, 1, 10).PadLeft(10, " ")

            gosterimDegeri &= Mid(Sabitler.SabitText.GostergeKalan, 1, 10).PadRight(10, " ") & Mid(kalan, 1, 10).PadLeft(10, " ")

            Send(gosterimDegeri)
        ElseIf _is8 Then
            Send(kalan)
        End If
    End Sub
    Public Sub TahsilatGiris(tutar As String)
        If _is40 Then
            Dim gosterimDegeri As String
            gosterimDegeri = Sabitler.SabitText.GostergeToplam.PadRight(20, " ") & Mid(tutar, 1, 20).PadLeft(20, " ")
            Send(gosterimDegeri)
        ElseIf _is8 Then
            Send(tutar)
        End If
    End Sub
    Public Sub TahsilatIndirim(fisToplami As String, indirimTutari As String)
        If _is40 Then
            Dim gosterimDegeri As String
            gosterimDegeri = Mid(Sabitler.SabitText.GostergeIndirim, 1, 10).PadRight(10, " ") & Mid(indirimTutari, 1, 10).PadLeft(10, " ")

            gosterimDegeri &= Mid(Sabitler.SabitText.GostergeKalan, 1, 10).PadRight(10, " ") & Mid(fisToplami, 1, 10).PadLeft(10, " ")
            Send(gosterimDegeri)
        ElseIf _is8 Then
            Dim gosterimDegeri As String
            gosterimDegeri = fisToplami
            Send(gosterimDegeri)
        End If
    End Sub
    Public Sub PosToplamlar(goster As Boolean, tutar As String)
        If goster Then

            If _is40 Then
                Dim gosterimDegeri As String
                ' Twenty spaces blank the top row, so the total appears alone on the bottom row.
                gosterimDegeri = " ".PadRight(20, " ")

                gosterimDegeri &= Sabitler.SabitText.GostergeToplam.ToString.PadRight(10, " ")
                gosterimDegeri &= Mid(tutar, 1, 10).PadLeft(10, " ")

                Send(gosterimDegeri)
            ElseIf _is8 Then
                Send(tutar)
            End If
        End If
    End Sub
    Public Sub PosMerkeziPaket(masa As String, kalan As String)
        If _is40 Then
            Dim gosterimDegeri As String
            ' Line breaks become spaces so a multi-line table name stays on one row. The name is
            ' not cut, so long text shifts the total.
            gosterimDegeri = masa.Replace(vbNewLine, " ").PadRight(20, " ")

            gosterimDegeri &= Sabitler.SabitText.GostergeToplam.ToString.PadRight(10, " ")
            gosterimDegeri &= Mid(kalan, 1, 10).PadLeft(10, " ")

            Send(gosterimDegeri)
        End If
    End Sub
    Public Sub PosCariSecildi(cari As Cari)
        ' Nothing is shown for the default customer, and 8-character displays are never updated
        ' here.
        If cari.Id <> Sabitler.VarsayilanCari Then
            If _is40 Then
                Dim gosterimDegeri As String
                If String.IsNullOrWhiteSpace(cari.OzelGun) Then
                    gosterimDegeri = Mid(cari.Ad.ToString, 1, 20).PadRight(20, " ") & Sabitler.SabitText.GostergeBeklemeMesaji.ToString.PadRight(20, " ")
                Else
                    ' The special-day text is turned from HTML into plain text before it is padded
                    ' to the bottom row.
                    gosterimDegeri = Mid(cari.Ad.ToString, 1, 20).PadRight(20, " ") & Sabitler.HtmlToPlainText(cari.OzelGun, False).ToString.PadRight(20, " ")
                End If

                Send(gosterimDegeri)
            End If
        End If
    End Sub
    Public Sub PusUrun(urun As Satir, kalan As String)
        If Not IsNothing(urun) Then
            If _is40 Then
                Send(UrunuGostergeDegeri(urun, kalan))
            ElseIf _is8 Then
                Send(kalan)
            End If
        End If
    End Sub
    Private Function UrunuGostergeDegeri(urun As Satir, kalan As String) As String
        Dim gosterimDegeri As String
        ' The item row is a 12-character name plus an 8-character amount, which adds up to one
        ' 20-character row.
        gosterimDegeri = Mid(urun.AdLabel, 1, 12).PadRight(12, " ")
        gosterimDegeri &= Mid(urun.TutarLabel, 1, 8).PadLeft(8, " ")

        gosterimDegeri &= Sabitler.SabitText.GostergeToplam.ToString.PadRight(10, " ")
        gosterimDegeri &= Mid(kalan, 1, 10).PadLeft(10, " ")

        Return gosterimDegeri
    End Function
    Private Sub Send(data As String)
        ' The port list and width are checked again here rather than through the flags, with the
        ' same result.
        If Sabitler.Portlar.Contains(_posGostergePortu) Then
            If Sabitler.PosGostergeKacKarekter = 40 Then
                Try
                    Using serialPort = My.Computer.Ports.OpenSerialPort(_posGostergePortu)
                        ' The text is first passed through Turkcelestir and then padded to the
                        ' full 40 characters before it is written.
                        data = Sabitler.Turkcelestir(data).ToString.PadRight(40, " ")
                        serialPort.WriteLine(data & vbCrLf)
                    End Using
                Catch ex As Exception
                    ' An open or write failure is caught and shown as a two-second error naming
                    ' the port, so callers never see the exception.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "combulunamadi", _posGostergePortu, True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End Try
            ElseIf Sabitler.PosGostergeKacKarekter = 8 Then
                Try
                    ' Veriyi kontrol et, basit bir doğrulama.
                    If IsNumeric(data) Then

                        ' Text containing a dot may use 9 characters, otherwise 8. For example,
                        ' "12.50" becomes "12.50    " and "1234" becomes "1234    ".
                        If InStr(data, ".") > 0 Then
                            data = Mid(data, 1, 9).PadRight(9, " ")
                        Else
                            data = Mid(data, 1, 8).PadRight(8, " ")
                        End If

                        ' Seri portu aç
                        Using serialPort = My.Computer.Ports.OpenSerialPort(_posGostergePortu, 2400)

                            ' Format komutlarını ve veriyi sırayla yaz
                            serialPort.Write(Chr(12))  ' Clear Screen Command
                            serialPort.Write(Chr(27))  ' Escape Character
                            serialPort.Write("Q")  ' Format kodu (4/4 digit mode)
                            serialPort.Write("A")  ' Sağdan sola yerleştirme
                            serialPort.Write(data)  ' Gönderilecek veri

                            ' Veri formatlama işlemlerini tamamlamak için hizalama yap
                            serialPort.Write(Chr(13))  ' Carriage Return (Hizalama yapmak için)

                            ' Yeni veri geldiğinde format komutlarının tekrarlanması için küçük bir gecikme
                            Threading.Thread.Sleep(20)  ' Stabil okuma için kısa bir bekleme

                        End Using
                    End If
                Catch ex As Exception
                    ' Unlike the 40-character path, the message is shown without the port name and
                    ' with False as its fourth argument.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "combulunamadi", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                End Try
            End If
        End If
    End Sub
End Class
