''' <summary>
'''     Sirali Gelen Arama ekraninin acilmasindan sorumlu sinif.
''' </summary>
Public Class CallerManeger
    ''' <summary>
    ''' ComingCall popups are found by this form Name, not by type, in every loop over
    ''' Application.OpenForms below, so the ComingCall form must keep this Name for closing,
    ''' ordering and duplicate checks to work.
    ''' </summary>
    Private Const COMING_CALL_NAME As String = "ComingCall"

    ''' <summary>
    ''' Lazy(Of T) builds the single instance on the first read of GetInstance, and its default mode
    ''' is thread-safe; the private constructor keeps this the only instance.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of CallerManeger) = New Lazy(Of CallerManeger)(Function() New CallerManeger())

    Public Sub Refresh()

        ' Every open popup is closed and its phone, order, location, size and count are captured;
        ' these are then reopened without sound, which rebuilds each popup in its original
        ' position.
        Dim openedComingCalls = CloseComingCall()
        If openedComingCalls.Count > 0 Then
            OpenComingCalls(openedComingCalls)
        End If

        If Sabitler.Re Then
            IptalIstekleri.GetInstance.Close()
        End If

    End Sub

    Public Sub Open(phone As String, Optional sound As Boolean = True, Optional location As Point = Nothing, Optional size As Size = Nothing, Optional aramaSayisi As Integer = 1, Optional entInfo As CallerEntInfo = Nothing)
        ' The phone is normalized before OpenForm's duplicate check, so popups are compared on the
        ' formatted text stored in TELEFON_TXT.
        phone = CheckNorsatiaMenu(phone)
        OpenForm(phone, sound, location, size, aramaSayisi, entInfo)
    End Sub

    Public Sub TopMost(value As Boolean)
        For Each openedForm As Form In Application.OpenForms
            If openedForm.Name = COMING_CALL_NAME Then
                openedForm.TopMost = value
            End If
        Next
    End Sub

    ''' <summary>
    '''     Acik formlarin sirasina gore popup sirasi belirleniyor.
    ''' </summary>
    Public Function Sequence(callForm As ComingCall) As Integer

        ' The popup's position is its 1-based rank among ComingCall forms in OpenForms order,
        ' matched by window Handle; for example, the third popup returns 3. A form that is not
        ' found yields 1.
        Dim i As Integer
        For Each openedForm As Form In Application.OpenForms
            If openedForm.Name = COMING_CALL_NAME Then
                i += 1
                If TryCast(openedForm, ComingCall).Handle = callForm.Handle Then
                    Return i
                End If
            End If
        Next

        Return 1

    End Function

    Private Function CloseComingCall() As List(Of ComingCalInfo)

        Dim comings As New List(Of ComingCalInfo)
        ' The loop runs backwards because closing a form removes it from Application.OpenForms; a
        ' forward index would skip the entry that moves into the freed slot.
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Dim openedForm = Application.OpenForms(i)
            If openedForm.Name = COMING_CALL_NAME Then

                Dim comingInfo = GetComingCalInfo(TryCast(openedForm, ComingCall))
                ' Popups with the same order Id, or without an order and with the same phone, are
                ' reopened only once.
                If Not IsAddedComingInfo(comings, comingInfo) Then
                    comings.Add(GetComingCalInfo(TryCast(openedForm, ComingCall)))
                End If
                openedForm.Close()
                openedForm.Dispose()
            End If
        Next
        If comings.Count > 0 Then
            Dim comingsOrdered As New List(Of ComingCalInfo)

            ' Forms were collected last-to-first, so reversing the list restores OpenForms order,
            ' and the reopened popups keep their earlier sequence.
            For i As Integer = comings.Count - 1 To 0 Step -1
                Dim coming = comings(i)
                comingsOrdered.Add(coming)
            Next
            Return comingsOrdered
        End If

        Return comings

    End Function

    Private Function IsAddedComingInfo(ByVal list As List(Of ComingCalInfo), ByVal value As ComingCalInfo) As Boolean

        For Each item As ComingCalInfo In list

            ' Without an order, items match on phone text; with one, only items that also carry an
            ' order match, and only on Order.Id, so phone-only items never match an order.
            If IsNothing(value.entInfo) Then
                If item.Phone = value.Phone Then
                    Return True
                End If
            Else
                If Not IsNothing(item.entInfo) Then
                    If item.entInfo.Order.Id = value.entInfo.Order.Id Then
                        Return True
                    End If
                End If
            End If

        Next
        Return False

    End Function

    Private Sub OpenComingCalls(ByVal openedComingCalls As List(Of ComingCalInfo))
        If openedComingCalls.Count > 0 Then
            For Each openedComingCall As ComingCalInfo In openedComingCalls
                Open(openedComingCall.Phone, False, openedComingCall.Location, openedComingCall.Size, openedComingCall.AramaSayisi, openedComingCall.entInfo)
            Next
        End If
    End Sub

    Private Function GetComingCalInfo(item As ComingCall) As ComingCalInfo
        Return New ComingCalInfo With {.Phone = item.TELEFON_TXT.Text,
                                       .entInfo = item.EntOrder,
                                       .Location = item.Location,
                                       .Size = item.Size,
                                       .AramaSayisi = item.ComingCallCount
                                      }
    End Function

    Private Function CheckNorsatiaMenu(telefon As String) As String
        ' Only digits are kept, the last 10 are taken and left-padded with "1". For example,
        ' "1234567" becomes "1111234567" and then "(111)123-4567". When the padded digits start
        ' with 0, the numeric conversion drops that zero, and the "0" placeholder in the first
        ' pattern restores it.
        If Right(Utility.Util.TrimRakam(telefon), 10).PadLeft(10, "1"c).StartsWith("0") Then
            telefon = Sabitler.Clng_(Right(Utility.Util.TrimRakam(telefon), 10).PadLeft(10, "1"c), 0L).ToString("(0##)###-####")
        Else
            telefon = Sabitler.Clng_(Right(Utility.Util.TrimRakam(telefon), 10).PadLeft(10, "1"c), 0L).ToString("(###)###-####")
        End If
        Return telefon
    End Function

    Private Sub OpenForm(telefon As String, Optional sound As Boolean = True, Optional location As Point = Nothing, Optional size As Size = Nothing, Optional aramaSayisi As Integer = 1, Optional entInfo As CallerEntInfo = Nothing)
        ' A matching popup already exists; IsOpenedComingForm has reset its count to 1, so no
        ' second form is shown.
        If IsOpenedComingForm(telefon, entInfo) Then
            Return
        End If

        Dim screen As Screen = Screen.AllScreens(0)
        Dim comingForm As ComingCall = New ComingCall With {.StartPosition = FormStartPosition.Manual}

        ' A (0,0) location, the Point default, places the popup at the top-right corner of the
        ' first screen.
        If IsNothing(location) OrElse (location.X = 0 AndAlso location.Y = 0) Then
            comingForm.Location = New Point(screen.Bounds.Width - My.Forms.ComingCall.Width, 0)
        Else
            comingForm.Location = location
        End If

        ' A 250x125 size is applied and then SetSizeMin is called; any other non-empty size is
        ' restored as is, and an empty size keeps the form's own size.
        If IsNothing(size) OrElse (size.Width = 250 AndAlso size.Height = 125) Then
            comingForm.Size = size
            comingForm.SetSizeMin()
        ElseIf Not size.IsEmpty Then
            comingForm.Size = size
        End If

        comingForm.TELEFON_TXT.Text = telefon
        comingForm.ComingCallCount = aramaSayisi
        comingForm.Sound = sound

        If Not (IsNothing(entInfo)) Then
            comingForm.EntOrder = entInfo
        End If

        comingForm.Show()

    End Sub

    Private Function IsOpenedComingForm(telefon As String, Optional entInfo As CallerEntInfo = Nothing) As Boolean

        For Each openedForm As Form In Application.OpenForms
            If openedForm.Name = COMING_CALL_NAME Then
                Dim comingForm As ComingCall = TryCast(openedForm, ComingCall)

                ' When both the call and the popup carry an order, only Order.Id decides the
                ' match; a different Id skips the phone comparison for that popup.
                If Not IsNothing(entInfo) AndAlso Not IsNothing(comingForm.EntOrder) Then
                    If entInfo.Order.Id = comingForm.EntOrder.Order.Id Then
                        comingForm.ComingCallCount = 1
                        Return True
                    Else
                        Continue For
                    End If
                End If

                If comingForm.TELEFON_TXT.Text = telefon Then
                    comingForm.ComingCallCount = 1
                    Return True
                End If
            End If
        Next
        Return False

    End Function

    Public Shared ReadOnly Property GetInstance As CallerManeger
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Snapshot of one popup's state, taken before it is closed and used to recreate it.
    ''' </summary>
    Private Class ComingCalInfo
        Public Phone As String
        Public entInfo As CallerEntInfo
        Public Location As Point
        Public Size As Size
        Public AramaSayisi As Integer
    End Class

End Class
