''' <summary>
''' Manages the folders for e-document PDFs and UBL XML and builds the file names inside them.
''' GetInstance creates the single instance lazily. Its constructor derives four subfolder paths
''' from ConstEBelge.GetInstance.Klasor and creates any folder that is missing. PDFs are named
''' "belgeNo -- uid.pdf" under an incoming or a sent folder, and XML files "uid.xml" under Ubl. The
''' Exist and Path methods rebuild exactly the names the Save methods write, so all of these formats
''' must change together.
''' </summary>
Public Class Filing

    Private Shared _instance As Filing
    ''' <summary>
    ''' These paths are assigned only in the constructor. A later change to Klasor is not seen by
    ''' this instance.
    ''' </summary>
    Private ReadOnly _pdfPathGet, _pdfPathSend, _xmlPathGet, _temp As String
    Private Shared ReadOnly Lock As New Object

    Public Shared ReadOnly Property GetInstance As Filing
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New Filing
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' The paths must be assigned before DirectoryControl runs, because it creates these same
    ''' folders.
    ''' </summary>
    Private Sub New()
        _pdfPathGet = ConstEBelge.GetInstance.Klasor & "\Pdf_gelen"
        _pdfPathSend = ConstEBelge.GetInstance.Klasor & "\Pdf_gonderilen"
        _xmlPathGet = ConstEBelge.GetInstance.Klasor & "\Ubl"
        _temp = ConstEBelge.GetInstance.Klasor & "\Temp"
        DirectoryControl()
    End Sub

    ''' <summary>
    ''' Example: belgeNo "A1" and uid "U9" give "Klasor\Pdf_gelen\A1 -- U9.pdf". Unlike the XML
    ''' names, the PDF names do not trim the uid.
    ''' </summary>
    Private Shared ReadOnly _ayrac As String = " -- "

    Public Function PdfPathGet(ebelgeUid As String, belgeNo As String) As String
        Return _pdfPathGet & "\" & belgeNo & _ayrac & ebelgeUid & ".pdf"
    End Function

    Public Function PdfPathSend(ebelgeUid As String, belgeNo As String) As String
        Return _pdfPathSend & "\" & belgeNo & _ayrac & ebelgeUid & ".pdf"
    End Function

    Public Function PdfExistGet(ebelgeUid As String, belgeNo As String) As Boolean
        Return IO.File.Exists(_pdfPathGet & "\" & belgeNo & _ayrac & ebelgeUid & ".pdf")
    End Function

    Public Function PdfExistSend(ebelgeUid As String, belgeNo As String) As Boolean
        Return IO.File.Exists(_pdfPathSend & "\" & belgeNo & _ayrac & ebelgeUid & ".pdf")
    End Function

    ''' <summary>
    ''' isGelen True writes to the incoming folder and False to the sent folder. The return value is
    ''' the full path that was written.
    ''' </summary>
    Public Function SavePdf(ebelgeUid As String, icerik As Byte(), isGelen As Boolean, belgeNo As String) As String
        Dim dosya As String
        If isGelen Then
            dosya = SavePdfGet(ebelgeUid, icerik, belgeNo)
        Else
            dosya = SendPdfSend(ebelgeUid, icerik, belgeNo)
        End If
        Return dosya
    End Function

    Private Function SavePdfGet(ebelgeUid As String, icerik As Byte(), belgeNo As String) As String
        Dim dosya As String = _pdfPathGet & "\" & belgeNo & _ayrac & ebelgeUid & ".pdf"
        ' A previous file with the same number and uid is replaced.
        If My.Computer.FileSystem.FileExists(dosya) Then My.Computer.FileSystem.DeleteFile(dosya)
        IO.File.WriteAllBytes(dosya, icerik)
        Return dosya
    End Function

    Private Function SendPdfSend(ebelgeUid As String, icerik As Byte(), belgeNo As String) As String
        Dim dosya As String = _pdfPathSend & "\" & belgeNo & _ayrac & ebelgeUid & ".pdf"
        If My.Computer.FileSystem.FileExists(dosya) Then My.Computer.FileSystem.DeleteFile(dosya)
        IO.File.WriteAllBytes(dosya, icerik)
        Return dosya
    End Function

    Public Function SaveXml(ebelgeUid As String, icerik As Byte()) As String
        ' The uid is trimmed for the file name, as in UblExistGet and UblPathGet,
        ' so the same uid finds the same file.
        Dim dosya As String = _xmlPathGet & "\" & ebelgeUid.Trim & ".xml"
        If My.Computer.FileSystem.FileExists(dosya) Then My.Computer.FileSystem.DeleteFile(dosya)
        IO.File.WriteAllBytes(dosya, icerik)
        Return dosya
    End Function

    Public Function UblExistGet(ebelgeUid As String) As Boolean
        Return IO.File.Exists(_xmlPathGet & "\" & ebelgeUid.Trim & ".xml")
    End Function

    Public Function UblPathGet(ebelgeUid As String) As String
        Return _xmlPathGet & "\" & ebelgeUid.Trim & ".xml"
    End Function

    ''' <summary>
    ''' Nothing happens when the file does not exist.
    ''' </summary>
    Public Function DeleteFile(fileName As String)
        If IO.File.Exists(fileName) Then IO.File.Delete(fileName)
    End Function

    ''' <summary>
    ''' Public, so it can be called again to recreate folders removed while the program runs. It
    ''' also creates the Klasor, KlasorFatura, KlasorIrsaliye and KlasorMustahsil folders from
    ''' ConstEBelge.
    ''' </summary>
    Public Sub DirectoryControl()
        If Not My.Computer.FileSystem.DirectoryExists(ConstEBelge.GetInstance.Klasor) Then My.Computer.FileSystem.CreateDirectory(ConstEBelge.GetInstance.Klasor)
        If Not My.Computer.FileSystem.DirectoryExists(ConstEBelge.GetInstance.KlasorFatura) Then My.Computer.FileSystem.CreateDirectory(ConstEBelge.GetInstance.KlasorFatura)
        If Not My.Computer.FileSystem.DirectoryExists(ConstEBelge.GetInstance.KlasorIrsaliye) Then My.Computer.FileSystem.CreateDirectory(ConstEBelge.GetInstance.KlasorIrsaliye)
        If Not My.Computer.FileSystem.DirectoryExists(ConstEBelge.GetInstance.KlasorMustahsil) Then My.Computer.FileSystem.CreateDirectory(ConstEBelge.GetInstance.KlasorMustahsil)
        If Not My.Computer.FileSystem.DirectoryExists(_pdfPathGet) Then My.Computer.FileSystem.CreateDirectory(_pdfPathGet)
        If Not My.Computer.FileSystem.DirectoryExists(_pdfPathSend) Then My.Computer.FileSystem.CreateDirectory(_pdfPathSend)
        If Not My.Computer.FileSystem.DirectoryExists(_xmlPathGet) Then My.Computer.FileSystem.CreateDirectory(_xmlPathGet)
        If Not My.Computer.FileSystem.DirectoryExists(_temp) Then My.Computer.FileSystem.CreateDirectory(_temp)
    End Sub

End Class
