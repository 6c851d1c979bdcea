Imports IniFile
Imports Extensions

''' <summary>
''' A lazily created single instance owns the quick-menu group buttons. The constructor loads them
''' once, and GrupUrunYenidenOku rebuilds them on demand.
''' </summary>
Public Class Gruplar

#Region "DEĞİŞKENLER"

    Public Grups As List(Of MyGrupButton)

    Private Shared _instance As Gruplar
    Private Shared ReadOnly [Lock] As New Object()

#End Region

#Region "METOTLAR"
    Public Shared ReadOnly Property GetInstance As Gruplar
        Get
            ' The lock makes sure only one instance, and so one database load through CreateGrups,
            ' happens even if threads race on first access.
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New Gruplar()
                End If
            End SyncLock

            Return _instance
        End Get
    End Property

    Private Sub New()
        Grups = New List(Of MyGrupButton)()
        Call CreateGrups()
    End Sub

    Public Sub GrupUrunYenidenOku()

        ' The old buttons go to GrupUrunYerlesim before the panel and list are cleared. The list
        ' is then reloaded, and YenimiAcildi marks the screen as freshly opened.
        GrupUrunYerlesim.GetInstance.EskiGruplariBirak(Grups.ToList())
        My.Forms.Pos_ekrani.SAG_PANEL.Controls.Clear()
        Grups.Clear()
        Call CreateGrups()
        My.Forms.Pos_ekrani.YenimiAcildi = True
    End Sub

    Private Sub CreateGrups()
        Dim readerIni = New Ini(Application.StartupPath, "genel.ini")
        Try
            Dim sqlGrup As String
            Dim prcList As Hashtable = New Hashtable() From {
                {"USTID", "0"c},
                {"LOKASYON", Lokasyon}
            }
            ' The KULLANILACAKLAR key in genel.ini holds this PC's manually chosen groups. An
            ' empty value means no selection, so the procedures without PC_GRUBU are used.
            Dim PcGrubu As List(Of String) = StringToList(Of String)(readerIni.GetString("GRUP", "KULLANILACAKLAR", ""))
            ' A positive id means this PC has a quick menu, so the HIZLI_MENULU procedures are
            ' used with PC_ID added. For example, id 5 with no selected groups calls
            ' POS_STOK_GRUP_HIZLI_MENULU with USTID, LOKASYON and PC_ID.
            Dim PcId As Long = DblLocal.GetLong("EXEC HIZLI_MENU_VARMI @PC_ID =" & Sabitler.PcId)

            If PcId > 0 Then
                If SeciliGrupYok(PcGrubu) Then
                    sqlGrup = "POS_STOK_GRUP_HIZLI_MENULU"
                Else
                    sqlGrup = "POS_STOK_GRUP_HIZLI_MENULU_PC"
                    prcList.Add("PC_GRUBU", ListToString(Of String)(PcGrubu))
                End If
                prcList.Add("PC_ID", PcId)
            Else
                If SeciliGrupYok(PcGrubu) Then
                    sqlGrup = "POS_STOK_GRUP"
                Else
                    sqlGrup = "POS_STOK_GRUP_PC"
                    prcList.Add("PC_GRUBU", ListToString(Of String)(PcGrubu))
                End If
            End If

            Using result = DblLocal.GetDataTable(sqlGrup, prcList)
                If result.NotNothing Then
                    For Each row As DataRow In result.Value.Rows
                        Dim grp = New Grup() With {
                            .Id = Conv.Clng_(row("ID")),
                            .Ad = row("AD").ToString(),
                            .Sira = Conv.CInt_(row("SIRA")),
                            .Renk = row("RENK").ToString()
                        }
                        Dim btnGrup As New MyGrupButton(grp)
                        ' A group with no products and no subgroups is skipped, unless its text is
                        ' DIGI or BIZERBA; those two are always added.
                        If Not btnGrup.Text.In("DIGI", "BIZERBA") AndAlso btnGrup.Urunler.Count <= 0 AndAlso btnGrup.AltGruplar.Count <= 0 Then Continue For
                        Grups.Add(btnGrup)
                    Next
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The ini reader is disposed on every path. Any exception during loading is caught, so
            ' Grups keeps only the buttons added before the failure.
            readerIni.Dispose()
        End Try
    End Sub

    Private Function SeciliGrupYok(manuelSeciliGruplar As List(Of String)) As Boolean
        ' A null list and an empty list both count as no manual group selection.
        Return IsNothing(manuelSeciliGruplar) OrElse manuelSeciliGruplar.Count = 0
    End Function

#End Region

End Class
