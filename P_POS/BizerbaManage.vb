Imports System.IO

Public Class BizerbaManage
    Public BizerbaDtos As New List(Of BizerbaDto)

    ''' <summary>
    ''' Path of a receipt file inside the bekleyen folder under BizerbaDosyaYolu.
    ''' </summary>
    Public Function GetPath(fileName As String) As String
        Return Path.Combine(BizerbaDosyaYolu, "bekleyen", fileName)
    End Function

    ''' <summary>
    ''' Computed once at construction from BizerbaDosyaYolu.
    ''' </summary>
    Private _path As String = Path.Combine(BizerbaDosyaYolu, "ticket.log")

    ''' <summary>
    ''' Reads ticket.log with FileShare.ReadWrite so another process can keep writing to it. A line
    ''' starting with 1 begins a new receipt. A line starting with 2 adds an item only while that
    ''' receipt has no .xxx marker. A line starting with 4 closes the receipt: it is written and
    ''' listed only if it has items. Other lines, and any 2 or 4 line before the first 1, are
    ''' ignored.
    ''' </summary>
    Public Sub Manege()
        Dim dto As BizerbaDto

        If Not File.Exists(_path) Then
            Return
        End If


        Using os As FileStream = New FileStream(_path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using sr As StreamReader = New StreamReader(os)
                Dim line As String = sr.ReadLine()
                While Not IsNothing(line)
                    If line.StartsWith("1") Then
                        dto = New BizerbaDto(line)
                    Else

                        If Not IsNothing(dto) AndAlso dto.Info.NoFile AndAlso line.StartsWith("2") Then
                            dto.AddLine(line)

                        Else

                            If (Not IsNothing(dto)) AndAlso line.StartsWith("4") Then
                                If (dto.EndOfFile()) Then
                                    BizerbaDtos.Add(dto)
                                End If
                            End If
                        End If
                    End If
                    line = sr.ReadLine()
                End While

            End Using
        End Using
    End Sub


End Class
