Imports P_POS.Sabitler
Imports Utility.Util

''' <summary>
''' Keeps track of the caller pop-ups by finding ComingCall forms in Application.OpenForms by their
''' Name. No list of its own is kept, so any window with that Name is treated as a caller pop-up.
''' </summary>
Public Class CallerManeger
    Private Const COMING_CALL_NAME As String = "ComingCall"
    ''' <summary>
    ''' Holds a snapshot of one pop-up: its number, order, position, size and call count. This is
    ''' enough for Refresh to rebuild the pop-up after the original form has been disposed.
    ''' </summary>
    Private Class ComingCalInfo
        Public Phone As String
        Public entInfo As CallerEntInfo
        Public Location As Point
        Public Size As Size
        Public AramaSayisi As Integer
    End Class

    ''' <summary>
    ''' Lazy(Of T) with the default mode builds the single instance on first access in a thread-safe
    ''' way. Together with the private constructor, this keeps every caller on the same manager.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of CallerManeger) = New Lazy(Of CallerManeger)(Function() New CallerManeger())
    Public Shared ReadOnly Property GetInstance() As CallerManeger
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Refresh closes every pop-up and then reopens them from snapshots. The reopened forms keep
    ''' their numbers, orders, call counts and stacking order, but do not play the sound again.
    ''' </summary>
    Public Sub Refresh()
        Dim openedComingCalls = CloseComingCall()
        If openedComingCalls.Count > 0 Then OpenComingCalls(openedComingCalls)

        If Re Then
            IptalIstekleri.GetInstance.Close()
        End If
    End Sub

    Public Sub Open(ByVal phone As String, Optional ByVal sound As Boolean = True, Optional ByVal location As Point = Nothing, Optional ByVal size As Size = Nothing, Optional ByVal aramaSayisi As Integer = 1, Optional ByVal entInfo As CallerEntInfo = Nothing)
        ' The number is formatted before the duplicate check, so an incoming raw number matches
        ' the formatted text already shown in an open pop-up.
        phone = CheckNorsatiaMenu(phone)
        OpenForm(phone, sound, location, size, aramaSayisi, entInfo)
    End Sub

    Public Sub TopMost(ByVal value As Boolean)
        For Each item As Form In Application.OpenForms
            If item.Name = COMING_CALL_NAME Then
                item.TopMost = value
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of callForm among the open pop-ups, in OpenForms order. Forms
    ''' are compared by window handle. If the form is not found, the result falls back to 1.
    ''' </summary>
    Public Function Sequence(ByVal callForm As ComingCall) As Integer
        Dim number As Integer
        For Each item As Form In Application.OpenForms
            If item.Name = COMING_CALL_NAME Then
                number += 1
                If TryCast(item, ComingCall).Handle = callForm.Handle Then Return number
            End If
        Next
        Return 1
    End Function

    Private Function CloseComingCall() As List(Of ComingCalInfo)
        Dim openedComingCalls = New List(Of ComingCalInfo)
        ' The loop runs backwards because Close removes the form from OpenForms. A forward index
        ' would skip entries.
        For i = Application.OpenForms.Count - 1 To 0 Step -1
            Dim item = Application.OpenForms(i)
            If item.Name = COMING_CALL_NAME Then
                Dim value As ComingCalInfo = GetComingCalInfo(TryCast(item, ComingCall))
                ' Duplicates found during the backward scan are dropped, so only the most recently
                ' opened form for a caller or order is kept.
                If Not IsAddedComingInfo(openedComingCalls, value) Then
                    openedComingCalls.Add(GetComingCalInfo(TryCast(item, ComingCall)))
                End If
                item.Close()
                item.Dispose()
            End If
        Next

        ' The backward scan collects the forms newest first. Reversing restores the opening order,
        ' so forms opened as A, B, C come back as A, B, C.
        If openedComingCalls.Count > 0 Then
            Dim lst = New List(Of ComingCalInfo)
            For i = openedComingCalls.Count - 1 To 0 Step -1
                lst.Add(openedComingCalls(i))
            Next
            Return lst
        End If

        Return openedComingCalls
    End Function

    ''' <summary>
    ''' A snapshot without an order is matched by its phone text. A snapshot with an order is
    ''' matched only against entries that also have an order, by Order.Id.
    ''' </summary>
    Private Function IsAddedComingInfo(ByVal list As List(Of ComingCalInfo), ByVal value As ComingCalInfo) As Boolean
        For Each item In list
            If IsNothing(value.entInfo) Then
                If item.Phone = value.Phone Then Return True
            Else
                If Not IsNothing(item.entInfo) AndAlso item.entInfo.Order.Id = value.entInfo.Order.Id Then Return True
            End If
        Next
        Return False
    End Function
    Private Sub OpenComingCalls(ByVal openedComingCalls As List(Of ComingCalInfo))
        If openedComingCalls.Count > 0 Then
            For Each item In openedComingCalls
                Open(item.Phone, False, item.Location, item.Size, item.AramaSayisi, item.entInfo)
            Next
        End If
    End Sub

    Private Function GetComingCalInfo(ByVal item As ComingCall) As ComingCalInfo
        Dim value As New ComingCalInfo
        value.Phone = item.TELEFON_TXT.Text
        value.entInfo = item.EntOrder
        value.Location = item.Location
        value.Size = item.Size
        value.AramaSayisi = item.ComingCallCount
        Return value
    End Function

    Private Function CheckNorsatiaMenu(ByVal telefon As String) As String
        ' The TrimRakam result is cut to its last 10 characters and padded on the left with "1".
        ' For example, "12345" becomes "1111112345", which is then shown as "(111)111-2345".
        Dim _10lu = Right(TrimRakam(telefon), 10).PadLeft(10, "1"c)
        ' A Long drops a leading zero. The "(0##)" pattern puts the zero back, so a value read
        ' from "0212345678" prints as "(021)234-5678".
        If _10lu.StartsWith("0") Then
            telefon = Clng_(Right(TrimRakam(telefon), 10).PadLeft(10, "1"c), 0).ToString("(0##)###-####")
        Else
            telefon = Clng_(Right(TrimRakam(telefon), 10).PadLeft(10, "1"c), 0).ToString("(###)###-####")
        End If

        Return telefon
    End Function

    Private Sub OpenForm(ByVal telefon As String, Optional ByVal sound As Boolean = True, Optional ByVal location As Point = Nothing, Optional ByVal size As Size = Nothing, Optional ByVal aramaSayisi As Integer = 1, Optional ByVal entInfo As CallerEntInfo = Nothing)
        'Eğer zaten açıksa dolayı ile gelen arama ekranı tekrar açılmayacaktır ve yükseltilmeyecektir.
        If IsOpenedComingForm(telefon, entInfo) Then Exit Sub

        Dim firstScreen As Screen = Screen.AllScreens(0)
        Dim callForm As New ComingCall With {.StartPosition = FormStartPosition.Manual}
        ' When no position is given (0,0), the pop-up is placed at the top-right corner of the
        ' first screen, using the default form's width.
        If IsNothing(location) OrElse (location.X = 0 AndAlso location.Y = 0) Then
            callForm.Location = New Point(firstScreen.Bounds.Width - My.Forms.ComingCall.Width, 0)
        Else
            callForm.Location = location
        End If

        If IsNothing(size) OrElse (size.Width = 250 AndAlso size.Height = 125) Then
            callForm.Size = size
            callForm.SetSizeMin()
        End If

        callForm.TELEFON_TXT.Text = telefon
        callForm.ComingCallCount = aramaSayisi
        callForm.Sound = sound
        If Not IsNothing(entInfo) Then callForm.EntOrder = entInfo
        callForm.Show()
    End Sub

    Private Function IsOpenedComingForm(ByVal telefon As String, Optional ByVal entInfo As CallerEntInfo = Nothing) As Boolean
        'Arama ekranı daha öne açılmışsa arama sayısını 1'e set ediyoruz ve return true yapıyoruz
        For Each item As Form In Application.OpenForms
            If item.Name = COMING_CALL_NAME Then
                Dim callForm As ComingCall = TryCast(item, ComingCall)
                ' An order Id is compared only when both the new call and the open form have an
                ' order. In every other case the phone text decides.
                If Not IsNothing(entInfo) AndAlso Not IsNothing(callForm.EntOrder) Then
                    If entInfo.Order.Id = callForm.EntOrder.Order.Id Then
                        callForm.ComingCallCount = 1
                        Return True
                    End If
                Else
                    If callForm.TELEFON_TXT.Text = telefon Then
                        callForm.ComingCallCount = 1
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

End Class

''' <summary>
''' Shares the id of the active sales screen across the app through one lazily created instance,
''' guarded by a lock.
''' </summary>
Public Class CallerState
    Public Event PosEkraniChanged(id As Long)
    Private Shared _instance As CallerState
    Private Shared ReadOnly Lock As New Object()
    Public Shared ReadOnly Property GetInstance As CallerState
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New CallerState()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private Sub New()

    End Sub

    Public PosEkraniChangedId As Long
    Public Sub SetState(id As Long)
        ' The id is stored before the event is raised, so handlers that read PosEkraniChangedId
        ' see the new value. Handlers run synchronously on the thread that calls SetState.
        PosEkraniChangedId = id
        RaiseEvent PosEkraniChanged(id)
    End Sub
End Class
