Imports System.Diagnostics
Imports System.IO
Imports Xunit

''' <summary>
''' Prints through the default printer, a cups-pdf queue writing to ~/PDF (see .ci/run), and reads the printed pages
''' back with pdfinfo and pdftotext.
''' </summary>
Public Class PrintTests

    Private Shared ReadOnly PdfFolder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    ''' <summary>Clicks Print as many times as asked in the summary pop-up; returns what it showed and the printed pages' text.</summary>
    Private Shared Function PrintSummary(ByVal screen As CertificationScreen, ByVal times As Integer, ByRef shown As Dictionary(Of String, String)) As List(Of String())
        ' Records the PDFs already in the folder, which may not exist yet, so that only files
        ' written by this call are counted.
        Dim before As New HashSet(Of String)(If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf"), {}))
        ' Print is clicked inside the pop-up callback, before ShowSummary closes the window;
        ' btnPrint is looked up under the window's first control.
        shown = SummaryTests.ShowSummary(screen, inPopUp:=Sub(window)
                                                              For i As Integer = 1 To times
                                                                  screen.Click("btnPrint", window.Controls(0))
                                                              Next
                                                          End Sub)
        ' The print queue writes its PDF after the click returns, so the folder is polled every
        ' 500 ms for up to 60 seconds.
        Dim deadline As Date = Date.UtcNow.AddSeconds(60)
        Do
            Dim printed = If(Directory.Exists(PdfFolder), Directory.GetFiles(PdfFolder, "*.pdf"), {}).Where(Function(f) Not before.Contains(f)).ToList()
            ' A PDF still being written may give no "Pages:" line from pdfinfo, and then the loop
            ' waits another round.
            Dim pageCounts = printed.Select(Function(f) Run("pdfinfo", f).Split({vbLf}, StringSplitOptions.None).FirstOrDefault(Function(l) l.StartsWith("Pages:"))).ToList()
            If printed.Count >= times AndAlso pageCounts.All(Function(l) l IsNot Nothing) Then
                ' "Pages:" is six characters, so Substring(6) leaves the count, as in "Pages:   3"
                ' giving 3. Each page is extracted alone to standard output ("-"). FormKC folds
                ' compatibility characters so that plain-text asserts match.
                Return printed.Select(Function(f, n) Enumerable.Range(1, CInt(pageCounts(n).Substring(6).Trim())) _
                    .Select(Function(page) Run("pdftotext", "-raw", "-f", CStr(page), "-l", CStr(page), f, "-").Normalize(Text.NormalizationForm.FormKC)).ToArray()).ToList()
            End If
            Threading.Thread.Sleep(500)
        Loop While Date.UtcNow < deadline
        ' Also reached when new files exist but there are fewer than asked, or one never reports
        ' its page count.
        Throw New TimeoutException("No PDF in " & PdfFolder)
    End Function

    Private Shared Function Run(ByVal program As String, ByVal ParamArray arguments As String()) As String
        ' Each argument is wrapped in double quotes so that paths with spaces stay one argument.
        Using process As Process = Process.Start(New ProcessStartInfo(program, String.Join(" ", arguments.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            ' Standard output is read to the end before WaitForExit, so the child never waits on a
            ' full pipe. The exit code is not checked.
            Dim output As String = process.StandardOutput.ReadToEnd()
            process.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>Each page is footed "Page i of n", n being the pages printed.</summary>
    Private Shared Sub AssertNumbered(ByVal pages As String())
        For i As Integer = 1 To pages.Length
            ' With 3 pages, page 1 must contain "Page 1 of 3" and page 3 must contain "Page 3 of
            ' 3".
            Assert.Contains($"Page {i} of {pages.Length}", pages(i - 1))
        Next
    End Sub

    <Fact>
    Public Sub PrintingTheSummaryPrintsEveryShownValueOnNumberedPages()
        Using screen As New CertificationScreen()
            Dim shown As Dictionary(Of String, String) = Nothing
            ' Single fails unless exactly one new PDF was found.
            Dim pdf As String() = PrintSummary(screen, 1, shown).Single()
            ' More than one page is required, so the numbering is checked across pages.
            Assert.True(pdf.Length > 1)
            AssertNumbered(pdf)
            Dim text As String = String.Join(vbLf, pdf)
            ' Only controls whose names end in "Data" and have non-blank text are checked;
            ' captions are not.
            For Each value In shown.Where(Function(s) s.Key.EndsWith("Data") AndAlso s.Value.Trim() <> String.Empty)
                Assert.Contains(value.Value.Trim(), text)
            Next
            Assert.Contains("Voter Registration", text)
        End Using
    End Sub

    ''' <summary>A value longer than a line is wrapped in its cell and printed whole.</summary>
    <Fact>
    Public Sub ALongValueIsPrintedWrapped()
        Using screen As New CertificationScreen()
            ' Fifteen comma-separated codes, too long for one printed line.
            Const risks As String = "133, 201, 211, 301, 302, 303, 304, 311, 312, 321, 331, 332, 333, 334, 335"
            Dim dataModule = screen.RootWorkItem.Services.Get(Of TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService)()
            Dim certification = screen.View.currentcert
            ' The snapshot is loaded and its Risks replaced before the pop-up opens, so both the
            ' pop-up and the print show the long value.
            certification.CertificationSnapshot = dataModule.GetCertificationSnapshotByFamilyMemberId(screen.Presenter.CurrentFamilyMember.ID, certification)
            certification.CertificationSnapshot.Risks = risks
            Dim shown As Dictionary(Of String, String) = Nothing
            Dim pdf As String() = PrintSummary(screen, 1, shown).Single()
            Assert.Equal(risks, shown("lblRiskData"))
            AssertNumbered(pdf)
            Dim lines As String() = String.Join(vbLf, pdf).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            ' No single printed line holds the whole value, yet the lines joined with spaces do,
            ' so it was wrapped and nothing was lost.
            Assert.DoesNotContain(risks, lines)
            Assert.Contains(risks, String.Join(" ", lines))
        End Using
    End Sub

    ''' <summary>
    ''' Without voter registration (the parameter not exactly "Yes") the pop-up hides its group and the print
    ''' leaves it out; a second print starts again at page one with every row.
    ''' </summary>
    <Fact>
    Public Sub PrintingAgainWithoutVoterRegistrationGivesTheSamePagesWithoutIt()
        Using screen As New CertificationScreen()
            screen.RootWorkItem.Services.Get(Of TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService)() _
                .GetSystemParameter("ClinicServices.UseVoterRegistration").CharacterValue = "yes"
            Dim shown As Dictionary(Of String, String) = Nothing
            Dim pdfs As List(Of String()) = PrintSummary(screen, 2, shown)
            Assert.False(shown.ContainsKey("grpVoter"))
            Assert.Equal(2, pdfs.Count)
            ' Both prints must give identical pages, so the second starts again at page one with
            ' every row.
            Assert.Equal(pdfs(0), pdfs(1))
            AssertNumbered(pdfs(1))
            Assert.DoesNotContain("Voter Registration", String.Join(vbLf, pdfs(1)))
            Assert.Contains("Food Package", pdfs(1).Last())
        End Using
    End Sub
End Class
