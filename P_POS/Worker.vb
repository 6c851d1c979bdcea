Imports System.Runtime.Caching
Imports P_POS.Enums
Imports SeriNo

''' <summary>
''' Bir task,bir thread veya bir thread havuzu ile siparişleri asenkron olarak(Async) toplamak için kullanılacak class
''' </summary>
''' <remarks>20.11.2018</remarks>
Public Class WorkerParameter
    Inherits QueryParameter
    Public Table As Utility.ResultDataTable
    Public Nesne As Object
    Public NesneTuru As NesneTipi

    ''' <summary>
    ''' Çağırıcı method bilgisi  Action olarak gönderilecek
    ''' </summary>
    ''' <remarks>20.11.2018</remarks>
    Public Calback As Action

    ''' <summary>
    ''' Only the object kind is set here; Table, Nesne, Calback and all the inherited query fields
    ''' keep their defaults until the caller assigns them.
    ''' </summary>
    Public Sub New(nesneninTuru As NesneTipi)
        Me.NesneTuru = nesneninTuru
    End Sub
End Class

Public Class QueryParameter

#Region "Constructor"

    Public Sub New()
    End Sub

#End Region

#Region "Fields"

    Public Sql As String

    Public Where As Hashtable
    ''' <summary>
    ''' GetCache and SetCache both start False, so a new instance neither reads from nor writes to
    ''' the cache unless the caller switches them on.
    ''' </summary>
    Public GetCache As Boolean = False

    Public SetCache As Boolean = False

    Public Duration As Integer = 120

#End Region

#Region "Methods"

    ''' <summary>
    ''' The text is Sql followed by each key and value, each written as its length, ":" and the text,
    ''' so different filters never give the same text. For example, Sql "SELECT * FROM T" with Where
    ''' {"id": 5} gives "SELECT * FROM T2:id1:5".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim _returnValue As Text.StringBuilder = New Text.StringBuilder()
        _returnValue.Append(Sql)
        ' When Where is Nothing, the result is just the Sql text.
        If Not IsNothing(Where) Then
            Dim enumerator As IDictionaryEnumerator = Where.GetEnumerator()
            While enumerator.MoveNext()
                Dim entry As DictionaryEntry = CType(enumerator.Current, DictionaryEntry)
                Dim anahtar As String = entry.Key.ToString()
                Dim deger As String = Convert.ToString(entry.Value)
                _returnValue.Append(anahtar.Length).Append(":"c).Append(anahtar)
                _returnValue.Append(deger.Length).Append(":"c).Append(deger)
            End While
        End If

        Return _returnValue.ToString()
    End Function

#End Region
End Class
