''' <summary>
''' Singleton that sends one temporary POS record to the central server and returns the document id
''' the server assigns.
''' </summary>
Public Class TekFisiServaraGonder

#Region "Lazy Initializer"
    Private Shared ReadOnly _lazy As New Lazy(Of TekFisiServaraGonder)(Function()
                                                                           Return New TekFisiServaraGonder()
                                                                       End Function)
    Private Sub New()
    End Sub
    Public Shared ReadOnly Property GetInstance As TekFisiServaraGonder
        Get
            Return _lazy.Value
        End Get
    End Property

#End Region

    ''' <summary> POS_GECICI deki bir belyi anaya yollar </summary>
    Public Function Send(posGeciciId As Long, cariId As Long, Optional fisTuru As Integer = 35, Optional kacKezDenenecek As Integer = Nothing, Optional hasMessage As Boolean = True) As Long
        ' Checks whether the account exists on the server; on a query error the method returns 0
        ' without trying. If the account exists, the first pass asks for a number straight away.
        Dim result = DblServer.Has("SELECT ID FROM CARI WHERE ID=" & cariId)
        If result.IsError Then
            Return Nothing
        End If

        ' An omitted or zero attempt count means 10 attempts.
        If kacKezDenenecek = 0 Then
            kacKezDenenecek = 10
        End If
        Dim fisId As Long = Nothing
        Dim sayici As Integer
        ' Each connected pass asks POS_FIS_NO_VER for a number; if none comes back, the record is
        ' sent again through FisiKapat, the account is reread from the local POS_GECICI and the
        ' request is repeated. Passes made while offline also count towards the limit, and 0 is
        ' returned when every attempt fails.
        Do While fisId = 0
            If DblServer.HasConnectServer Then
                If sayici > 0 OrElse result.Value Then
                    fisId = DblServer.GetLong("POS_FIS_NO_VER", GetWehere(fisTuru, posGeciciId, cariId))
                End If
                If fisId = 0 Then
                    FisiKapat.GetInstance.TekGonder(posGeciciId)

                    cariId = DblLocal.GetLong("SELECT CARI FROM POS_GECICI WHERE ID = " & posGeciciId)
                End If
                ' Keeps the UI responsive between server calls inside the retry loop.
                Application.DoEvents()
                fisId = DblServer.GetLong("POS_FIS_NO_VER", GetWehere(fisTuru, posGeciciId, cariId))
            Else
                If hasMessage Then
                    Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            End If
            sayici += 1

            If sayici >= kacKezDenenecek Then
                Exit Do
            End If
        Loop

        Return fisId
    End Function

    ''' <summary>
    ''' Parameters for POS_FIS_NO_VER: the closing date is read from the local POS_GECICI row, and
    ''' PcId and Lokasyon identify this till.
    ''' </summary>
    Private Function GetWehere(fisTuru As Integer, posGeciciId As Long, cariId As Long) As Hashtable
        Dim ht As New Hashtable
        ht.Add("FIS_TURU", fisTuru)
        ht.Add("ISLEM_TARIHI", DblLocal.GetDate("SELECT KAPANIS_TARIHI FROM POS_GECICI WHERE ID=" & posGeciciId))
        ht.Add("POS_GECICI", posGeciciId)
        ht.Add("PC_ID", PcId)
        ht.Add("LOKASYON", Lokasyon)
        ht.Add("CARI", cariId)
        Return ht
    End Function
End Class
