' Prints receipts and reports and opens the cash drawer. Lines are queued with SatirAl and printed
' by Yaz through the VB6-compatible Printer, each in Courier New with its own size and style,
' after an optional logo. The same texts can also be saved to a file in Z_ler. The drawer works
' differently: StartPrint, Print and EndPrint send raw ESC/POS bytes through RawPrinterHelper and
' have to be called in that order.
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Drawing.Printing

Public Class Printt
    ''' <summary>
    ''' Holds queued YaziciSatiri items. Yaz reads them but never clears them, so a second Yaz on
    ''' the same instance prints the earlier lines again.
    ''' </summary>
    Private _satirlar As New ArrayList
    ''' <summary>
    ''' ESC @ is the ESC/POS initialize command. EDrawer sends it and then the ESC p drawer pulse
    ''' command with its parameter bytes.
    ''' </summary>
    Public Const EClear As String = Chr(27) & "@"
    Public Const EDrawer As String = Chr(27) & "@" & Chr(27) & "p" & Chr(0) & "." & "}"
    Private _prn As New RawPrinterHelper()
    Private _printerName As String = "1"

    Public Sub SatirAl(ByVal size As Integer, ByVal type As String, ByVal metin As String)
        ' The type value picks the style in Yaz: B, R, U or I.
        Dim y As YaziciSatiri = New YaziciSatiri() With {.TextWeight = type, .Boy = size, .Text = metin}
        _satirlar.Add(y)
    End Sub

    Public Sub Yaz(Optional ByVal zNo As String = "")
        Dim dlg As PrintDialog = New PrintDialog
        Dim printerr = "1"
        ' If the dialog is shown and cancelled, nothing is printed. Otherwise printerr stays "1"
        ' unless the dialog supplies a name.
        If Sabitler.PosRaporlardaYaziciSor Then
            Using dlg
                If dlg.ShowDialog = DialogResult.OK Then
                    printerr = dlg.PrinterSettings.PrinterName
                Else
                    Exit Sub
                End If
            End Using
        End If
        Dim objPrinter As Printer = New Printer()
        ' The name must match a printer's DeviceName exactly. If nothing matches, the newly
        ' constructed Printer is used.
        For Each Printer As Printer In Printers
            If Printer.DeviceName = printerr Then
                objPrinter = Printer
                Exit For
            End If
        Next
        Dim PictureBox1 As PictureBox = Nothing
        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\resim\logo.jpg") Then
            PictureBox1 = New PictureBox
            PictureBox1.Load(Application.StartupPath + "\resim\logo.jpg")
            objPrinter.PaintPicture(PictureBox1.Image, 0, 0)
            ' Five blank lines move the text below the logo drawn at the top-left corner.
            objPrinter.Print(" " + vbCrLf)
            objPrinter.Print(" " + vbCrLf)
            objPrinter.Print(" " + vbCrLf)
            objPrinter.Print(" " + vbCrLf)
            objPrinter.Print(" " + vbCrLf)
        End If
        Dim fnt As Font = Nothing
        Dim ilkFont As Font = objPrinter.Font
        Dim fontlar As New List(Of Font)
        Dim satirlarr As New ArrayList
        For Each sat As YaziciSatiri In _satirlar
            Select Case sat.TextWeight
                Case "B"
                    fnt = New Font("Courier New", sat.Boy, FontStyle.Bold)
                Case "R"
                    fnt = New Font("Courier New", sat.Boy, FontStyle.Regular)
                Case "U"
                    fnt = New Font("Courier New", sat.Boy, FontStyle.Underline)
                Case "I"
                    fnt = New Font("Courier New", sat.Boy, FontStyle.Italic)
            End Select

            If Not IsNothing(fnt) Then
                objPrinter.Font = fnt
                If Not fontlar.Contains(fnt) Then fontlar.Add(fnt)
            End If
            satirlarr.Add(sat.Text)
            objPrinter.Print(sat.Text)
        Next

        objPrinter.EndDoc()
        ' The printer may come from Printers and outlive this call, so it keeps no disposed font.
        objPrinter.Font = ilkFont
        For Each f As Font In fontlar
            f.Dispose()
        Next
        If Not IsNothing(PictureBox1) Then
            If Not IsNothing(PictureBox1.Image) Then PictureBox1.Image.Dispose()
            PictureBox1.Dispose()
        End If
        ' Only a non-blank, numeric zNo saves the line texts. For example, "15" writes
        ' StartupPath\Z_ler\15.txt and replaces any file with that name.
        If Not String.IsNullOrWhiteSpace(zNo) AndAlso IsNumeric(zNo) Then
            Dim folderPath = Application.StartupPath & "\Z_ler"
            If Not My.Computer.FileSystem.DirectoryExists(folderPath) Then
                My.Computer.FileSystem.CreateDirectory(folderPath)
            End If
            IO.File.WriteAllLines(folderPath & "\" & zNo & ".txt", satirlarr.Cast(Of String))
        End If
    End Sub

    Public Sub Yaz(ByVal yazici As String, ByVal yazi As String, Optional ByVal zNo As String = "")
        ' Prints one text as its own document, using the same exact-name lookup and the same
        ' fallback to a new Printer.
        Dim objPrinter As Printer = New Printer()
        For Each Printer As Printer In Printers
            If Printer.DeviceName = yazici Then
                objPrinter = Printer
                Exit For
            End If
        Next
        objPrinter.Print(yazi)
        objPrinter.EndDoc()
    End Sub

    Public Sub ParaCekmecesiniAc()
        StartPrint()
        ' The drawer command is sent only if opening the raw printer succeeded; a failed open
        ' skips both the send and the close.
        If _prn.PrinterIsOpen Then
            PrintFooter()
            EndPrint()
        End If
    End Sub

    Public Sub StartPrint()
        _prn.OpenPrint(_printerName)
    End Sub

    Public Sub PrintFooter()
        Print(EDrawer)
    End Sub

    Public Sub Print(ByVal line As String)
        _prn.SendStringToPrinter(_printerName, line)
    End Sub

    Public Sub EndPrint()
        _prn.ClosePrint()
    End Sub
End Class
