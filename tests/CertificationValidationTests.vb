Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Xunit

''' <summary>Validate on a certification whose end date is being modified, with the validators of cCertification.</summary>
Public Class CertificationValidationTests

    ''' <summary>
    ''' Sofia's certification (09/20/2026 to 09/30/2027, categorically eligible to 09/30/2027). An EBT state checks the
    ''' last EBT issuance (used to 02/28/2027), another state the current FI (Sofia's used to fiLastUse). A calendar
    ''' cycle wants a month's last day; the family's benefit day (the 1st here) wants the day before it, which on its
    ''' own is shown but refuses nothing. No later than the categorical eligibility end or a year from the start.
    ''' </summary>
    <Theory>
    <InlineData("Calendar", "Y", Nothing, "2027-06-30", True, "")>
    <InlineData("Calendar", "Y", Nothing, "2027-01-31", False, "Benefits have already been issued past the modified certification end date.")>
    <InlineData("Calendar", "Y", Nothing, "2027-06-15", False, "The modified certification end date must be the day before the family's benefit start day.|The modified certification end date must be the last day of a month.")>
    <InlineData("Calendar", "Y", Nothing, "2027-10-31", False, "The modified certification end date cannot be after 09/30/2027.|The modified certification end date cannot be later than the categorical eligibility end date.")>
    <InlineData("Calendar", "Y", Nothing, "2026-08-31", False, "The modified certification end date cannot be before the certification start date 09/20/2026.|Benefits have already been issued past the modified certification end date.")>
    <InlineData("Rolling", "Y", Nothing, "2027-06-15", True, "The modified certification end date must be the day before the family's benefit start day.")>
    <InlineData("Rolling", "Y", Nothing, "2027-05-31", True, "")>
    <InlineData("Calendar", "N", "2027-02-28", "2027-01-31", False, "Benefits have already been issued past the modified certification end date.")>
    <InlineData("Calendar", "N", Nothing, "2027-01-31", True, "")>
    Public Sub ValidatingAModifiedEndDate(ByVal cycle As String, ByVal ebtState As String, ByVal fiLastUse As String, ByVal modified As String, ByVal valid As Boolean, ByVal messages As String)
        Using screen As CertificationScreen = CertificationScreen.WithData(
            Sub(data)
                For Each parameter In data("SystemParameters")
                    If parameter("Name").ToString() = "FI.FoodIssuanceCycle" Then parameter("CharacterValue") = cycle
                    If parameter("Name").ToString() = "FI.EBTState" Then parameter("CharacterValue") = ebtState
                Next
                data("Families")(0)("FloatingDay") = 1
                If fiLastUse IsNot Nothing Then
                    Family.Member(data, "Sofia")("Participant")("cFIList") = New JArray(New JObject From {
                        {"FirstUseDt", "2026-12-01T00:00:00-06:00"}, {"LastUseDt", fiLastUse & "T00:00:00-06:00"}, {"ID", Guid.NewGuid()}})
                End If
            End Sub)
            Dim sofia As cParticipant = screen.ShowParticipant("Sofia")
            Dim certification As cCertification = sofia.CurrentCertification
            certification.ModifyCertificationEndDt = Date.Parse(modified)

            Assert.Equal(valid, screen.Presenter.Validate(sofia, certification, Nothing))
            Assert.Equal(valid, certification.IsModifyCEDValid)
            Assert.Equal(messages.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries), Family.Messages(screen))
        End Using
    End Sub

    ''' <summary>
    ''' The validators of cCertification: a participant type is needed; an infant is no longer one at 12 months of age
    ''' on the start, a child at 60; the date entered must be complete, not before the start, not past the end of the
    ''' month a year after the start (investigator families excepted) nor past the categorical eligibility end.
    ''' A certification from 10/01/2026, categorically eligible to 12/31/2027; dateAccepted: the date may become its end.
    ''' </summary>
    <Theory>
    <InlineData("", 30, "2027-03-31", True, False, False, True, "The participant has no participant type.")>
    <InlineData("I", 12, "2027-03-31", True, False, False, True, "Ana Ruiz is 12 months old and can no longer be certified as an infant.")>
    <InlineData("I", 11, "2027-03-31", True, False, True, True, "")>
    <InlineData("C", 60, "2027-03-31", True, False, False, True, "Ana Ruiz is 60 months old and can no longer be certified as a child.")>
    <InlineData("C", 59, "2027-03-31", True, False, True, True, "")>
    <InlineData("C", 30, "2027-03-31", False, False, False, False, "The modified certification end date is not a complete date.")>
    <InlineData("C", 30, "2026-09-30", True, False, False, False, "The modified certification end date cannot be before the certification start date 10/01/2026.")>
    <InlineData("C", 30, "2027-11-30", True, False, False, False, "The modified certification end date cannot be after 10/31/2027.")>
    <InlineData("C", 30, "2027-11-30", True, True, True, True, "")>
    <InlineData("C", 30, "2028-01-31", True, True, False, False, "The modified certification end date cannot be later than the categorical eligibility end date.")>
    Public Sub TheCertificationValidators(ByVal type As String, ByVal ageAtStart As Integer, ByVal modified As String, ByVal complete As Boolean, ByVal investigator As Boolean,
                                          ByVal valid As Boolean, ByVal dateAccepted As Boolean, ByVal messages As String)
        Using screen As New CertificationScreen()
            screen.Presenter.currentBenefitFamily.InvestigatorCd = If(investigator, "INV", Nothing)
            Dim start As New Date(2026, 10, 1)
            Dim participant As New cParticipant With {.BirthDt = start.AddMonths(-ageAtStart), .FamilyMember = New cFamilyMember With {.FirstName = "Ana", .LastName = "Ruiz"}}
            If type <> String.Empty Then participant.cParticipantTypeList.Add(New cParticipantType With {.ParticipantTypeCD = type.PadRight(4), .RecordedDt = start})
            Dim certification As New cCertification With {.StartDt = start, .CertificationEndDt = New Date(2027, 9, 30), .CategoricalEligibilityEndDt = New Date(2027, 12, 31),
                                                          .ModifyCertificationEndDt = Date.Parse(modified), .CEDValid = complete}

            Assert.Equal(valid, screen.Presenter.Validate(participant, certification, Nothing))
            Assert.Equal(dateAccepted, certification.IsModifyCEDValid)
            Assert.Equal(messages.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries), Family.Messages(screen))
        End Using
    End Sub
End Class
