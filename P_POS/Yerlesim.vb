Imports System.IO
Imports Newtonsoft.Json

Public Class Yerlesim

    ''' <summary>
    ''' Serialize writes and Deserialize reads this file, which sits next to the executable and
    ''' holds the location dictionary as JSON keyed by name.
    ''' </summary>
    Dim ReadOnly _dosya As String = IO.Path.Combine(Application.StartupPath, "yerlesim.txt")

    ''' <summary>
    ''' Stays Nothing until Yeni or a non-empty Deserialize fills it, and Add and Serialize use it
    ''' directly, so one of those must run first.
    ''' </summary>
    Private _locations As Dictionary(Of String, MasaLoaction)

    Private Shared _instance As Yerlesim
    Private Shared ReadOnly Lock As New Object()

    ''' <summary>
    ''' The lock makes sure only one instance is created across threads, so every caller shares this
    ''' one object and its dictionary.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As Yerlesim
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New Yerlesim
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Returns the stored object itself, so changing its fields changes the map. An unknown name,
    ''' or a map that was never loaded, gives a new MasaLoaction with the defaults 0, 0, 225, 85
    ''' instead of Nothing.
    ''' </summary>
    Public Function GetLocation(name As String) As MasaLoaction
        If Not IsNothing(_locations) Then
            If _locations.ContainsKey(name) Then Return _locations.Item(name)
        End If

        Return New MasaLoaction
    End Function

    ''' <summary>
    ''' Throws away all entries. The usual order is Yeni, then Add for each table, then Serialize.
    ''' </summary>
    Sub Yeni()
        _locations = New Dictionary(Of String, MasaLoaction)
    End Sub

    Sub Add(m As MasaLoaction, name As String)
        ' Dictionary.Add throws an ArgumentException if the name is already present.
        _locations.Add(name, m)
    End Sub
    Public Sub Serialize()
        ' An empty map writes nothing and leaves any existing file alone. The file is deleted
        ' first because FileMode.CreateNew fails when the file exists.
        If _locations.Count > 0 Then
            If IO.File.Exists(_dosya) Then
                IO.File.Delete(_dosya)
            End If
            Using fs = New IO.FileStream(_dosya, FileMode.CreateNew, FileAccess.Write)
                Using srw = New IO.StreamWriter(fs)
                    srw.Write(JsonConvert.SerializeObject(_locations))
                End Using
            End Using
        End If
    End Sub
    Public Sub Deserialize()
        ' The file is read only when nothing is held in memory, so locations that are already
        ' loaded or added are never overwritten.
        If IO.File.Exists(_dosya) AndAlso (IsNothing(_locations) OrElse _locations.Count = 0) Then
            Dim jsonString As String
            Dim fs As New IO.FileStream(_dosya, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using sr = New IO.StreamReader(fs)
                jsonString = sr.ReadToEnd
            End Using

            ' An empty file leaves the map unchanged.
            If jsonString.ExNotEmpty Then
                _locations = JsonConvert.DeserializeObject(Of Dictionary(Of String, MasaLoaction))(jsonString)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike Deserialize, this always reloads from the file after writing, even when the map is
    ''' already filled, and then asks Masalar to refill its list.
    ''' </summary>
    Public Sub SerializeDeserialize()
        Serialize()
        If IO.File.Exists(_dosya) Then
            Dim jsonString As String
            Dim fs As New IO.FileStream(_dosya, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using sr = New IO.StreamReader(fs)
                jsonString = sr.ReadToEnd
            End Using
            If jsonString.ExNotEmpty Then
                _locations = JsonConvert.DeserializeObject(Of Dictionary(Of String, MasaLoaction))(jsonString)
                Masalar.GetInstance.ListeyiDoldur()
            End If
        End If
    End Sub
End Class

Public Class MasaLoaction
    Public Sub New()
        X = 0
        Y = 0
        W = 225
        H = 85
    End Sub
    Public X As Integer
    Public Y As Integer
    Public W As Integer
    Public H As Integer
End Class
