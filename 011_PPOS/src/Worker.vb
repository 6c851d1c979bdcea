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
    ''' The text is Sql followed by each key and value written back to back with no separators. For
    ''' example, Sql "SELECT * FROM T" with Where {"id": 5} gives "SELECT * FROM Tid5".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim _returnValue As Text.StringBuilder = New Text.StringBuilder()
        _returnValue.Append(Sql)
        ' When Where is Nothing, the result is just the Sql text.
        If Not IsNothing(Where) Then
            Dim enumerator As IDictionaryEnumerator = Where.GetEnumerator()
            While enumerator.MoveNext()
                Dim entry As DictionaryEntry = CType(enumerator.Current, DictionaryEntry)
                _returnValue.Append(entry.Key.ToString())
                _returnValue.Append(entry.Value)
            End While
        End If

        Return _returnValue.ToString()
    End Function

#End Region
End Class
