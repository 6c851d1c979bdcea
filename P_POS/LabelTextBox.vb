Imports System.ComponentModel

Partial Public Class LabelTextBox
    <Browsable(True)>
    <Category("Appearance")>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property Caption() As String
        Get
            Return Cacpion.Text
        End Get
        Set(ByVal value As String)
            Cacpion.Text = value
        End Set
    End Property

    ''' <summary>
    ''' CStr turns whatever EditValue holds into text, for example a numeric 12.5 held by the
    ''' numeric mask.
    ''' </summary>
    Public Property Value() As String
        Get
            Return CStr(TextEditX.EditValue)
        End Get
        Set(ByVal value As String)
            TextEditX.EditValue = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Replaces the caption with the result of Sabitler.Dil.Cevir and leaves blank captions
    ''' unchanged. A second call passes the text that was already converted.
    ''' </summary>
    Public Sub Cevir()
        Dim metin = Cacpion.Text
        If Not String.IsNullOrWhiteSpace(metin) Then
            Caption = Sabitler.Dil.Cevir(metin, True)
        End If
    End Sub
End Class
