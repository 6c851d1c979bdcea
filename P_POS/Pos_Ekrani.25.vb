' Mirrors a sale row from the main form onto the secondary display form. The row's Id is matched
' against the Tag of each control in IkinciEkranFrm.URUNLER. A matching control is either
' refreshed or left as is, a new one is added when none matches, and the list is repositioned
' afterwards.
Imports System.ComponentModel
Imports System.Threading
Imports DeliveryHero
Imports DeliveryHero.MODELS
Imports DevExpress.Utils
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraVerticalGrid.Rows
Imports ErgosisReader.Model
Imports Extensions
Imports FastReport
Imports Getir
Imports Getir.MODELS
Imports GMPSmartDLLNet.Entegrasyonlar.Model
Imports ImpProSimDLLNet.MODELS
Imports SybenoMobil
Imports SybenoMobil.ENUMS
Imports SybenoMobil.MODELS
Imports IntegrationCore
Imports IntegrationCore.Entities
Imports IntegrationCore.MODELS
Imports MigrosYemek
Imports Newtonsoft.Json
Imports SecMarket
Imports Trendyol
Imports YemekSepetiDto
Imports System.ComponentModel.Design
Imports P_POS.PPOS
Imports System.Data.SqlClient


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public Property Id As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            _id = value
        End Set
    End Property








    Public Sub XIkinciEkraniYenile(anaEkranSatiri As Satir)
        ' Nothing happens unless more than one screen is attached, _bulDanGeldi is False and
        ' Sabitler.IkinciEkranIslemiYapilirmi is set.
        If Screen.AllScreens.Count > 1 AndAlso Not _bulDanGeldi AndAlso Sabitler.IkinciEkranIslemiYapilirmi Then
            Dim Bulundu As Boolean
            ' Only rows with a non-empty barcode that pass ExGarsoniyeUrunuDegil have their
            ' existing secondary control refreshed; other rows are only looked up.
            If anaEkranSatiri.Barkod.ExNotEmpty AndAlso Pos_Ekrani_Method.ExGarsoniyeUrunuDegil(anaEkranSatiri.Barkod) Then
                For Each ctrl As Control In IkinciEkranFrm.URUNLER.Controls
                    ' Each control's Tag is converted with Clng_, passing 0L as the default, and
                    ' compared with the row's Id; the first match ends the loop.
                    If Sabitler.Clng_(ctrl.Tag, 0L) = anaEkranSatiri.Id Then
                        Dim SatirIkinciEkran = TryCast(ctrl, IkinciEkranSatir)
                        Bulundu = True
                        SatirIkinciEkran.TahsilEdildi = anaEkranSatiri.TahsilEdildi
                        SatirIkinciEkran.Txt.Text = anaEkranSatiri.GetTextTxt
                        SatirIkinciEkran.Rkm.Text = anaEkranSatiri.GetTextRakam
                        SatirIkinciEkran.TahsilattanSiralandi = anaEkranSatiri.TahsilattanSiralandi
                        ' The height is reset to the sum of the two labels' heights so the control
                        ' fits the text just assigned.
                        ctrl.Height = SatirIkinciEkran.Rkm.Height + SatirIkinciEkran.Txt.Height
                        IkinciEkranFrm.ActivSatirResmi(SatirIkinciEkran.Stok)
                        Exit For
                    End If
                Next
            Else
                ' A match here only marks the row as present; its display is left unchanged.
                For Each ctrl As Control In IkinciEkranFrm.URUNLER.Controls
                    If Sabitler.Clng_(ctrl.Tag, 0L) = anaEkranSatiri.Id Then
                        Bulundu = True
                        Exit For
                    End If
                Next
            End If
            ' A row with no matching control in either branch gets a new control on the secondary
            ' screen.
            If Not Bulundu Then
                XIkinciEkranaYeniUrunEkle(anaEkranSatiri)
            End If
            ' Repositioning runs after every update or addition, as long as the outer condition
            ' holds.
            IkinciEkranFrm.IkincilEkranKonumlan()
        End If
    End Sub
End Class
