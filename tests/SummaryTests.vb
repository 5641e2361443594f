Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Certification
Imports Xunit

Public Class SummaryTests

    ''' <summary>
    ''' Selects the family member in the participant navigator (when given), clicks Summary and returns the text of
    ''' each control of the pop-up that shows, by name (hidden controls are left out).
    ''' </summary>
    Friend Shared Function ShowSummary(ByVal screen As CertificationScreen, Optional ByVal firstName As String = Nothing,
                                       Optional ByVal inPopUp As Action(Of Form) = Nothing) As Dictionary(Of String, String)
        If firstName IsNot Nothing Then
            Dim index As Integer = screen.Source("bsParticipant").Cast(Of cParticipant)().ToList().FindIndex(Function(p) p.FamilyMember.FirstName = firstName)
            DirectCast(CertificationScreen.GetField(CertificationScreen.GetField(screen.View, "bngPrimary"), "_position"), ToolStripComboBox).SelectedIndex = index
            Application.DoEvents()
        End If
        Dim shown As New Dictionary(Of String, String)
        screen.WhenDialog(Sub(window)
                              For Each control As Control In window.Controls(0).Controls.Find("pnlCertificationSummary", True).Single().Controls
                                  For Each child As Control In control.Controls.Cast(Of Control)().Concat({control})
                                      If child.Visible Then shown(child.Name) = child.Text
                                  Next
                              Next
                              If inPopUp IsNot Nothing Then inPopUp(window)
                              window.Close()
                          End Sub)
        screen.Click("btnSummary")
        Assert.Equal({"Certification Summary"}, screen.Dialogs)
        Return shown
    End Function

    <Fact>
    Public Sub TheSummaryShowsTheSelectedCertificationsSnapshotWithTheFamilysNames()
        Using screen As New CertificationScreen()
            Dim shown = ShowSummary(screen)
            ' Maria's certification of 03/02/2026, when she was pregnant; her name and age from the family record.
            Assert.Equal("Maria Elena Lopez", shown("lblParticipantNameData").Trim())
            Assert.Equal("100245-01", shown("lblPersonIDData"))
            Assert.Equal("31 Years", shown("lblCurrentAgeData"))
            Assert.Equal("Pregnant", shown("lblParticipantCategoryData"))
            Assert.Equal("03/02/2026", shown("lblCertificationStartDateData"))
            Assert.Equal("10/31/2026", shown("lblCertificationEndDateData"))
            Assert.Equal("Regular", shown("lblApplicationTypeData"))
            Assert.Equal("No", shown("lblProvisionalCertData"))
            Assert.Equal("Head of Household Name:", shown("lblEndorserName"))
            Assert.Equal("Maria Lopez", shown("lblEndorserNameData"))
            Assert.Equal("$36,000.00", shown("lblYearlyTotalIncomeData"))
            Assert.Equal("SNAP/FDPIR:", shown("lblFoodStamps"))
            Assert.Equal("146", shown("lblWeightData"))
            Assert.Equal("Pregnant Woman", shown("lblFoodPackageData"))
            Assert.Equal("Yes", shown("lblVoterRegisteredAlreadyData"))
        End Using
    End Sub

    ''' <summary>
    ''' The participant's type today picks how the snapshot's weights are written (ounces for an infant, quarter
    ''' pounds otherwise); the snapshot's own type picks the caption.
    ''' </summary>
    <Theory>
    <InlineData("Sofia", "0 Months 10 Days", "8-1", "Weight (pounds/ounces):", "7-6", "19-2/4")>
    <InlineData("Mateo", "26", "28-1/4", "Weight (pounds):", "", "")>
    Public Sub TheWeightsFollowTheParticipantsType(ByVal firstName As String, ByVal age As String, ByVal weight As String, ByVal weightCaption As String, ByVal birthWeight As String, ByVal birthLength As String)
        Using screen As New CertificationScreen()
            Dim shown = ShowSummary(screen, firstName)
            Assert.Equal(firstName, shown("lblParticipantNameData").Split(" "c)(0))
            Assert.Equal({age, weight, weightCaption, birthWeight, birthLength},
                         {shown("lblCurrentAgeData"), shown("lblWeightData"), shown("lblWeight"), shown("lblBirthWeightData"), shown("lblBirthLengthData")})
        End Using
    End Sub

    ''' <summary>
    ''' Only a provisional application has missing proofs: a blank identity or residency proof, an adjunct
    ''' eligibility or income proof marked MISS.
    ''' </summary>
    <Theory>
    <InlineData("PROV", "", "LEAS", "MISS", "PAYS", "Identity, Adjunct Eligibility")>
    <InlineData("prov", "DRVL", " ", "", "MISS", "Residency, Income")>
    <InlineData("PROV", "DRVL", "LEAS", Nothing, Nothing, "")>
    <InlineData("REG ", "", "", "MISS", "MISS", "")>
    Public Sub TheMissingProofsAreListedForAProvisionalApplication(ByVal applicationType As String, ByVal identity As String, ByVal residency As String, ByVal adjunct As String, ByVal income As String, ByVal expected As String)
        Using summary As New CertificationSummary()
            Assert.Equal(expected, summary.GetMissingProof(New cCertificationSnapshot With {.ApplicationTypeCd = applicationType,
                .ProofOfIdentityCd = identity, .ProofOfAddressCd = residency, .ProofOfAdjunctEligCd = adjunct, .ProofOfIncCd = income}))
        End Using
    End Sub

    ''' <summary>
    ''' Weights in sixteenths of a pound (ounces) or quarter pounds, lengths in eighths of an inch, always rounded
    ''' down; a whole number stays whole and a lone minus sign is kept apart.
    ''' </summary>
    <Theory>
    <InlineData(True, "7.3", True, "7-4")>
    <InlineData(True, "7.3", False, "7-1/4")>
    <InlineData(False, "30.6", True, "30-2/4")>
    <InlineData(True, "7.00", True, "7")>
    <InlineData(True, "0.05", True, "")>
    <InlineData(True, "-0.5", True, "- 8")>
    Public Sub MeasuresAreWrittenInFractions(ByVal isWeight As Boolean, ByVal value As String, ByVal infant As Boolean, ByVal expected As String)
        Using summary As New CertificationSummary()
            Assert.Equal(expected, summary.ConvertDecimaltoFraction(isWeight, Decimal.Parse(value, Globalization.CultureInfo.InvariantCulture), infant))
        End Using
    End Sub
End Class
