Imports System.IO.Ports

''' <summary>
''' Plain holder of three public fields that start at zero or empty rather than Nothing.
''' </summary>
Public Class CariBilgi
    Public Id As Long = 0
    Public Adres As Long = 0
    Public Ad As String = String.Empty
End Class

Public Class Gosterge

#Region "Static Singleton Instance"

    ''' <summary>
    ''' Private, so the only instance comes from GetInstance. The port and the 8/40 mode are read
    ''' from genel.ini once here, so later ini changes are not picked up by this instance. Both
    ''' flags stay false when the configured port is not in Sabitler.Portlar, and then every public
    ''' method sends nothing.
    ''' </summary>
    Private Sub New()
        Using ini = New IniFile.Ini(Application.StartupPath, "genel.ini")
            _posGostergePortu = ini.GetString("ANA", "POS_GOCTERGE_PORTU", String.Empty).Trim
        End Using
        _is8 = (Sabitler.Portlar.Contains(_posGostergePortu) And Sabitler.PosGostergeKacKarekter = 8)
        _is40 = (Sabitler.Portlar.Contains(_posGostergePortu) And Sabitler.PosGostergeKacKarekter = 40)
    End Sub

    Private Shared _instance As Gosterge
    Private Shared ReadOnly Lock As New Object

    ''' <summary>
    ''' The instance is created inside the lock, so concurrent first calls construct one object and
    ''' every later call returns that same one.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As Gosterge
        Get
            SyncLock (Lock)
                If IsNothing(_instance) Then
                    _instance = New Gosterge()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

#End Region

    ''' <summary>
    ''' At most one of these is true, because the character count can't be both 8 and 40. The public
    ''' methods test _is40 before _is8.
    ''' </summary>
    Private ReadOnly _is40 As Boolean
    Private ReadOnly _is8 As Boolean
    Private ReadOnly _posGostergePortu As String = String.Empty

