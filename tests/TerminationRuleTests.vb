Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Xunit
Imports Termination = TALMEBEX.Certification.Tests.TerminationTests

''' <summary>
''' The rules terminations rest on: what terminating an infant does to her breastfeeding mother, the endorser who may
''' not be ended as deceased, the termination's validation and dating range, the terminations of a current and a
''' future certification, and the latest termination date.
''' </summary>
Public Class TerminationRuleTests

    Private Shared Function Member(ByVal screen As CertificationScreen, ByVal firstName As String) As cParticipant
        Return screen.Source("bsParticipant").Cast(Of cParticipant)().Single(Function(p) p.FamilyMember.FirstName = firstName)
    End Function

    Private Shared Function Texts(ByVal screen As CertificationScreen, ByVal numbers As String) As String()
        Return numbers.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(n) Termination.MessageText(screen, CInt(n))).ToArray()
    End Function

    ''' <summary>
    ''' Sofia, born 09/10/2026, is Maria's infant; Maria is breastfeeding, certified to 10/31/2026. Ending Sofia as
    ''' deceased or no longer in the family changes Maria: within six months of the delivery to not breastfeeding, her
    ''' certification then ending with the month six months after the birth (on a rolling cycle the day before six
    ''' months after it); later she is terminated (or, pending, made inactive) as no longer breastfeeding. Another
    ''' active infant of Maria's still breastfed keeps her as she is.
    ''' </summary>
    <Theory>
    <InlineData("D", "", DialogResult.Yes, "10056", "N", "A", "2027-03-31")>
    <InlineData("D", "rolling cycle", DialogResult.Yes, "10056", "N", "A", "2027-03-09")>
    <InlineData("NOFM", "", DialogResult.No, "10056,10124", "B", "A", "2026-10-31")>
    <InlineData("MOVE", "", DialogResult.Yes, "", "B", "A", "2026-10-31")>
    <InlineData("D", "twin CONT", DialogResult.Yes, "", "B", "A", "2026-10-31")>
    <InlineData("D", "twin TERM", DialogResult.Yes, "10056", "N", "A", "2027-03-31")>
    <InlineData("D", "delivered 7 months ago", DialogResult.Yes, "10055", "B", "T NBF", "2026-10-31")>
    <InlineData("NOFM", "delivered 7 months ago", DialogResult.No, "10055,10119", "B", "A", "2026-10-31")>
    <InlineData("D", "delivered 7 months ago, pending", DialogResult.Yes, "10123", "B", "I NBF", "2026-10-31")>
    Public Sub TerminatingAnInfantChangesHerBreastfeedingMother(ByVal reason As String, ByVal family As String, ByVal answer As DialogResult,
                                                               ByVal dialogs As String, ByVal motherType As String, ByVal motherStatus As String, ByVal motherCertificationEnd As String)
        Using screen As CertificationScreen = If(family <> "rolling cycle", New CertificationScreen(), CertificationScreen.WithData(
            Sub(data) data("SystemParameters").Single(Function(p) CStr(p("Name")) = "FI.FoodIssuanceCycle")("CharacterValue") = "Rolling"))
            Dim maria As cParticipant = Member(screen, "Maria")
            If family.StartsWith("delivered") Then maria.LatestPregnancyRecord.ActualDeliveryDt = Date.Today.AddMonths(-7)
            If family.EndsWith("pending") Then
                Dim app As cApplication = maria.cApplicationList.Single()
                app.cParticipantStatusList.Add(New cParticipantStatus(True, app.ID) With {.RecordedDt = Date.Today, .WICStatusCd = "P   "})
            End If
            If family.StartsWith("twin") Then
                ' Mateo, also Maria's, made an active infant fed as given.
                Dim mateo As cParticipant = Member(screen, "Mateo")
                mateo.cParticipantTypeList.Add(New cParticipantType(True, mateo.ID) With {.ParticipantTypeCD = "I   ", .RecordedDt = Date.Today})
                Dim app As cApplication = mateo.LatestApplicationRec
                app.cParticipantStatusList.Add(New cParticipantStatus(True, app.ID) With {.RecordedDt = Date.Today, .WICStatusCd = "A   "})
                mateo.cInterviewInfantList.Add(New cInterviewInfant With {.BFActionCd = family.Substring(5), .RecordedDt = Date.Today})
            End If
            screen.ShowParticipant("Sofia")
            Termination.AddTermination(screen, reason, answer)

            Assert.Equal(Texts(screen, dialogs), screen.Dialogs.Skip(1))
            Assert.Equal(motherType, maria.CurrentParticipantType.ParticipantTypeCD.Trim())
            Dim status As cParticipantStatus = maria.MostRecentParticipantStatus
            Assert.Equal(motherStatus, (status.WICStatusCd.Trim() & " " & If(status.ChangeReasonCd, String.Empty).Trim()).Trim())
            Assert.Equal(motherCertificationEnd, maria.LatestCertification.CertificationEndDt.ToString("yyyy-MM-dd"))
            Assert.Equal(motherCertificationEnd, maria.LatestCertification.CategoricalEligibilityEndDt.ToString("yyyy-MM-dd"))
        End Using
    End Sub

    ''' <summary>
    ''' Maria is the family's endorser, active when the screen opened: she cannot be ended as deceased (message 10065
    ''' names the head of household and the termination is dropped), though she can for another reason.
    ''' </summary>
    <Theory>
    <InlineData("D", True)>
    <InlineData("MOVE", False)>
    Public Sub TheActiveEndorserCannotBeTerminatedAsDeceased(ByVal reason As String, ByVal refused As Boolean)
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Sofia")
            Dim maria As cParticipant = Member(screen, "Maria")
            maria.LatestCertification.CertificationEndDt = Date.Today.AddMonths(3)
            screen.ShowParticipant("Maria")
            ' Maria has no benefits issued, so no warning 10414 comes first.
            Termination.AddTermination(screen, reason)

            Assert.Equal(If(refused, {Termination.MessageText(screen, 10065, "Head of Household")}, {}), screen.Dialogs)
            Assert.Equal(If(refused, 0, 1), screen.Source("bsCertTerm").Count)
            Assert.Equal(If(refused, 0, 1), maria.cApplicationList.Single().cParticipantStatusList.Where(Function(s) s.WICStatusCd.Trim() = "T").Count())
        End Using
    End Sub

    ''' <summary>
    ''' Validate on a termination: an effective date and a reason are required; a date being entered must lie from 30
    ''' days before today to 30 after (FutureTerminationDays' pair), and not after the certification's end; a saved
    ''' date stands; a reinstate date needs a reason and cannot precede the effective date; and no effective date may
    ''' precede the start of the certification shown. Sofia's new termination, or Mateo's saved one (04/30/2026, on a
    ''' certification from 06/02/2025).
    ''' </summary>
    <Theory>
    <InlineData(False, Nothing, Nothing, Nothing, Nothing, Nothing, "10424,10426")>
    <InlineData(False, -31, "MOVE", Nothing, Nothing, Nothing, "10425")>
    <InlineData(False, -30, "MOVE", Nothing, Nothing, Nothing, "")>
    <InlineData(False, 31, "MOVE", Nothing, Nothing, Nothing, "10425")>
    <InlineData(False, 10, "MOVE", 5, Nothing, Nothing, "10425")>
    <InlineData(True, Nothing, "VOL", Nothing, Nothing, Nothing, "")>
    <InlineData(True, -100, "VOL", Nothing, Nothing, Nothing, "10425")>
    <InlineData(True, -800, "VOL", Nothing, Nothing, Nothing, "10425,9022")>
    <InlineData(False, 0, "MOVE", Nothing, -1, "ERR", "10428")>
    <InlineData(False, 0, "MOVE", Nothing, 0, Nothing, "10427")>
    Public Sub ValidatingATermination(ByVal saved As Boolean, ByVal effectiveDays As Integer?, ByVal reason As String, ByVal certificationEndDays As Integer?,
                                      ByVal reinstateDays As Integer?, ByVal reinstateReason As String, ByVal expected As String)
        Using screen As New CertificationScreen()
            Dim participant As cParticipant = screen.ShowParticipant(If(saved, "Mateo", "Sofia"))
            Dim term As cCertificationTermination = If(saved, participant.SortedCertificationList.Single().cCertificationTerminationList.Single(),
                                                       New cCertificationTermination(True, participant.CurrentCertification.ID))
            If effectiveDays.HasValue Then term.EffectiveDt = Date.Today.AddDays(effectiveDays.Value)
            term.CertTermReasonCd = reason
            If certificationEndDays.HasValue Then term.CertificationEndDt = Date.Today.AddDays(certificationEndDays.Value)
            If reinstateDays.HasValue Then term.ReinstateDt = Date.Today.AddDays(reinstateDays.Value)
            term.ReinstateReasonCd = reinstateReason

            Dim valid As Boolean = screen.Presenter.Validate(participant, Nothing, term)

            Dim latest As Date = Date.Today.AddDays(Math.Min(30, If(certificationEndDays, 30)))
            Dim shown As String() = expected.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(
                Function(n) Termination.MessageText(screen, CInt(n), If(n = "10425", {Date.Today.AddDays(-30).ToString("MM/dd/yyyy"), latest.ToString("MM/dd/yyyy")},
                                                                  If(n = "10428", {term.EffectiveDt.ToString("MM/dd/yyyy")},
                                                                  If(n = "9022", {"Termination Effective Date", "Certification Start Date"}, {}))))).ToArray()
            Assert.Equal(shown, Termination.Messages(screen))
            Assert.Equal(expected = String.Empty, valid)
        End Using
    End Sub

    ''' <summary>
    ''' Sofia also has a certification from 10/01/2027 on her application. Terminating the current one terminates that
    ''' future one too (at its start), each with its T status, the application ending with the later. Deleting either
    ''' termination (the future one listed first, position 0) removes its status only: the other stays, and the
    ''' application then ends when it does, also when the deleted one had no status or the other is moved afterwards.
    ''' </summary>
    <Theory>
    <InlineData(0, "")>
    <InlineData(1, "")>
    <InlineData(0, "without its status")>
    <InlineData(0, "then the other moved")>
    Public Sub DeletingOneOfTheTerminationsOfACurrentAndAFutureCertification(ByVal position As Integer, ByVal change As String)
        Using screen As CertificationScreen = CertificationScreen.WithData(
            Sub(data)
                Dim certifications As JArray = DirectCast(data.SelectToken("Families[0].cFamilyMemberList[?(@.FirstName == 'Sofia')].Participant.cApplicationList[0].cCertificationList"), JArray)
                Dim future As JToken = certifications(0).DeepClone()
                future("ID") = Guid.NewGuid().ToString()
                future("StartDt") = "2027-10-01T00:00:00-06:00"
                future("CertificationEndDt") = "2028-09-30T00:00:00-06:00"
                certifications.Add(future)
            End Sub)
            Dim sofia As cParticipant = screen.ShowParticipant("Sofia")
            screen.Source("bsAllCertification").Position = 1
            Termination.AddTermination(screen, "MOVE")
            Assert.Equal(2, sofia.cApplicationList.Single().cParticipantStatusList.Where(Function(s) s.WICStatusCd.Trim() = "T").Count())
            screen.Save()

            screen.Source("bsAllCertification").Position = position
            If change = "without its status" Then
                Dim deleted As cCertificationTermination = DirectCast(screen.Source("bsCertTerm").Current, cCertificationTermination)
                Member(screen, "Sofia").cApplicationList.Single().cParticipantStatusList.RemoveAll(Function(s) s.RecordedDt = deleted.EffectiveDt)
            End If
            screen.WhenDialog(DialogResult.Yes)
            Termination.Press(Termination.Navigator(screen).BindingNavigatorDeleteItem)
            If change = "then the other moved" Then
                screen.Source("bsAllCertification").Position = 1
                Termination.Press(Termination.Navigator(screen).BindingNavigatorEditItem)
                Termination.EnterDate(screen, "dtmTerminationEffectiveDate", Date.Today.AddDays(5))
            End If
            screen.Save()

            Dim saved As cApplication = Termination.Saved(screen, "Sofia").cApplicationList.Single()
            Dim kept As cCertificationTermination = saved.cCertificationList.SelectMany(Function(c) c.cCertificationTerminationList).Single()
            Assert.Equal(If(change = "then the other moved", Date.Today.AddDays(5), If(position = 0, Date.Today.AddDays(30), New Date(2027, 10, 1))), kept.EffectiveDt.Date)
            Assert.Equal(kept.EffectiveDt, saved.cParticipantStatusList.Single(Function(s) s.WICStatusCd.Trim() = "T").RecordedDt)
            Assert.Equal(kept.EffectiveDt, saved.ApplicationEndDt)
        End Using
    End Sub

    ''' <summary>
    ''' The latest termination date: 30 days (FutureTerminationDays) from now, or the certification's end when that
    ''' comes first; a day after today starts at 04:00, today or earlier keeps the time of day now.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, 0, False)>
    <InlineData(100, 30, True)>
    <InlineData(10, 10, True)>
    <InlineData(0, 0, False)>
    <InlineData(-20, -20, False)>
    Public Sub TheLatestTerminationDate(ByVal certificationEndDays As Integer?, ByVal expectedDays As Integer, ByVal atFour As Boolean)
        Using screen As New CertificationScreen()
            Dim certification As cCertification = Nothing
            If certificationEndDays.HasValue Then certification = New cCertification With {.CertificationEndDt = Date.Today.AddDays(certificationEndDays.Value)}
            Dim before As Date = Date.Now

            Dim latest As Date = screen.Presenter.GetLatestDate(certification)

            Assert.Equal(Date.Today.AddDays(expectedDays), latest.Date)
            If atFour Then
                Assert.Equal(TimeSpan.FromHours(4), latest.TimeOfDay)
            Else
                Assert.InRange(latest.TimeOfDay, before.TimeOfDay.Subtract(TimeSpan.FromSeconds(1)), Date.Now.TimeOfDay)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' On a new termination of Sofia's: deceased fixes the effective date at now and locks it; another reason starts it
    ''' at the latest termination date, open to a date the user enters (today at the moment of entry, a later day at
    ''' 04:00); outside the dating range the date is refused with 10425. The T status and the application's end follow
    ''' the effective date.
    ''' </summary>
    <Theory>
    <InlineData("D", Nothing, 0, "now", True, "")>
    <InlineData("VOL", Nothing, 30, "04:00", False, "")>
    <InlineData("VOL", 5, 5, "04:00", False, "")>
    <InlineData("VOL", 0, 0, "now", False, "")>
    <InlineData("VOL", 31, 31, "04:00", False, "10425")>
    <InlineData("VOL", -31, -31, "", False, "10425")>
    Public Sub TheEffectiveDateOfANewTermination(ByVal reason As String, ByVal enteredDays As Integer?, ByVal expectedDays As Integer, ByVal time As String,
                                                 ByVal locked As Boolean, ByVal expected As String)
        Using screen As New CertificationScreen()
            Dim sofia As cParticipant = screen.ShowParticipant("Sofia")
            Dim before As DateTimeOffset = DateTimeOffset.Now
            Termination.AddTermination(screen, reason)
            If enteredDays.HasValue Then before = DateTimeOffset.Now : Termination.EnterDate(screen, "dtmTerminationEffectiveDate", Date.Today.AddDays(enteredDays.Value))

            Dim effective As DateTimeOffset = DirectCast(screen.Source("bsCertTerm").Current, cCertificationTermination).EffectiveDt
            Assert.Equal(Date.Today.AddDays(expectedDays), effective.Date)
            If time = "04:00" Then Assert.Equal(TimeSpan.FromHours(4), effective.TimeOfDay)
            If time = "now" Then Assert.InRange(effective, before, DateTimeOffset.Now)
            Assert.Equal(locked, screen.Find(Of TALMEBEX.Infrastructure.Control.WICDateTimePicker)("dtmTerminationEffectiveDate").ReadOnly)
            Dim shown As String() = If(expected = String.Empty, {}, {Termination.MessageText(screen, 10425, Date.Today.AddDays(-30).ToString("MM/dd/yyyy"), Date.Today.AddDays(30).ToString("MM/dd/yyyy"))})
            Assert.Equal(shown, Termination.Messages(screen))
            Dim app As cApplication = sofia.cApplicationList.Single()
            Assert.Equal(effective, app.cParticipantStatusList.Single(Function(s) s.WICStatusCd.Trim() = "T").RecordedDt)
            Assert.Equal(effective, app.ApplicationEndDt)
        End Using
    End Sub
End Class
