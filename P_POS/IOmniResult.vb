' Two result types describe the outcome of a cash-register request: OmniResultSucces sets Success
' to True and OmniResultError sets it to False. Each constructor fills only the fields it takes,
' so StatusCode stays 0 and the strings stay Nothing otherwise. Either subclass can parse its
' ResponseString into a ResultCodeMessage through CodeMessage.
Imports Extensions
Imports Newtonsoft.Json

''' <summary>
''' Success is set by the subclass constructor, not derived from StatusCode, so an OmniResultSucces
''' can still carry a non-200 code.
''' </summary>
Public Class IOmniResult

    Public Success As Boolean
    Public StatusCode As Integer
    Public ResponseString As String
    Public ErrorMessage As String

End Class

Public Class OmniResultSucces
    Inherits IOmniResult

    Public Sub New(statusCode As Integer, responseString As String)
        Success = True
        Me.StatusCode = statusCode
        Me.ResponseString = responseString
    End Sub

    Public Sub New(responseString As String)
        Success = True
        Me.ResponseString = responseString
    End Sub

    Public Sub New(responseString As String, errorMessage As String)
        Success = True
        Me.ResponseString = responseString
        Me.ErrorMessage = errorMessage
    End Sub

    Public Sub New()
        Success = True
    End Sub

    Public ReadOnly Property CodeMessage As ResultCodeMessage
        Get
            ' Parsing runs only when the body contains the substring "id" anywhere, so a body such
            ' as {"code":0} skips parsing and gets the fallback below.
            If ResponseString.ExNotEmpty AndAlso ResponseString.Contains("id") Then
                Try
                    Return JsonConvert.DeserializeObject(Of ResultCodeMessage)(ResponseString)
                Catch ex As JsonException
                End Try
            End If

            ' Fallback used when the body is empty, lacks "id" or fails JSON parsing.
            Return New ResultCodeMessage With {.Code = -1, .Message = "not found message"}
        End Get
    End Property

End Class

Public Class OmniResultError
    Inherits IOmniResult

    Public Sub New(statusCode As Integer, responseString As String)
        Success = False
        Me.StatusCode = statusCode
        Me.ResponseString = responseString
    End Sub

    Public Sub New(responseString As String)
        Success = False
        Me.ResponseString = responseString
    End Sub

    Public Sub New(responseString As String, errorMessage As String)
        Success = False
        Me.ResponseString = responseString
        Me.ErrorMessage = errorMessage
    End Sub

    Public Sub New()
        Success = False
    End Sub

    ''' <summary>
    ''' Same test and fallback as OmniResultSucces.CodeMessage.
    ''' </summary>
    Public ReadOnly Property CodeMessage As ResultCodeMessage
        Get
            If ResponseString.ExNotEmpty AndAlso ResponseString.Contains("id") Then
                Try
                    Return JsonConvert.DeserializeObject(Of ResultCodeMessage)(ResponseString)
                Catch ex As JsonException
                End Try
            End If

            Return New ResultCodeMessage With {.Code = -1, .Message = "not found message"}
        End Get
    End Property
End Class
