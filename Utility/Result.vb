''' <summary>
''' A value with the error that may have come instead of it. It widens to its value, so a call that
''' returns Result(Of Integer) can stand where an Integer is wanted.
''' </summary>
Public Class Result(Of T)
    Public Property Value As T
    Public Property IsError As Boolean
    Public Property ErrorMessage As String

    ''' <summary>True when no value came, e.g. a query that found no row.</summary>
    Public ReadOnly Property IsNullValue As Boolean
        Get
            Return IsNothing(Value)
        End Get
    End Property

    Public Shared Widening Operator CType(ByVal result As Result(Of T)) As T
        If IsNothing(result) Then Return Nothing
        Return result.Value
    End Operator
End Class

Public Class ResulBoolen
    Inherits Result(Of Boolean)
End Class

Public Class ResulLong
    Inherits Result(Of Long)
End Class

''' <summary>
''' DataLayer's answer to a query. NotNothing is True only when the query ran and gave at least one row.
''' </summary>
Public NotInheritable Class ResultDataTable
    Inherits Result(Of DataTable)
    Implements IDisposable

    Public ReadOnly Property NotNothing As Boolean
        Get
            Return Not IsError AndAlso Not IsNothing(Value) AndAlso Value.Rows.Count > 0
        End Get
    End Property

    ''' <summary>The opposite of NotNothing: an error, no table or no row.</summary>
    Public ReadOnly Property NullOrEmpty As Boolean
        Get
            Return Not NotNothing
        End Get
    End Property

    ''' <summary>The rows of the table; none when the query failed.</summary>
    Public ReadOnly Property Rows As DataRowCollection
        Get
            Return If(Value, New DataTable).Rows
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not IsNothing(Value) Then Value.Dispose()
    End Sub
End Class

Public Class UtilityException
    Inherits Exception

    ''' <summary>Where the error was raised, e.g. "Belge.BelgeDogrula".</summary>
    Public Property Nerden As String

    ''' <summary>Set when the document is to be held back (Erteleme) instead of retried.</summary>
    Public Property Beklet As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal message As String, Optional ByVal nerden As String = "")
        MyBase.New(message)
        Me.Nerden = nerden
    End Sub
End Class