#Region "--- [ PUBLIC ] ---"

    Public Sub Acilis()

        ' The numeric display gets a zero amount because it can't show text.
        If _is40 Then
            Send("PosSoft             www.possoft.example")
        ElseIf _is8 Then
            Send("0.00")
        End If

    End Sub

    Public Sub Bekleme()

        If _is40 Then
            Dim display As String
            ' The company name fills the first 20 characters and the idle message fills the second
            ' 20.
            display = Sabitler.FirmaAdi.ToString().PadRight(20, " ")
            display &= Sabitler.SabitText.GostergeBeklemeMesaji.ToString.PadRight(20, " ")
            Send(display)
        ElseIf _is8 Then
            Send("0.00")
        End If

    End Sub

    Public Sub Tahsilat(tahsilatTuru As String, tahsilatTutari As String, kalan As String)

        If _is40 Then
            ' Only the paid amount is converted to decimal and reformatted. The value in kalan is
            ' shown as passed in.
            tahsilatTutari = Sabitler.StringFormat(Sabitler.Conv.CDec_(tahsilatTutari, 0D))
            Dim display As String
            ' The line is built as four 10-character cells: type left-aligned, amount
            ' right-aligned, the remaining label, then the remainder right-aligned. Mid cuts each
            ' value to 10 first, so an amount "25,00" becomes five spaces followed by "25,00".
            display = Mid(tahsilatTuru, 1, 10).PadRight(10, " ")
            display += Mid(tahsilatTutari, 1, 10).PadLeft(10, " ")

            display += Mid(Sabitler.SabitText.GostergeKalan, 1, 10).PadRight(10, " ")
            display += Mid(kalan, 1, 10).PadLeft(10, " ")
            Send(display)
        ElseIf _is8 Then
            ' The numeric display shows only the remainder.
            Send(kalan)
        End If
    End Sub

    ''' <summary>
    ''' sadece toplam
    ''' </summary>
    Public Sub TahsilatGiris(tutar As String)
        If _is40 Then
            Dim display As String
            ' PadRight never shortens text, so a label longer than 20 characters pushes the amount
            ' past position 40.
            display = Sabitler.SabitText.GostergeToplam.PadRight(20, " ")
            display += Mid(tutar, 1, 20).PadLeft(20, " ")
            Send(display)
        ElseIf _is8 Then
            Send(tutar)
        End If
    End Sub

    ''' <summary>
    ''' kalan ve indirim birlikte 
    ''' </summary>
    Public Sub TahsilatIndirim(fisToplami As String, indirimTutari As String)

        If _is40 Then
            Dim display As String
            ' Uses the same four-cell layout as Tahsilat, with the discount in the first half.
            ' Neither amount is reformatted here.
            display = Mid(Sabitler.SabitText.GostergeIndirim, 1, 10).PadRight(10, " ")
            display += Mid(indirimTutari, 1, 10).PadLeft(10, " ")

            display += Mid(Sabitler.SabitText.GostergeKalan, 1, 10).PadRight(10, " ")
            display += Mid(fisToplami, 1, 10).PadLeft(10, " ")
            Send(display)
        ElseIf _is8 Then
            Dim display As String
            display = fisToplami
            Send(display)
        End If
    End Sub

    ''' <summary>
    ''' Toplam
    ''' </summary>
    Public Sub PosToplamlar(goster As Boolean, tutar As String)
        ' When goster is False nothing is sent, and the display keeps its previous text.
        If goster Then
            If _is40 Then
                Dim display As String
                ' The first 20 characters are blank, so the total sits in the second half.
                display = " ".PadRight(20, " ")
                display &= Sabitler.SabitText.GostergeToplam.ToString.PadRight(10, " ")
                display &= Mid(tutar, 1, 10).PadLeft(10, " ")
                Send(display)
            ElseIf _is8 Then
                Send(tutar)
            End If
        End If
    End Sub

    Public Sub PosMerkeziPaket(masa As String, kalan As String)

        If _is40 Then
            Dim display As String
            ' Line breaks in the table text become spaces so it stays on one line. The text is not
            ' cut to 20 characters, so longer text moves the total to the right.
            display = masa.Replace(Environment.NewLine, " ").PadRight(20, " ")
            display &= Sabitler.SabitText.GostergeToplam.ToString.PadRight(10, " ")
            display &= Mid(kalan, 1, 10).PadLeft(10, " ")
            Send(display)
        End If
    End Sub

    Public Sub PosCariSecildi(cari As Cari)
        ' The default customer leaves the display unchanged.
        If cari.Id = Sabitler.VarsayilanCari Then
            Exit Sub
        End If

        If _is40 Then
            Dim display As String
            ' Without special-day text, the idle message fills the second half. Otherwise the
            ' special-day HTML is converted to plain text and shown there.
            If String.IsNullOrWhiteSpace(cari.OzelGun) Then
                display = Mid(cari.Ad.ToString, 1, 20).PadRight(20, " ")
                display &= Sabitler.SabitText.GostergeBeklemeMesaji.ToString.PadRight(20, " ")
            Else
                display = Mid(cari.Ad.ToString, 1, 20).PadRight(20, " ")
                display &= Sabitler.HtmlToPlainText(cari.OzelGun, False).ToString.PadRight(20, " ")
            End If
            Send(display)
        End If

    End Sub

    Public Sub PusUrun(urun As Satir, kalan As String)
        ' A Nothing line is ignored on both display types.
        If Not IsNothing(urun) Then
            If _is40 Then
                Send(UrunuGostergeDegeri(urun, kalan))
            ElseIf _is8 Then
                Send(kalan)
            End If
        End If
    End Sub

#End Region

#Region "--- [ PRIVATE ] ---"


    Private Function UrunuGostergeDegeri(urun As Satir, kalan As String) As String
        Dim display As String
        ' 12 characters of name, 8 of price, 10 of label and 10 of remainder make exactly 40.
        display = Mid(urun.AdLabel, 1, 12).PadRight(12, " ")
        display += Mid(urun.TutarLabel, 1, 8).PadLeft(8, " ")

        display += Sabitler.SabitText.GostergeToplam.ToString.PadRight(10, " ")
        display += Mid(kalan, 1, 10).PadLeft(10, " ")
        Return display
    End Function

    Private Sub Send(data As String)
        ' The port checks are repeated here, so a message is dropped silently when no port is
        ' configured or the port is not in the list.
        If String.IsNullOrEmpty(_posGostergePortu) Then Exit Sub
        If Sabitler.Portlar.Contains(_posGostergePortu) Then

            If Sabitler.PosGostergeKacKarekter = 40 Then
                Try
                    ' The port is opened and closed for each message, so nothing stays open
                    ' between calls.
                    Using port = My.Computer.Ports.OpenSerialPort(_posGostergePortu)
                        ' Turkcelestir runs before padding, so the converted text is what gets
                        ' filled to at least 40 characters.
                        data = Sabitler.Turkcelestir(data).ToString.PadRight(40, " ")
                        port.WriteLine(data & vbNewLine)
                    End Using

                Catch ex As Exception
                    ' A failure to open or write shows a two-second error message naming the port
                    ' instead of raising an exception.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "combulunamadi", _posGostergePortu, True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End Try
            ElseIf Sabitler.PosGostergeKacKarekter = 8 Then
                Try
                    ' Non-numeric text is never sent to the 8-digit display.
                    If IsNumeric(data) Then

                        ' A value containing a period keeps 9 characters, one more than a value
                        ' without one. For example, "1234.50" becomes "1234.50" followed by two
                        ' spaces.
                        If InStr(data, ".") > 0 Then
                            data = Mid(data, 1, 9).PadRight(9, " ")
                        Else
                            data = Mid(data, 1, 8).PadRight(8, " ")
                        End If

                        ' The port is opened at 2400 baud, and a fixed control-byte sequence is
                        ' written before the value, with a carriage return after it.
                        Using port = My.Computer.Ports.OpenSerialPort(_posGostergePortu, 2400)
                            port.Write(Chr(12))
                            port.Write(Chr(27))
                            port.Write(Chr(81))
                            port.Write(Chr(65))
                            port.Write(data)
                            port.Write(Chr(13))
                            ' Waits 20 ms after writing, before the Using block closes the port.
                            Threading.Thread.Sleep(20)
                        End Using
                    End If

                Catch ex As Exception
                    ' Shows the same error message as the 40-character path, but without the port
                    ' name.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "combulunamadi", String.Empty, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End Try
            End If

        End If

    End Sub

#End Region

End Class
