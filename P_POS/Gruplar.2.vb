' Builds and holds the group buttons for the POS screen as a process-wide singleton. The first
' GetInstance call runs the private constructor, which calls CreateGrups. CreateGrups reads the
' manually selected groups from genel.ini and the HIZLI_MENU_VARMI result for this PC. From these
' it picks one of four group sources and wraps each returned row in a MyGrupButton.
' GrupUrunYenidenOku empties the two Pos_ekrani panels, disposes the current buttons and runs
' CreateGrups again on the same instance.
Imports System.Threading
Imports DevExpress.XtraEditors
Imports Utility

Public Class Gruplar
    Public Grups As New List(Of MyGrupButton)
    Private Shared _instance As Gruplar
    Private Shared ReadOnly Lock = New Object()

    Public Shared ReadOnly Property GetInstance() As Gruplar
        Get
            ' The lock makes concurrent first calls create one instance between them.
            SyncLock (Lock)
                If IsNothing(_instance) Then _instance = New Gruplar()
            End SyncLock

            Return _instance
        End Get
    End Property

    Private Sub New()
        ' Gruba göre ürünleri alıyoruz
        CreateGrups()
    End Sub
    ''' <summary>
    ''' Bu fonount hizli menu uzerinden istenen degsiikliğin yapılabilmesi icin 
    ''' </summary>
    Public Sub GrupUrunYenidenOku()
        Pos_ekrani.URUN_PANEL.Controls.Clear()
        Pos_ekrani.SAG_PANEL.Controls.Clear()
        For Each eskiGrup As MyGrupButton In Grups
            eskiGrup.Dispose()
        Next
        Grups.Clear()
        CreateGrups()
        Pos_ekrani.YenimiAcildi = True
    End Sub
    ''' <summary>
    ''' All four sources receive USTID as the character '0' and LOKASYON. PC_GRUBU and PC_ID are
    ''' added only in the branches below that need them.
    ''' </summary>
    Private Sub CreateGrups()
        Dim ini As New IniFile.Ini(Application.StartupPath, "genel.ini")
        Try
            Dim kaynak As String
            Dim kullanilanGruplar As New Hashtable From {
                    {"USTID", "0"c},
                    {"LOKASYON", Lokasyon}
                }
            ' SeciliGrupYok treats both Nothing and an empty list as no manual selection, so a
            ' missing KULLANILACAKLAR key leads to the sources without the _PC suffix.
            Dim manuelSeciliGruplar = StringToList(Of String)(ini.GetString("GRUP", "KULLANILACAKLAR", ""))
            Dim hizliMenu As Long = DblLocal.GetLong($"EXEC HIZLI_MENU_VARMI @PC_ID ={PcId}")
            ' A positive result selects the HIZLI_MENULU sources and is also passed on as PC_ID.
            ' For example, a result of 7 with no selection uses POS_STOK_GRUP_HIZLI_MENULU with
            ' PC_ID 7, while a result of 0 with a selection uses POS_STOK_GRUP_PC with PC_GRUBU.
            If hizliMenu > 0 Then
                If SeciliGrupYok(manuelSeciliGruplar) Then
                    kaynak = "POS_STOK_GRUP_HIZLI_MENULU"
                Else
                    kaynak = "POS_STOK_GRUP_HIZLI_MENULU_PC"
                    kullanilanGruplar.Add("PC_GRUBU", ListToString(manuelSeciliGruplar))
                End If
                kullanilanGruplar.Add("PC_ID", hizliMenu)
            Else
                If SeciliGrupYok(manuelSeciliGruplar) Then
                    kaynak = "POS_STOK_GRUP"
                Else
                    kaynak = "POS_STOK_GRUP_PC"
                    kullanilanGruplar.Add("PC_GRUBU", ListToString(manuelSeciliGruplar))
                End If
            End If


            Using returnDt As ResultDataTable = DblLocal.GetDataTable(kaynak, kullanilanGruplar)
                If returnDt.NotNothing Then
                    For Each dr As DataRow In returnDt.Value.Rows
                        'Liste Olusturmaya baslıyoruz
                        Dim tmGrup As New Grup With {.Id = Conv.Clng_(dr("ID"), 0), .Ad = dr("AD").ToString, .Sira = Conv.CInt_(dr("SIRA"), 0), .Renk = dr("RENK").ToString}
                        Dim grupReloaded As New MyGrupButton(tmGrup)

                        'Urun olmayan grupların gösterilmesine gerek yok
                        If grupReloaded.Text.In("DIGI", "BIZERBA") OrElse grupReloaded.Urunler.Count > 0 OrElse grupReloaded.AltGruplar.Count > 0 Then
                            Grups.Add(grupReloaded)
                        End If
                    Next

                End If
            End Using

        Catch exce As Exception
            System.Diagnostics.Trace.TraceError(exce.ToString())
        Finally
            ini.Dispose()
        End Try
    End Sub

    Private Function SeciliGrupYok(manuelSeciliGruplar As List(Of String)) As Boolean
        Return IsNothing(manuelSeciliGruplar) OrElse manuelSeciliGruplar.Count = 0
    End Function

End Class
