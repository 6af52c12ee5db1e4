Imports System.Drawing.Printing
Imports System.IO

''' <summary>
''' Print and print preview (JOBS.md 6-7), on the printer's stand-in: CUPS with a cups-pdf queue as
''' the default printer, which writes each job as a PDF into ~/PDF.
''' </summary>
Public Class PrintTests
    ''' <summary>
    ''' The folder where the cups-pdf queue writes each job as a PDF.
    ''' </summary>
    Private ReadOnly Output As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
    ''' <summary>
    ''' Eighty numbered lines, which the tests expect to fill exactly two pages.
    ''' </summary>
    Private ReadOnly Lines As String() = Enumerable.Range(1, 80).Select(Function(i) "行" & i & " テキスト").ToArray()

    ''' <summary>Clicks the menu item and returns the text of the PDF that the print job wrote.</summary>
    Private Function PrintedText(f As Form, item As String) As String
        Directory.CreateDirectory(Output)
        ' Old PDFs are removed so that only this job's file is read.
        For Each old In Directory.GetFiles(Output)
            File.Delete(old)
        Next
        Click(f, item)
        For i = 1 To 100
            Dim pdf = Directory.GetFiles(Output, "*.pdf").FirstOrDefault()
            ' A PDF is read only once no cups-pdf process runs, plus half a second, so that it is
            ' complete; pdftotext then writes its text to standard output.
            If pdf IsNot Nothing AndAlso Process.GetProcessesByName("cups-pdf").Length = 0 Then
                Threading.Thread.Sleep(500)
                Dim psi As New ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8}
                Return Process.Start(psi).StandardOutput.ReadToEnd()
            End If
            Threading.Thread.Sleep(300)
        Next
        ' After about 100 × 300 ms = 30 seconds with no PDF, empty text is returned.
        Return ""
    End Function

    Private Function PreviewPages(d As Form) As PreviewPageInfo()
        Dim ctl = CType(d, PrintPreviewDialog).PrintPreviewControl
        ' The page list is a private PreviewPageInfo array of the control, found by its type; its
        ' length is the page count.
        Return ctl.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            First(Function(fi) fi.FieldType Is GetType(PreviewPageInfo())).GetValue(ctl)
    End Function

    <Fact>
    Public Sub PrintWritesHeaderAndAllLinesOnTwoPages()
        Dim f = NewMain()
        Txt(f).Text = String.Join(vbCrLf, Lines)
        Answer(Press("OK"))
        Dim printed = PrintedText(f, "mnuPrint")
        Assert.Contains("無題 : ページ(1)", printed)
        Assert.Contains("無題 : ページ(2)", printed)
        Assert.DoesNotContain("ページ(3)", printed)
        ' Each line must come out whole and in order, with none lost or repeated at the page
        ' break.
        Dim found = printed.Split(ControlChars.Lf).Where(Function(l) l.Contains("テキスト")).Select(Function(l) l.Trim()).ToArray()
        Assert.Equal(Lines, found)
    End Sub

    <Fact>
    Public Sub PreviewShowsSamePagesAgainWhenRedrawn()
        Dim f = NewMain()
        Txt(f).Text = String.Join(vbCrLf, Lines)
        Dim pages As New List(Of Integer)
        Answer(Sub(d)
                   Application.DoEvents()
                   pages.Add(PreviewPages(d).Length)
                   ' Redrawing runs the print document a second time; getting two pages again
                   ' shows that no state carries over between runs.
                   CType(d, PrintPreviewDialog).PrintPreviewControl.InvalidatePreview()
                   Application.DoEvents()
                   pages.Add(PreviewPages(d).Length)
                   d.Close()
               End Sub)
        Click(f, "mnuPrintPreview")
        Assert.Equal({2, 2}, pages)
    End Sub

    <Fact>
    Public Sub WideLineContinuesOnNextPrintedLine()
        Dim f = NewMain()
        ' Forty three-character pieces numbered 00 to 39, 120 characters in all, too wide for one
        ' printed line.
        Dim wide = String.Concat(Enumerable.Range(0, 40).Select(Function(i) "幅" & i.ToString("00")))
        Txt(f).Text = wide & vbCrLf & "end"
        Answer(Press("OK"))
        Dim printed = PrintedText(f, "mnuPrint").Split(ControlChars.Lf).Select(Function(l) l.Trim()).ToList()
        Dim first = printed.FindIndex(Function(l) l.StartsWith("幅00"))
        Dim last = printed.FindIndex(Function(l) l.EndsWith("幅39"))
        Assert.True(last > first)
        ' The pieces from the first to the last of those printed lines join back into the
        ' original, so nothing is lost at a break, and "end" follows right after.
        Assert.Equal(wide, String.Concat(printed.Skip(first).Take(last - first + 1)))
        Assert.Equal("end", printed(last + 1))
    End Sub
End Class
