Imports System.IO
Imports Extensions

''' <summary>
''' One receipt: the header parsed from a line starting with 1, plus the item lines that follow it.
''' </summary>
Public Class BizerbaDto
    Public Info As BizerbaInfo
    Public Lines As New List(Of BizerbaLine)

    Public Sub New()
    End Sub

    Public Sub New(line As String)
        Info = New BizerbaInfo(line)
    End Sub

    Public Sub AddLine(line As String)
        Lines.Add(New BizerbaLine(line))
    End Sub

    ''' <summary>
    ''' Returns False without writing when there are no items. Otherwise it saves the receipt to
    ''' bekleyen under the name from Info.ToString and returns True.
    ''' </summary>
    Public Function EndOfFile() As Boolean
        If Lines.ExEmptyList Then
            Return False
        End If

        Dim filePath As String = Path.Combine(BizerbaDosyaYolu, "bekleyen", Info.ToString)
        Me.ExToFile(filePath)
        Return True

    End Function
End Class


Public Class BizerbaInfo
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Splits on semicolons and reads fields 1, 2, 5, 6, 7, 9 and 11, ignoring the rest. A line
    ''' with fewer than 12 fields throws on indexing. CInt_ and CDec_ are given 0 as their fallback.
    ''' </summary>
    Public Sub New(line As String)
        Dim spl = line.Split(";"c)
        ReceitNo = spl(1).ToString
        Reyon = CInt_(spl(2), 0)
        ReceiptOrder = CInt_(spl(5), 0)
        LineCount = CInt_(spl(6), 0)
        TotalWeight = CDec_(spl(7), 0D)
        TotalAmount = CDec_(spl(9), 0D)
        Time = spl(11).ExToDateFromString
    End Sub

    Public ReceitNo As String
    Public Reyon As Int32
    Public ReceiptOrder As Int32
    Public LineCount As Int32
    Public TotalWeight As Decimal
    Public TotalAmount As Decimal
    Public Time As Date

    ''' <summary>
    ''' Doubles as the file name for EndOfFile and NoFile. Every dot is removed: with a dot decimal
    ''' separator, ReceitNo A, Reyon 3, order 1, count 2, weight 1.25 and amount 10.50 give
    ''' A-3-1-2-125-1050 followed by the time.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return $"{ReceitNo}-{Reyon}-{ReceiptOrder}-{LineCount}-{TotalWeight}-{TotalAmount}-{Time.ExToString}".Replace(".", "")
    End Function

    ''' <summary>
    ''' -1 means not checked yet; 1 means no marker file was found; any other value means one
    ''' exists.
    ''' </summary>
    Private _noFile As Int32 = -1

    ''' <summary>
    ''' True when no file named from ToString with a .xxx extension exists in bekleyen. The first
    ''' result is cached, so a marker created later is not seen by this instance.
    ''' </summary>
    Public ReadOnly Property NoFile As Boolean
        Get
            If _noFile = -1 Then
                Dim filePath As String = Path.Combine(BizerbaDosyaYolu, "bekleyen", $"{ToString}.xxx")
                Dim ret As Boolean = Not File.Exists(filePath)
                _noFile = ret.ToInteger(0)
                Return ret
            End If
            Return _noFile = 1
        End Get
    End Property
End Class

Public Class BizerbaLine
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reads fields 1, 3, 6, 7, 8 and 9; a line with fewer than 10 fields throws. Weight is parsed
    ''' as an integer, unlike the decimal TotalWeight in the header.
    ''' </summary>
    Public Sub New(line As String)
        Dim spl = line.Split(";"c)
        ReceitNo = spl(1).ToString
        PluNo = CInt_(spl(3), 0)
        Count = CInt_(spl(7), 0)
        UnitPrice = CDec_(spl(6), 0D)
        Weight = CInt_(spl(8), 0)
        Amount = CDec_(spl(9), 0D)
    End Sub

    Public ReceitNo As String
    Public PluNo As Int32
    Public UnitPrice As Decimal
    Public Weight As Int32
    Public Amount As Decimal
    Public Count As Int32
End Class
