''' <summary>
''' Describes a document request by UUID; the constructor sets UUID and output type, and binary data
''' defaults to included and compressed.
''' </summary>
Public Class MustahsilGetResponse

    Public Property documentId As String

    Public Property documentUuid As String

    Public Property outputType As String

    Public Property includeDocumentBinaryData As Boolean = True

    Public Property compressedBinaryData As Boolean = True


    Public Sub New(uid As String, outputType As String)
        Me.documentUuid = uid
        Me.outputType = outputType
    End Sub

End Class
