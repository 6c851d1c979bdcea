''' <summary>
''' Calls E_BELGE_NO_VER for an existing POS_GECICI row only when Gonderici.EFis is set and id is
''' positive; print type 3 passes the Efatura series, 4, 5 and 8 pass Earsiv, and any other type
''' does nothing.
''' </summary>
Module PosEfisBelgeNo
    Sub EfisIseBelgeNoKaydet(ByVal id As Long, ByVal fisBasimTipi As Integer)
        If Not FactoryFatura.GetInstance.Gonderici.EFis Then Return
        If fisBasimTipi = 7 OrElse fisBasimTipi = 0 Then Return
        If id <= 0 Then Return

        Dim hasResult = DblLocal.HasResult("SELECT ID FROM POS_GECICI WHERE ID  =" & id)
        If hasResult.IsError OrElse hasResult.Value = False Then Return

        If fisBasimTipi = 3 Then
            DblLocal.SaveRow($"E_BELGE_NO_VER @ID={id}, @SEGUNCES='{ESeriNolar.Efatura}'", True)
        ElseIf fisBasimTipi = 4 OrElse fisBasimTipi = 5 _
            OrElse fisBasimTipi = 8 Then
            DblLocal.SaveRow($"E_BELGE_NO_VER @ID={id}, @SEGUNCES='{ESeriNolar.Earsiv}'", True)
        End If
    End Sub
End Module
