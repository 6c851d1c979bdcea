''' <summary>
''' Loads the e-invoice sending settings from the database once and keeps fixed UBL Signature XML
''' fragments for the configured integrator. GetInstance creates the single instance lazily. Its
''' constructor runs the stored procedure E_FATURA_SABITLAR, copies the first row's columns into the
''' Friend fields, and then fills one or three signature lists depending on Firma. Callers read the
''' fields and lists afterwards. Nothing here reloads them, so a settings change in the database is
''' only picked up by a new instance, and only one is ever created per process.
''' </summary>
Friend Class EConst
    ''' <summary>
    ''' With no row returned, Firma keeps the value 0. That value matches neither branch in the
    ''' constructor, so all three signature lists stay empty.
    ''' </summary>
    Friend Firma As Enumlar.Firmalar
    ''' <summary>
    ''' The initializer 1 only survives when the query returns no row. When a row exists, the value
    ''' comes from E_FATURA_TIPI, with 0 passed to CInt_ as the fallback.
    ''' </summary>
    Friend FaturaTipi As Integer = 1
    Friend AciklamaYolla As Boolean = False
    Friend DovizTakip As Boolean = False
    Friend EknotYolla As Boolean = False
    Friend BakiyeYolla As Boolean = False
    Friend IrsaliyeGitmez As Boolean = False
    Friend SiparisGitmez As Boolean = False
    ''' <summary>
    ''' Each entry is one XML tag or element in document order, so callers can emit the
    ''' cac:Signature block line by line. The list is filled in both constructor branches. Because
    ''' the instance is shared, a caller that changes the list changes it for every other caller.
    ''' </summary>
    Friend Signature As New Collections.Generic.List(Of String)
    ''' <summary>
    ''' Filled only in the first constructor branch; it stays empty for every other Firma value.
    ''' </summary>
    Friend SignatureIrsaliye As New Collections.Generic.List(Of String)
    ''' <summary>
    ''' Like SignatureIrsaliye, this list is filled only in the first constructor branch.
    ''' </summary>
    Friend SignatureMustahsil As New Collections.Generic.List(Of String)
    ''' <summary>
    ''' The text is an empty element with the n4 prefix, so any XML it is inserted into must declare
    ''' that prefix.
    ''' </summary>
    Friend EArsivExtensionContent As String = "<n4:auto-generated_for_wildcard/>"
    Friend KaptmaGonderilir As Boolean = False

    Private Shared _instance As EConst
    Private Shared ReadOnly Lock As New Object
    ''' <summary>
    ''' The null check runs inside the lock, so two threads asking at the same time cannot both
    ''' build an instance and run the stored procedure twice.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As EConst
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New EConst
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Private, so GetInstance is the only way to obtain the settings. The signature step must come
    ''' after the settings step because it branches on Firma.
    ''' </summary>
    Private Sub New()
        ' Only row 0 is read and any further rows are ignored. Using disposes the table as soon as
        ' the columns have been copied.
        Using dt As DataTable = DataLayer.GetInstance.GetDataTable("EXEC E_FATURA_SABITLAR").Value
            ' A null table or an empty result leaves every field at its declared initializer, for
            ' example FaturaTipi 1 and all flags False.
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                FaturaTipi = Sabitler.Conv.CInt_(dt.Rows(0)("E_FATURA_TIPI"), 0)
                AciklamaYolla = Sabitler.Conv.CBool_(dt.Rows(0)("EFATURA_ACIKLAMA_YOLLA"), False)
                DovizTakip = Sabitler.Conv.CBool_(dt.Rows(0)("DOVIZ_TAKIP"), False)
                EknotYolla = Sabitler.Conv.CBool_(dt.Rows(0)("E_FATURA_EKNOT"), False)
                BakiyeYolla = Sabitler.Conv.CBool_(dt.Rows(0)("E_FATURADA_BAKIYE_GIDER"), False)
                IrsaliyeGitmez = Sabitler.Conv.CBool_(dt.Rows(0)("E_FATURADA_IRSALIYE_GITMEZ"), False)
                SiparisGitmez = Sabitler.Conv.CBool_(dt.Rows(0)("E_FATURADA_SIPARIS_GITMEZ"), False)
                ' The integer is cast to the enum without a range check. A stored 12, for example,
                ' is kept as Firma 12 and matches neither signature branch.
                Firma = CType(Sabitler.Conv.CInt_(dt.Rows(0)("E_FATURA_FIRMA"), 0), Enumlar.Firmalar)
                KaptmaGonderilir = Sabitler.Conv.CBool_(dt.Rows(0)("E_FATURA_KAPATMA"), False)
            End If
        End Using
        ' This runs after the Using block because it reads the Firma value set from the row. In
        ' this branch all three lists are filled; in the other branch only Signature is.
        If Firma = Enumlar.Firmalar.DIGITAL_PLANET Then
            AddSignatureDigitalPlanet()
            AddSignaturaDigitalPlanetIrsaliye()
            AddSignatureDitalPlanetMustahsil()
        ElseIf Firma = Enumlar.Firmalar.KOLAYSOFT Then
            AddSignatureKolaySoft()
        End If
    End Sub

    Private Sub AddSignatureKolaySoft()
        ' Clearing first means a repeated call replaces the fragment instead of appending a second
        ' copy.
        Signature.Clear()
        Signature.Add("<cac:Signature>")
        ' The same identifier appears again in PartyIdentification below, so both lines must be
        ' changed together.
        Signature.Add("<cbc:ID schemeID='VKN_TCKN'>4620553774</cbc:ID>")
        Signature.Add("<cac:SignatoryParty>")
        Signature.Add("<cac:PartyIdentification>")
        Signature.Add("<cbc:ID schemeID='VKN'>4620553774</cbc:ID>")
        Signature.Add("</cac:PartyIdentification>")
        Signature.Add("<cac:PostalAddress>")
        Signature.Add("<cbc:Room/>")
        Signature.Add("<cbc:StreetName/>")
        Signature.Add("<cbc:BuildingName/>")
        Signature.Add("<cbc:BuildingNumber/>")
        Signature.Add("<cbc:CitySubdivisionName>cankaya</cbc:CitySubdivisionName>")
        Signature.Add("<cbc:CityName>Ankara</cbc:CityName>")
        Signature.Add("<cbc:PostalZone/>")
        Signature.Add("<cbc:Region/>")
        Signature.Add("<cac:Country>")
        Signature.Add("<cbc:Name>Türkiye</cbc:Name>")
        Signature.Add("</cac:Country>")
        Signature.Add("</cac:PostalAddress>")
        Signature.Add("</cac:SignatoryParty>")
        Signature.Add("<cac:DigitalSignatureAttachment>")
        Signature.Add("<cac:ExternalReference>")
        ' The leading # makes the URI a same-document reference to an element by its Id.
        Signature.Add("<cbc:URI>#Signature_GIB2016000035829</cbc:URI>")
        Signature.Add("</cac:ExternalReference>")
        Signature.Add("</cac:DigitalSignatureAttachment>")
        Signature.Add("</cac:Signature>")
    End Sub

    Private Sub AddSignaturaDigitalPlanetIrsaliye()
        SignatureIrsaliye.Clear()
        SignatureIrsaliye.Add("<cac:Signature>")
        ' The identifier here differs from the one in the invoice Signature list, and it also
        ' appears twice in this list.
        SignatureIrsaliye.Add("<cbc:ID schemeID='VKN_TCKN'>2650702563</cbc:ID>")
        SignatureIrsaliye.Add("<cac:SignatoryParty>")
        SignatureIrsaliye.Add("<cac:PartyIdentification>")
        SignatureIrsaliye.Add("<cbc:ID schemeID='VKN'>2650702563</cbc:ID>")
        SignatureIrsaliye.Add("</cac:PartyIdentification>")
        SignatureIrsaliye.Add("<cac:PostalAddress>")
        SignatureIrsaliye.Add("<cbc:BuildingNumber>0</cbc:BuildingNumber>")
        SignatureIrsaliye.Add("<cbc:CitySubdivisionName>ESENLER</cbc:CitySubdivisionName>")
        SignatureIrsaliye.Add("<cbc:CityName>İstanbul</cbc:CityName>")
        SignatureIrsaliye.Add("<cac:Country>")
        SignatureIrsaliye.Add("<cbc:Name>Türkiye</cbc:Name>")
        SignatureIrsaliye.Add("</cac:Country>")
        SignatureIrsaliye.Add("</cac:PostalAddress>")
        SignatureIrsaliye.Add("</cac:SignatoryParty>")
        SignatureIrsaliye.Add("<cac:DigitalSignatureAttachment>")
        SignatureIrsaliye.Add("<cac:ExternalReference>")
        SignatureIrsaliye.Add("<cbc:URI>#Sign-Id-SignatureId-EIR2020000000115</cbc:URI>")
        SignatureIrsaliye.Add("</cac:ExternalReference>")
        SignatureIrsaliye.Add("</cac:DigitalSignatureAttachment>")
        SignatureIrsaliye.Add("</cac:Signature>")
    End Sub

    Private Sub AddSignatureDigitalPlanet()
        Signature.Clear()
        Signature.Add("<cac:Signature>")
        ' As in the other fragments, this identifier repeats inside PartyIdentification below.
        Signature.Add("<cbc:ID schemeID='VKN_TCKN'>2650167841</cbc:ID>")
        Signature.Add("<cac:SignatoryParty>")
        Signature.Add("<cac:PartyIdentification>")
        Signature.Add("<cbc:ID schemeID='VKN'>2650167841</cbc:ID>")
        Signature.Add("</cac:PartyIdentification>")
        Signature.Add("<cac:PartyName>")
        Signature.Add("<cbc:Name>Digital Planet Limited A.S</cbc:Name>")
        Signature.Add("</cac:PartyName>")
        Signature.Add("<cac:PostalAddress>")
        Signature.Add("<cbc:ID/>")
        Signature.Add("<cbc:StreetName/>")
        Signature.Add("<cbc:CitySubdivisionName>ESENLER</cbc:CitySubdivisionName>")
        Signature.Add("<cbc:CityName>İstanbul</cbc:CityName>")
        Signature.Add("<cac:Country>")
        Signature.Add("<cbc:Name>Türkiye</cbc:Name>")
        Signature.Add("</cac:Country>")
        Signature.Add("</cac:PostalAddress>")
        Signature.Add("<cac:PartyTaxScheme>")
        Signature.Add("<cac:TaxScheme>")
        Signature.Add("<cbc:Name>Esenler VD</cbc:Name>")
        Signature.Add("</cac:TaxScheme>")
        Signature.Add("</cac:PartyTaxScheme>")
        Signature.Add("<cac:Contact>")
        Signature.Add("<cbc:Telephone/>")
        Signature.Add("</cac:Contact>")
        Signature.Add("</cac:SignatoryParty>")
        Signature.Add("<cac:DigitalSignatureAttachment>")
        Signature.Add("<cac:ExternalReference>")
        ' The Mustahsil fragment reuses this same URI, while its signatory identifier differs.
        Signature.Add("<cbc:URI>#Sign-Id-SignatureId-DTP2015000000019</cbc:URI>")
        Signature.Add("</cac:ExternalReference>")
        Signature.Add("</cac:DigitalSignatureAttachment>")
        Signature.Add("</cac:Signature>")
    End Sub

    Private Sub AddSignatureDitalPlanetMustahsil()
        SignatureMustahsil.Clear()
        SignatureMustahsil.Add("<cac:Signature>")
        ' This identifier is repeated in PartyIdentification below and differs from the other two
        ' lists.
        SignatureMustahsil.Add("<cbc:ID schemeID='VKN_TCKN'>3820222140</cbc:ID>")
        SignatureMustahsil.Add("<cac:SignatoryParty>")
        SignatureMustahsil.Add("<cac:PartyIdentification>")
        SignatureMustahsil.Add("<cbc:ID schemeID='VKN'>3820222140</cbc:ID>")
        SignatureMustahsil.Add("</cac:PartyIdentification>")
        SignatureMustahsil.Add("<cac:PartyName>")
        SignatureMustahsil.Add("<cbc:Name>EVE ELEKTRONIK HIZMETLER VE TICARET ANONIM SIRKETI</cbc:Name>")
        SignatureMustahsil.Add("</cac:PartyName>")
        SignatureMustahsil.Add("<cac:PostalAddress>")
        SignatureMustahsil.Add("<cbc:BuildingNumber>0</cbc:BuildingNumber>")
        SignatureMustahsil.Add("<cbc:CitySubdivisionName>2016</cbc:CitySubdivisionName>")
        SignatureMustahsil.Add("<cbc:CityName>34</cbc:CityName>")
        SignatureMustahsil.Add("<cbc:PostalZone>34200</cbc:PostalZone>")
        SignatureMustahsil.Add("<cac:Country>")
        SignatureMustahsil.Add("<cbc:Name>Türkiye</cbc:Name>")
        SignatureMustahsil.Add("</cac:Country>")
        SignatureMustahsil.Add("</cac:PostalAddress>")
        SignatureMustahsil.Add("</cac:SignatoryParty>")
        SignatureMustahsil.Add("<cac:DigitalSignatureAttachment>")
        SignatureMustahsil.Add("<cac:ExternalReference>")
        SignatureMustahsil.Add("<cbc:URI>#Sign-Id-SignatureId-DTP2015000000019</cbc:URI>")
        SignatureMustahsil.Add("</cac:ExternalReference>")
        SignatureMustahsil.Add("</cac:DigitalSignatureAttachment>")
        SignatureMustahsil.Add("</cac:Signature>")
    End Sub

End Class
