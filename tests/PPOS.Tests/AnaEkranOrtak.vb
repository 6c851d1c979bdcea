Imports System.Windows.Forms
Imports P_POS

''' <summary>The main screen (AnaFrm's default instance) as the tests share it. Its background sending (the timer TimmerGonger
''' and the worker WorkerGonder: closed receipts, finance entries, Z numbers and e-documents to the central database) runs
''' through the tests as in the program, set going by each new receipt of the sale screen; tests that send themselves or
''' change what it sends hold it as the program does.</summary>
Friend Module AnaEkranOrtak
    ''' <summary>Stops the background sending as the program does before it sends a receipt itself (Yaz: Sabitler.
    ''' MerkezeGonderimiKapat), asking until its worker has finished the receipt it is on. Returns whether its timer was on.</summary>
    Friend Function GonderimiDurdur() As Boolean
        Dim aciktir = P_POS.My.MyProject.Forms.AnaFrm.TimmerGonger.Enabled
        Dim sure = Diagnostics.Stopwatch.StartNew()
        Do Until Sabitler.MerkezeGonderimiKapat()
            Xunit.Assert.True(sure.ElapsedMilliseconds < 60000, "AnaFrm's sending worker did not finish")
            Threading.Thread.Sleep(10)
        Loop
        Return aciktir
    End Function

    ''' <summary>Runs the job with the background sending stopped (one receipt is not sent by both), then sets it going again
    ''' as it was (Sabitler.MerkezeGonderimiAc).</summary>
    Friend Sub GonderimDurmusken(is_ As Action)
        Dim aciktir = GonderimiDurdur()
        Try
            is_()
        Finally
            If aciktir Then Sabitler.MerkezeGonderimiAc()
        End Try
    End Sub

    ''' <summary>Ortak.Goster for the main screen: closes what its Load opens but its password dialog, which the test's own
    ''' timer answers (closed unanswered, the screen closes itself as no one logged in).</summary>
    Friend Sub AnaEkraniGoster(f As AnaFrm)
        Dim ana = Application.OpenForms.Cast(Of Form).Concat({f}).ToList()
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) Not ana.Contains(x) AndAlso TypeOf x IsNot QUALALIA.SifreGirisFrm).ToList()
                                       k.Close()
                                   Next
                               End Sub
            t.Start()
            f.Show()
            Application.DoEvents()
        End Using
    End Sub
End Module
