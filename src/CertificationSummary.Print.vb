' Prints the certification summary pop-up as a bordered two-column table, one row per
' caption/value label pair, grouped under bold section headers. The print button resets the shared
' paging state (_currentIndex, nPageNo, _hshPrinted) and sends _printDocument to the printer. On
' the first PrintPage of a job the whole layout is run once on a scratch bitmap to count the pages
' into totalPage, and each later PrintPage call redraws from the first section. The row helpers
' record every drawn key in _hshPrinted so that later pages skip it, and they advance a shared
' ByRef yPosition measured in inches. When a helper crosses the page limit it calls IncrementPage,
' whose change to _currentIndex tells PrintSummaryPage to stop the current page.
Imports TALMEBEX.Infrastructure.Interface.WICExtensions.WICExtensions
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class CertificationSummary
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    ''' <summary>
    ''' Builds a comma-separated list of missing proof kinds, but only when the application type
    ''' matches "PROV"; otherwise the result is empty. Identity and residency count as missing when
    ''' their code is blank, while adjunct eligibility and income count only when their code equals
    ''' "MISS". For example, a blank identity code plus an income code of "MISS" gives "Identity,
    ''' Income".
    ''' </summary>
    Public Function GetMissingProof(ByVal curr As cCertificationSnapshot) As String
        Dim proof As New ArrayList
        Dim missingproof As String = String.Empty
        If curr.ApplicationTypeCd.IsEqual("PROV") Then
            If String.IsNullOrWhiteSpace(curr.ProofOfIdentityCd) Then
                proof.Add("Identity")
            End If
            If String.IsNullOrWhiteSpace(curr.ProofOfAddressCd) Then
                proof.Add("Residency")
            End If
            ' The Nothing and empty guard means IsEqual is only called on a non-empty code, so a
            ' null or empty adjunct code is not reported as missing.
            If Not (curr.ProofOfAdjunctEligCd Is Nothing _
            OrElse String.IsNullOrEmpty(curr.ProofOfAdjunctEligCd)) _
            AndAlso curr.ProofOfAdjunctEligCd.IsEqual("MISS") Then
                proof.Add("Adjunct Eligibility")
            End If
            If Not (curr.ProofOfIncCd Is Nothing _
            OrElse String.IsNullOrEmpty(curr.ProofOfIncCd)) _
            AndAlso curr.ProofOfIncCd.IsEqual("MISS") Then
                proof.Add("Income")
            End If

            ' ToArray(GetType(String)) turns the ArrayList into the String() that Join needs, and
            ' an empty list joins to an empty string.
            missingproof = String.Join(", ", CType(proof.ToArray(GetType(String)), String()))
            missingproof = missingproof.TrimEnd(","c)
            missingproof = missingproof.TrimStart(","c)
        End If
        Return missingproof

    End Function
    ''' <summary>
    ''' Resets all paging state before each job. PrintPage only runs its page-counting pass when
    ''' _currentIndex is 0 and _hshPrinted is empty, and the draw helpers skip any key already in
    ''' _hshPrinted, so without this reset a second click would print nothing.
    ''' </summary>
    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        Dim ppmConOrder As New PrintPreviewDialog

        icontact = 0
        iVal = 0
        _currfour = 0
        valinf = 0
        nPageNo = 1
        _currfive = 0
        _currentIndex = 0
        _hshPrinted = New Hashtable


        ppmConOrder.Document = _printDocument
        PrintCert()

    End Sub

    ''' <summary>
    ''' Print raises BeginPrint, QueryPageSettings and PrintPage for the printer in _printDocument's
    ''' settings, and any exception from the job, including one from those handlers, ends in the
    ''' message box.
    ''' </summary>
    Private Sub PrintCert()
        Try
            _printDocument.Print()
        Catch ex As Exception
            MessageBox.Show("Unable to print. Please check if default printer is accessible ", "Certification Summary Print")
        End Try
    End Sub

    ''' <summary>
    ''' Ends the whole process with exit code 0, not just this pop-up.
    ''' </summary>
    Private Shadows Sub CloseApplication()
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' Shows a Retry/Cancel question box and returns the button the user chose.
    ''' </summary>
    Private Function ReThrowException(ByVal ex As Exception) As MsgBoxResult

            Return MessageBox.Show("The workstation or application cannot communicate with the server." & ControlChars.CrLf & _
                                   "When the connectivity problem has been resolved, press Retry;" & ControlChars.CrLf & _
                                   "otherwise, press Cancel to close the application.", "Connectivity Problem", MessageBoxButtons.RetryCancel, MessageBoxIcon.Question)

    End Function


    ''' <summary>
    ''' Runs once at the start of each print job, so NewPage starts out True.
    ''' </summary>
    Private Shadows Sub PrintDocument_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles _printDocument.BeginPrint
        NewPage = True
    End Sub



    ''' <summary>
    ''' Runs before every page. Margins are in hundredths of an inch, so this gives 0.75 inch top
    ''' and bottom, 0.6 inch right and 0.65 inch left. The draw helpers read these back through
    ''' e.MarginBounds, which means the left margin also feeds the row height.
    ''' </summary>
    Private Sub PrintDocument_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles _printDocument.QueryPageSettings
        Dim marginForAllPages As Margins

        ' Margins is a reference type, so changing this object changes the settings of the page
        ' being queried.
        marginForAllPages = e.PageSettings.Margins

        marginForAllPages.Top = 75
        marginForAllPages.Bottom = 75
        marginForAllPages.Right = 60
        marginForAllPages.Left = 65

    End Sub


    ''' <summary>
    ''' Draws one caption/value row unless hshKey was already printed in this job. The row top is
    ''' one step below yPosition, where a step is the Arial 10 line height in inches plus the left
    ''' margin minus 0.486; with the 0.65-inch margin that is roughly 0.16 + 0.65 − 0.486 ≈ 0.32
    ''' inch. The step assumes the page unit is Inch on entry, which is how every helper leaves it.
    ''' Lines are drawn in points (inches × 72) and text in inches, and the row's bottom edge is
    ''' left to the next row unless endSection is True.
    ''' </summary>
    Private Sub DrawSingleLineEntry(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs, ByRef yPosition As Single, ByVal caption As String, ByVal sValue As String, ByVal endSection As Boolean, ByVal hshKey As String)
        If Not _hshPrinted.ContainsKey(hshKey) Then
            ' Recording the key before drawing means that when the rows are replayed on the next
            ' page, this row is skipped and drawing resumes at the first unprinted one.
            _hshPrinted.Add(hshKey, hshKey)

            Dim captionFont As New Font("Arial", 10, FontStyle.Regular)
            Dim textFont As New Font("Arial", 12, FontStyle.Regular)

            ' MarginBounds is in hundredths of an inch, so 65 becomes 0.65 inch.
            Dim leftMargin As Single = e.MarginBounds.Left / 100
            yPosition += captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111

            ' yPositionTemp is the bottom of this row, one more step down, and serves only as the
            ' lower end of the vertical lines.
            Dim yPositionTemp As Single = yPosition + captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111

            With e.Graphics
                .PageUnit = GraphicsUnit.Point

                'Horizontal lines
                .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, 563, yPosition * 72)

                'Vertical lines
                .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, leftMargin * 72, yPositionTemp * 72)
                ' The middle divider sits at a fixed 240 points. With a 0.65-inch margin the left
                ' edge is at 46.8 points and the right edge at 46.8 + 517 = 563.8 points, in line
                ' with the 563-point end of the horizontal lines.
                .DrawLine(System.Drawing.Pens.Black, 240, yPosition * 72, 240, yPositionTemp * 72)
                .DrawLine(System.Drawing.Pens.Black, (leftMargin * 72) + 517, yPosition * 72, (leftMargin * 72) + 517, yPositionTemp * 72)

                'Strings seem to need to be in inches
                .PageUnit = GraphicsUnit.Inch
                .DrawString(caption, textFont, Brushes.Black, leftMargin, yPosition + 0.13)
                ' The value starts 2.8 inches right of the caption, at 3.45 inches (248.4 points)
                ' with the usual margin, just right of the divider; both strings sit 0.13 inch
                ' below the row's top line.
                .DrawString(sValue, textFont, Brushes.Black, leftMargin + 2.8, yPosition + 0.13)
            End With

            ' Closing the section moves one more step down and draws the box's bottom line, so the
            ' last row is framed on all four sides.
            If endSection Then
                yPosition += captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111
                With e.Graphics
                    .PageUnit = GraphicsUnit.Point
                    .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, 563, yPosition * 72)
                    .PageUnit = GraphicsUnit.Inch

                End With
            End If

            'Increment the page if needed
            If (endSection AndAlso yPosition > 7.9) OrElse yPosition > 8.5 Then
                ' A section that has just closed breaks from 7.9 inches, while an open row breaks
                ' only past 8.5. Passing endSection keeps IncrementPage from drawing a second
                ' bottom line under a box that is already closed.
                IncrementPage(sender, e, yPosition, endSection)
            End If
            captionFont.Dispose()
            textFont.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws a caption whose value is wrapped over several rows; sSplit holds the value split on
    ''' spaces. Words are added to a line until its length passes cutoff, so a printed line runs
    ''' past cutoff by its last word: with cutoff 45, a 42-character line plus a 6-letter word
    ''' becomes 49 characters and is printed whole. Each wrapped line adds only vertical lines for
    ''' the new row, so all the lines share one box, whose bottom is left to the next row, header or
    ''' IncrementPage.
    ''' </summary>
    Private Sub DrawMultiLineEntry(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs, ByRef yPosition As Single, ByVal caption As String, ByVal sSplit() As String, ByVal hshKey As String, ByVal cutoff As Integer)
        If Not _hshPrinted.ContainsKey(hshKey) Then
            _hshPrinted.Add(hshKey, hshKey)

            Dim captionFont As New Font("Arial", 10, FontStyle.Regular)
            Dim textFont As New Font("Arial", 12, FontStyle.Regular)
            Dim leftMargin, yPositionTemp As Single

            leftMargin = e.MarginBounds.Left / 100     'Converting from point to inch
            yPosition += captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111  'Skip down below that last line
            yPositionTemp = yPosition + captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111

            With e.Graphics
                .PageUnit = GraphicsUnit.Point

                'Horizontal line
                .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, 563, yPosition * 72)

                'Vertical lines
                .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, leftMargin * 72, yPositionTemp * 72)
                .DrawLine(System.Drawing.Pens.Black, 240, yPosition * 72, 240, yPositionTemp * 72)
                .DrawLine(System.Drawing.Pens.Black, (leftMargin * 72) + 517, yPosition * 72, (leftMargin * 72) + 517, yPositionTemp * 72)


                .PageUnit = GraphicsUnit.Inch
                .DrawString(caption, textFont, Brushes.Black, leftMargin, yPosition + 0.13)
            End With


            'Break the text up into lines
            Dim txtTemp As New Windows.Forms.Label
            If sSplit IsNot Nothing Then
                For i As Integer = 0 To sSplit.Length - 1
                    If String.IsNullOrEmpty(txtTemp.Text) Then
                        txtTemp.Text = sSplit(i)
                    Else
                        txtTemp.Text += " " & sSplit(i)
                    End If

                    'When it passes the cutoff, print it, then clear the text
                    If txtTemp.Text.Length > cutoff Then
                        e.Graphics.PageUnit = GraphicsUnit.Inch
                        e.Graphics.DrawString(txtTemp.Text, textFont, Brushes.Black, leftMargin + 2.8, yPosition + 0.13)
                        txtTemp.Text = String.Empty

                        'Handle the vertical line shifts
                        yPosition += captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111
                        yPositionTemp = yPosition + captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111
                        With e.Graphics
                            .PageUnit = GraphicsUnit.Point

                            'Vertical lines
                            .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, leftMargin * 72, yPositionTemp * 72)
                            .DrawLine(System.Drawing.Pens.Black, 240, yPosition * 72, 240, yPositionTemp * 72)
                            .DrawLine(System.Drawing.Pens.Black, (leftMargin * 72) + 517, yPosition * 72, (leftMargin * 72) + 517, yPositionTemp * 72)
                        End With
                    End If
                Next
            End If

            'Print the text
            With e.Graphics
                .PageUnit = GraphicsUnit.Inch
                ' Prints the words left after the last break; if the last word was the one that
                ' crossed the cutoff, nothing is left and this step is skipped.
                If Not String.IsNullOrEmpty(txtTemp.Text) Then
                    .DrawString(txtTemp.Text, textFont, Brushes.Black, leftMargin + 2.8, yPosition + 0.13)
                End If
            End With

            'Increment the page if needed
            If yPosition > 8.5 Then
                ' There is only the 8.5-inch threshold here, and IncrementPage is told the box is
                ' still open so that it draws the closing line.
                IncrementPage(sender, e, yPosition, False)
            End If
            txtTemp.Dispose()
            captionFont.Dispose()
            textFont.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Draws a section's bold title row, keyed by the caption text itself, so a caption already
    ''' printed in this job is not drawn again, including after a page break. Its top line also
    ''' closes the previous section when that section's last row was left open. It has no middle
    ''' divider, only the left and right edges.
    ''' </summary>
    Private Sub DrawSectionHeader(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs, ByRef yPosition As Single, ByVal caption As String)
        If Not _hshPrinted.ContainsKey(caption) Then
            _hshPrinted.Add(caption, "Section " & caption)

            Dim captionFont As New Font("Arial", 10, FontStyle.Regular)
            Dim textFont As New Font("Arial", 12, FontStyle.Bold)
            Dim leftMargin, yPositionTemp As Single

            leftMargin = e.MarginBounds.Left / 100
            ' Sets Inch before GetHeight so the step is measured in inches, as in the other
            ' helpers.
            e.Graphics.PageUnit = GraphicsUnit.Inch
            yPosition += captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111

            yPositionTemp = yPosition + captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111
            With e.Graphics
                .PageUnit = GraphicsUnit.Point

                'Horizontal lines
                .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, 563, yPosition * 72)

                'Vertical lines
                .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, leftMargin * 72, yPositionTemp * 72)

                .DrawLine(System.Drawing.Pens.Black, (leftMargin * 72) + 517, yPosition * 72, (leftMargin * 72) + 517, yPositionTemp * 72)

                .PageUnit = GraphicsUnit.Inch
                .DrawString(caption, textFont, Brushes.Black, leftMargin, yPosition + 0.13)
            End With

            'Increment the page if needed
            If yPosition > 8.5 Then
                IncrementPage(sender, e, yPosition, False)
            End If
            captionFont.Dispose()
            textFont.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Finishes the current page: it closes an open box, writes the "Page N of M" footer and the
    ''' footer image, then either asks for another page or ends the job. Advancing _currentIndex in
    ''' both branches is the signal that PrintSummaryPage watches to stop drawing the current page.
    ''' </summary>
    Private Sub IncrementPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs, ByRef yPosition As Single, ByVal endSection As Boolean)

        Dim currPosition As Single = 1

        Dim leftMargin, topMargin, FooterYPos, FooterXPos, FooterScaleXPos, FooterScaleYPos As Single
        Dim scaleHeight, scaleWidth, FooterScaleWidth As Single
        Dim captionFont As Font

        leftMargin = e.MarginBounds.Left / 100
        topMargin = e.MarginBounds.Top / 100

        scaleHeight = 0.75
        scaleWidth = 0.75

        ' MarginBounds height is in hundredths of an inch. With 0.75-inch top and bottom margins
        ' on an 11-inch page it is 9.5 inches, which puts the footer text at 10 inches and the
        ' footer image at 9.5 inches.
        FooterYPos = e.MarginBounds.Height / 100 + 0.5
        FooterXPos = 0.5
        FooterScaleWidth = 2
        FooterScaleXPos = 3.0
        FooterScaleYPos = FooterYPos - 0.5

        captionFont = New Font("Arial", 10, FontStyle.Regular)

        With e.Graphics


            ' With endSection False the last row drawn is still open, so its bottom line is drawn
            ' one step further down.
            If endSection = False Then


                'Draw the last line of the box
                yPosition += captionFont.GetHeight(e.Graphics) + leftMargin - 0.4861111111111111

                .PageUnit = GraphicsUnit.Point
                .DrawLine(System.Drawing.Pens.Black, leftMargin * 72, yPosition * 72, 563, yPosition * 72)
                .PageUnit = GraphicsUnit.Inch
            End If

            'Print the page N of N before the increment
            .DrawString("Page " & (_currentIndex + 1).ToString & " of " & totalPage.ToString(), captionFont, Brushes.Black, leftMargin + 5.5, FooterYPos)

            'Print image in center-foot
            If _presenter.FooterImage IsNot Nothing Then
                ' The image is drawn 2 inches wide and 0.5 inch high (FooterXPos doubles as the
                ' height), starting 3 inches from the left.
                .DrawImage(_presenter.FooterImage, FooterScaleXPos, FooterScaleYPos, FooterScaleWidth, FooterXPos)
            End If

            ' totalPage holds the page count, so this branch runs for every page but the last.
            ' During the counting pass totalPage is Integer.MaxValue, so this branch always runs
            ' there.
            If _currentIndex < totalPage - 1 Then

                NewPage = True
                ' HasMorePages makes the print controller raise PrintPage again for the next page.
                e.HasMorePages = True
                nPageNo += 1

                If NewPage Then

                    ' Together with the 1 added below, this puts the next page's first row back at
                    ' 2 inches, the same start PrintSummaryPage uses.
                    yPosition = currPosition


                    If _presenter.HeaderImage IsNot Nothing Then

                        .DrawImage(_presenter.HeaderImage, leftMargin, topMargin, scaleWidth, scaleHeight)
                    End If
                    yPosition = yPosition + 1
                    ' Moving _currentIndex past the page that PrintSummaryPage captured is what
                    ' makes its loops return.
                    _currentIndex += 1
                    _incrementingPage = True

                End If

            Else
                ' On the last page, HasMorePages False ends the job, and _currentIndex still
                ' advances so the caller stops and can read page + 1 as the total.
                NewPage = False
                e.HasMorePages = False
                _currentIndex += 1
            End If

        End With
        captionFont.Dispose()

    End Sub

    ''' <summary>
    ''' Prints one page of the summary. Before the first page the pages are laid out once on a scratch
    ''' bitmap, so that totalPage holds the real count when IncrementPage prints "Page N of M".
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles _printDocument.PrintPage
        ' This is true only on the first PrintPage of a job, right after btnPrint_Click has reset
        ' the state.
        If _currentIndex = 0 AndAlso _hshPrinted.Count = 0 Then
            Using scratchImage As New Bitmap(1, 1), scratch As Graphics = Graphics.FromImage(scratchImage)
                ' The scratch args reuse the real margins and page bounds, so rows break at the
                ' same places as on paper. HasMorePages on this one object carries each pass's
                ' result into the loop test.
                Dim scratchArgs As New PrintPageEventArgs(scratch, e.MarginBounds, e.PageBounds, e.PageSettings)
                ' With an unbounded total, IncrementPage always asks for more pages, so the loop
                ' ends only when PrintSummaryPage finishes the layout and sets the real count.
                totalPage = Integer.MaxValue
                Do
                    PrintSummaryPage(sender, scratchArgs)
                Loop While scratchArgs.HasMorePages
            End Using
            ' The counting pass moved the page index and filled _hshPrinted, so both are reset so
            ' that the real pages draw every row again.
            _currentIndex = 0
            nPageNo = 1
            _hshPrinted.Clear()
        End If
        PrintSummaryPage(sender, e)
    End Sub

    ''' <summary>
    ''' Draws the header image and then the pop-up's sections, each a group box followed by its
    ''' caption/value label pairs in the order they show. Rows already printed are skipped by the
    ''' helpers; the page ends as soon as one of them has moved on to the next page. A value longer
    ''' than cutoff characters is wrapped, and a wrapped last row leaves its section open for the next
    ''' header's line to close.
    ''' </summary>
    Private Sub PrintSummaryPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Values longer than this many characters go through DrawMultiLineEntry.
        Const cutoff As Integer = 45
        ' This is the page the call draws; the helpers change _currentIndex when they start a new
        ' page.
        Dim page As Integer = _currentIndex
        ' Rows start 2 inches down, below the 0.75-inch header image drawn at the top margin.
        Dim yPosition As Single = 2
        Dim sectionClosed As Boolean
        Dim headerImage As Image = _presenter.HeaderImage
        ' Each array is a group box followed by caption/value label pairs, so its length is odd,
        ' and the printed text is whatever those controls hold at print time.
        Dim sections As New List(Of Windows.Forms.Control())
        sections.Add({grpParticipant, lblParticipantName, lblParticipantNameData, lblPersonID, lblPersonIDData, lblBirthDate, lblBirthDateData,
            lblCurrentAge, lblCurrentAgeData, lblCurrentGAA, lblCurrentGAAData, lblRaces, lblRacesData, lblHispanic, lblHispanicData,
            lblSex, lblSexData, lblParticipantCategory, lblParticipantCategoryData, lblFBIssuance, lblFBIssuanceData, lblEndorserName, lblEndorserNameData})
        sections.Add({grpApplication, lblApplicationType, lblApplicationTypeData, lblApplicationDate, lblApplicationDateData,
            lblVOCLastCertBeginDate, lblVOCLastCertBeginDateData, lblVOCLastCertEndDate, lblVOCLastCertEndDateData})
        sections.Add({grpCertification, lblCertificationStartDate, lblCertificationStartDateData, lblCertificationEndDate, lblCertificationEndDateData,
            lblCertCategory, lblCertCategoryData, lblCatEligEndDate, lblCatEligEndDateData, lblCertStaffMember, lblCertStaffMemberData,
            lblProvisionalCert, lblProvisionalCertData, lblMissingProof, lblMissingProofData})
        sections.Add({grpIdentity, lblIdentityRecordDate, lblIdentityRecordDateData, lblIdentityProof, lblIdentityProofData,
            lblPhysicallyPresent, lblPhysicallyPresentData, lblIdentityStaffMember, lblIdentityStaffMemberData})
        sections.Add({grpAddress, lblResidencyDate, lblResidencyDateData, lblResidencyProof, lblResidencyProofData, lblAddressEffectiveDate, lblAddressEffectiveDateData,
            lblAddressLine1, lblAddressLine1Data, lblCity, lblCityData, lblCounty, lblCountyData, lblState, lblStateData, lblZipCode, lblZipCodeData})
        sections.Add({grpIncome, lblEconomicUnit, lblEconomicUnitData, lblIncomeRecordDate, lblIncomeRecordDateData, lblYearlyTotalIncome, lblYearlyTotalIncomeData,
            lblHouseholdSizeNumber, lblHouseholdSizeNumberData, lblIncomeProof, lblIncomeProofData, lblIncomeStaffMember, lblIncomeStaffMemberData})
        sections.Add({grpAdjunctEligibility, lblMedicalAssistance, lblMedicalAssistanceData, lblMedicalAssistanceID, lblMedicalAssistanceIDData,
            lblFoodStamps, lblFoodStampsData, lblTANF, lblTANFData, lblAdjunctEligProof, lblAdjunctEligProofData, lblAdjunctEligStaffMember, lblAdjunctEligStaffMemberData})
        sections.Add({grpBloodwork, lblBloodWorkRecordDate, lblBloodWorkRecordDateData, lblBloodWorkDate, lblBloodWorkDateData, lblHemoglobin, lblHemoglobinData,
            lblHematocrit, lblHematocritData, lblNoTest, lblNoTestData, lblBloodWorkStaffMember, lblBloodWorkStaffMemberData})
        sections.Add({grpAnthropometric, lblAnthropometricRecordDate, lblAnthropometricRecordDateData, lblMeasurementDate, lblMeasurementDateData,
            lblHeight, lblHeightData, lblWeight, lblWeightData, lblAnthropometricStaffMember, lblAnthropometricStaffmemberData})
        sections.Add({grpBreastfeeding, lblWICReportDate, lblWICReportDateData, lblEverBreastfed, lblEverBreastfedData,
            lblCurrentlyBreastfed, lblCurrentlyBreastfedData, lblBFDescription, lblBFDescriptionData})
        sections.Add({grpBirthMeasurements, lblBirthLength, lblBirthLengthData, lblBirthWeight, lblBirthWeightData})
        sections.Add({grpRisks, lblRiskRecordDate, lblRiskRecordDateData, lblRisks, lblRiskData, lblHighRisk, lblHighRiskData, lblRiskPriority, lblRiskPriorityData})
        sections.Add({grpPregnancy, lblPregnancyEffectiveDate, lblPregnancyEffectiveDateData, lblPregnancyEDD, lblPregnancyEDDData, lblPregnancyLMP, lblPregnancyLMPData,
            lblPrePregnancyWeight, lblPrePregnancyWeightData, lblPregnancyADD, lblPregnancyADDData, lblPregnancyWeightGained, lblPregnancyWeightGainedData})
        ' The voter group shows under the same rule as in BindData.
        If _presenter.UseVoterReg.Trim() = "Yes" Then
            sections.Add({grpVoter, lblVoterRecordDate, lblVoterRecordDateData, lblVoterRegisteredAlready, lblVoterRegisteredAlreadyData,
                lblVoterRegisteredToday, lblVoterRegisteredTodayData})
        End If
        sections.Add({grpFoodPackage, lblFoodPackage, lblFoodPackageData})

        e.Graphics.PageUnit = GraphicsUnit.Inch
        If headerImage IsNot Nothing Then
            e.Graphics.DrawImage(headerImage, e.MarginBounds.Left / 100.0F, e.MarginBounds.Top / 100.0F, 0.75F, 0.75F)
        End If
        For Each section In sections
            If _currentIndex <> page Then Return
            DrawSectionHeader(sender, e, yPosition, section(0).Text)
            ' Index i is the caption and i + 1 its value. For grpBirthMeasurements, with 5
            ' controls, i takes 1 and 3, and 3 = Length − 2 marks its last row.
            For i As Integer = 1 To section.Length - 2 Step 2
                If _currentIndex <> page Then Return
                Dim value As String = section(i + 1).Text
                ' Only the last row can close the section, and only when it fits on one line; a
                ' wrapped last row stays open.
                sectionClosed = (i = section.Length - 2) AndAlso value.Length <= cutoff
                If value.Length > cutoff Then
                    ' The data label's Name is the dedupe key, so each value prints once per job.
                    DrawMultiLineEntry(sender, e, yPosition, section(i).Text, value.Split(" "c), section(i + 1).Name, cutoff)
                Else
                    DrawSingleLineEntry(sender, e, yPosition, section(i).Text, value, sectionClosed, section(i + 1).Name)
                End If
            Next
        Next

        ' Everything is drawn, so this is the last page; it ends here unless the last row already
        ' ended it.
        If _currentIndex = page Then
            ' Setting the count to this page makes IncrementPage take its last-page branch, so the
            ' counting pass stops and the footer reads "Page N of N".
            totalPage = page + 1
            IncrementPage(sender, e, yPosition, sectionClosed)
        End If
        ' After the final IncrementPage, _currentIndex is page + 1, the page count that the
        ' counting pass leaves for the real pass. HasMorePages is also forced False when the last
        ' row's own page break had asked for another page.
        totalPage = _currentIndex
        e.HasMorePages = False
    End Sub

End Class
