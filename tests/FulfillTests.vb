Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports Xunit

''' <summary>
''' Fulfilling Elena's provisional certification (11/16/2026, application PROV) whose snapshot now holds the proofs of
''' identity, residency and income.
''' </summary>
Public Class FulfillTests

    <Fact>
    Public Sub FulfillingAProvisionalCertificationWithItsProofsMakesTheApplicationRegular()
        Using screen As New CertificationScreen()
            Dim elena As cParticipant = screen.ShowParticipant("Elena")
            Dim snapshot As cCertificationSnapshot = elena.CurrentCertification.CertificationSnapshot
            Dim result As String = Nothing
            screen.WhenDialog(Sub(window)
                                  result = screen.Find(Of Label)("lblResultData", window).Text
                                  screen.Click("btnClose", window)
                              End Sub)
            screen.Click("btnFulfillProv")

            Assert.Equal("Success", result)
            Dim application As cApplication = elena.CurrentApplication
            Assert.Equal("REG", application.ApplicationTypeCd.Trim())
            Assert.Equal("REG", application.cCertificationList.Single().ApplicationTypeCd.Trim())
            Dim status As cParticipantStatus = elena.CurrentParticipantStatus
            Assert.Equal({"A", "CERT"}, {status.WICStatusCd.Trim(), status.ChangeReasonCd.Trim()})
            Assert.Equal("Regular", DirectCast(CertificationScreen.GetField(screen.View, "lblApplicationTypeData"), Label).Text)
            ' The proofs were read from the snapshot the certification already had, not from one loaded again.
            Assert.Same(snapshot, elena.CurrentCertification.CertificationSnapshot)

            ' Leaving the reinstate date while Elena has no termination changes nothing.
            screen.Find(Of Control)("dtmReinstateDate").Focus()
            DirectCast(CertificationScreen.GetField(screen.View, "txtFocus"), Control).Focus()
            Windows.Forms.Application.DoEvents()
            Assert.Equal({"A", "CERT"}, {status.WICStatusCd.Trim(), status.ChangeReasonCd.Trim()})
            Assert.Empty(screen.Dialogs.Skip(1))
        End Using
    End Sub

    ''' <summary>
    ''' The proofs come from the certification's snapshot: identity needs its code and a recorded date by today, residency
    ''' its code and a recorded date, income its recorded date and a proof of income or, failing that, of adjunctive eligibility. A missing
    ''' proof fails with its message and leaves the application provisional.
    ''' </summary>
    <Theory>
    <InlineData("ProofOfIdentityCd", Nothing, Nothing, "15116")>
    <InlineData("EligRecordedDt", "2027-06-01T00:00:00-06:00", Nothing, "15116")>
    <InlineData("ProofOfAddressCd", " ", Nothing, "15117")>
    <InlineData("ResidencyRecordedDt", Nothing, Nothing, "15117")>
    <InlineData("ProofOfIncCd", Nothing, Nothing, "15118")>
    <InlineData("ProofOfIncCd", Nothing, "MCAR", "")>
    Public Sub FulfillingNeedsEveryProofInTheSnapshot(ByVal field As String, ByVal value As String, ByVal adjunctProof As String, ByVal missing As String)
        Using screen As CertificationScreen = CertificationScreen.WithData(
            Sub(data)
                Dim snapshot As JObject = data("CertificationSnapshots").Cast(Of JObject)().Single(Function(s) s("FirstName").ToString() = "Elena")
                snapshot(field) = value
                If adjunctProof IsNot Nothing Then snapshot("ProofOfAdjunctEligCd") = adjunctProof
            End Sub)
            Dim elena As cParticipant = screen.ShowParticipant("Elena")
            Dim shown As String() = Nothing
            screen.WhenDialog(Sub(window)
                                  shown = {screen.Find(Of Label)("lblResultData", window).Text, screen.Find(Of Control)("txtMessageData", window).Text.Trim()}
                                  screen.Click("btnClose", window)
                              End Sub)
            screen.Click("btnFulfillProv")

            Dim days As Integer = screen.Presenter.SysIncomeMaxDays
            Dim messages As String = String.Join(vbLf, missing.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(
                Function(n) "● " & String.Format(screen.RootWorkItem.Services.Get(Of IErrorMessageService)().GetErrorMessage(CInt(n)).PublicErrorDc, days)))
            Assert.Equal({If(missing = String.Empty, "Success", "Failed"), If(missing = String.Empty, "Certified", messages)}, shown.Select(Function(s) s.Replace(vbCrLf, vbLf)))
            Assert.Equal(If(missing = String.Empty, "REG", "PROV"), elena.CurrentApplication.ApplicationTypeCd.Trim())
        End Using
    End Sub

    ''' <summary>
    ''' Fulfil is offered for the latest certification of a current PROV application that is not terminated (or was
    ''' reinstated) while the WIC status is neither D nor T, or that is terminated from a day still to come.
    ''' </summary>
    <Theory>
    <InlineData("Elena", "", True)>
    <InlineData("Sofia", "", False)>
    <InlineData("Elena", "T", False)>
    <InlineData("Elena", "terminated", False)>
    <InlineData("Elena", "terminated later", True)>
    <InlineData("Elena", "reinstated", True)>
    Public Sub FulfilIsOfferedForAProvisionalCertificationStillInForce(ByVal name As String, ByVal change As String, ByVal offered As Boolean)
        Using screen As CertificationScreen = CertificationScreen.WithData(
            Sub(data)
                Dim application As JObject = Family.Member(data, "Elena")("Participant")("cApplicationList")(0)
                Dim certification As JToken = application("cCertificationList")(0)
                Select Case change
                    Case "T"
                        application("cParticipantStatusList").Value(Of JArray).Add(New JObject From {{"App_ID", application("ID")}, {"RecordedDt", "2026-12-01T00:00:00-06:00"},
                                                                                                   {"WICStatusCd", "T   "}, {"ID", Guid.NewGuid()}})
                    Case "terminated", "terminated later", "reinstated"
                        Family.AddTerminationRecord(certification, If(change = "terminated later", Date.Today.AddDays(10), Date.Today.AddDays(-5)).ToString("yyyy-MM-dd") & "T04:00:00+00:00", change = "reinstated")
                End Select
            End Sub)
            screen.ShowParticipant(name)
            Assert.Equal(offered, screen.Find(Of Button)("btnFulfillProv").Enabled)
        End Using
    End Sub
End Class

''' <summary>The family of the tests' data file: their records in the data.</summary>
Friend Module Family
    ''' <summary>Adds a MOVE termination effective at that time to the certification, reinstated yesterday when asked.</summary>
    Public Sub AddTerminationRecord(ByVal certification As JToken, ByVal effectiveDt As String, ByVal reinstated As Boolean)
        Dim termination As New JObject From {{"Cert_ID", certification("ID")}, {"CertTermReasonCd", "MOVE"}, {"ID", Guid.NewGuid()}, {"EffectiveDt", effectiveDt}}
        If reinstated Then termination("ReinstateDt") = Date.Today.AddDays(-1).ToString("yyyy-MM-dd") & "T00:00:00+00:00"
        certification("cCertificationTerminationList").Value(Of JArray).Add(termination)
    End Sub

    Public Function Member(ByVal data As JObject, ByVal firstName As String) As JObject
        Return data("Families")(0)("cFamilyMemberList").Cast(Of JObject)().Single(Function(m) m("FirstName").ToString() = firstName)
    End Function

    ''' <summary>The messages the shell's message area shows.</summary>
    Public Function Messages(ByVal screen As CertificationScreen) As String()
        Return screen.Shell.Controls.OfType(Of ListBox)().Single().Items.Cast(Of Object)().Select(Function(m) m.ToString()).ToArray()
    End Function
End Module
