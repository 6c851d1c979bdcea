' Builds flat, borderless payment buttons from a TahsilatButonInfo description. The constructor
' copies colour, name, image, text and font from the info, then may recolour it and choose a
' larger font in package mode. The GunlukKuponTutari property reads and writes that same info
' object and appends the amount to the caption. TahsilatButonInfo holds the payment type, currency
' id, shortcut and appearance, and derives a lookup Key from Id.
Imports Extensions

Partial Public Class MyTahsilatButon
    Inherits Button

    ''' <summary>
    ''' TahsilatButonInfo is a class, so this field refers to the caller's object, and changes
    ''' through GunlukKuponTutari are seen there too.
    ''' </summary>
    Public Info As TahsilatButonInfo
    Public Property GunlukKuponTutari As Decimal
        Get
            Return Info.GunlukKuponTutari
        End Get
        Set(ByVal value As Decimal)
            Info.GunlukKuponTutari = value
            ' Each set with a positive amount appends one more line to the caption, so two
            ' positive sets leave two amounts in the text; zero or negative only stores the value.
            If Info.GunlukKuponTutari > 0 Then
                Me.Text &= vbNewLine & Yuvarla(Info.GunlukKuponTutari).ToString
            End If
        End Set
    End Property

    Public Sub New(ByVal info As TahsilatButonInfo, ByVal margin As Padding, Optional ByVal paket As Boolean = False)
        Me.Info = info
        Me.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ForeColor = System.Drawing.Color.White

        Me.FlatAppearance.BorderSize = 0
        Me.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Black
        Me.Dock = DockStyle.Fill
        Me.TabStop = False
        Me.Margin = margin
        Me.BackColor = info.BackColor
        Me.Name = info.Name
        Me.Image = info.Image
        Me.ImageAlign = ContentAlignment.MiddleCenter
        Me.TextImageRelation = TextImageRelation.ImageAboveText
        Me.Text = info.Text

        ' ButonRenklendir runs only when ExNotEmpty accepts Renk, and after BackColor and Text are
        ' already taken from the info.
        If info.Renk.ExNotEmpty() Then ButonRenklendir(Me, info.Renk)

        ' In package mode, open-account buttons get 12pt and cash buttons 14pt bold Segoe UI
        ' Semibold; every other type, and every non-package button, uses info.Font.
        If paket Then
            If info.KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP Then
                Me.Font = New System.Drawing.Font("Segoe UI Semibold", 12.0!, System.Drawing.FontStyle.Bold)
            ElseIf info.KartTipi = TahsilatButonInfo.Tip.NAKIT Then
                Me.Font = New System.Drawing.Font("Segoe UI Semibold", 14.0!, System.Drawing.FontStyle.Bold)
            Else
                Me.Font = info.Font
            End If
        Else
            Me.Font = info.Font
        End If
    End Sub
End Class
Public Class TahsilatButonInfo
    Public Id As Long
    Public KartTipi As Tip = Tip.NAKIT
    Public ReadOnly Property Key As String
        Get
            ' Only for Id -1 is the text appended: Id -1 with Text "Kart" gives "-1Kart", while Id
            ' 5 gives "5", so two -1 entries differ only by their text.
            If Id = -1 Then
                Return Id & Text
            Else
                Return Id.ToString
            End If
        End Get
    End Property

    Public KisaYol As String = String.Empty
    Public DovizId As Long = 1
    Public HediyeCekiSorar As Boolean = False
    Public GunlukKuponTutari As Decimal = 0
    Public Text, Renk As String
    Public BackColor As System.Drawing.Color
    Public Image As System.Drawing.Image
    Public Name As String
    Public Font As System.Drawing.Font
    Public BkmId As Integer
    Public Enum Tip
        NAKIT = 0
        PUAN = 1
        BANKA = 2
        YEMEK_CEKI = 3
        ACIK_HESAP = 4
        KUPON = 5
        ON_TAHSILAT = 6
        BANKA_SECICI = 7
        TAHSILAT_CARISI_SECICI = 8
        BAKIYE = 9
    End Enum

    Public Sub New(ByVal bkmId As Integer)
        Me.BkmId = bkmId
    End Sub
End Class
