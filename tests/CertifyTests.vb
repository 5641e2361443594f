Imports System.IO
Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports Xunit

''' <summary>
''' Certify on the Certification screen as the user works it: the result pop-up, its Certify Provisional and Certify
''' (despite warnings) buttons, the new certification with its end dates, snapshot and signature, and the save.
''' </summary>
Public Class CertifyTests
    ''' <summary>What went wrong while the pop-up was answered, raised again once the program has run on.</summary>
    Private _popupFailure As Exception

    ''' <summary>Lets the program run (the signature flow follows the pop-up on a worker thread) until done holds.</summary>
    Private Sub RunUntil(ByVal done As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(20)
        While Not done() AndAlso Date.Now < deadline AndAlso _popupFailure Is Nothing
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        If _popupFailure IsNot Nothing Then Throw New Exception("In the result pop-up: " & _popupFailure.Message, _popupFailure)
        Assert.True(done(), "the program did not get there")
    End Sub

    Private Shared Function Message(ByVal screen As CertificationScreen, ByVal number As Integer) As String
        Return screen.RootWorkItem.Services.Get(Of IErrorMessageService)().GetErrorMessage(number).PublicErrorDc
    End Function

    Private Shared Function Label(ByVal popup As Form, ByVal name As String) As Control
        Return popup.Controls.Find(name, True).Single()
    End Function

    ''' <summary>Clicks a button of the pop-up (without letting the program run on while the pop-up's answer is given).</summary>
    Private Shared Sub Press(ByVal popup As Form, ByVal name As String)
        DirectCast(Label(popup, name), Button).PerformClick()
    End Sub

    ''' <summary>Certify; Close on the result pop-up after popupAction; the answers go to the dialogs that follow.</summary>
    Private Sub Certify(ByVal screen As CertificationScreen, ByVal popupAction As Action(Of Form), ByVal ParamArray answers As DialogResult())
        screen.WhenDialog(Sub(popup)
                              Try
                                  popupAction?.Invoke(popup)
                              Catch ex As Exception
                                  _popupFailure = ex
                              Finally
                                  Press(popup, "btnClose")
                              End Try
                          End Sub)
        For Each answer As DialogResult In answers
            screen.WhenDialog(answer)
        Next
        screen.Click("btnCertify")
    End Sub

    ''' <summary>The shown participant's certification that starts today (the participant is loaded again after a save).</summary>
    Private Shared Function CertifiedToday(ByVal screen As CertificationScreen) As cCertification
        Return DirectCast(screen.Source("bsParticipant").Current, cParticipant).SortedCertificationList.SingleOrDefault(Function(c) c.StartDt.Date = Date.Today)
    End Function

    <Fact>
    Public Sub CertifyingMateoCreatesHisCertificationWithEndDatesSnapshotAndSignatureAndSaveStoresThem()
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Mateo")
            screen.Presenter.currentBenefitFamily.CurrentMotorVoter.RecordedDt = Date.Today
            Certify(screen, Sub(popup)
                                Assert.Equal("Certified", Label(popup, "txtMessageData").Text.Trim())
                                Assert.Equal("Success", Label(popup, "lblResultData").Text)
                            End Sub, DialogResult.Yes)
            RunUntil(Function() screen.Dialogs.Count >= 2)
            Assert.Equal({"Certification Results", Message(screen, 10438)}, screen.Dialogs)
            screen.Save()

            Dim mateo As cParticipant = DirectCast(screen.Source("bsParticipant").Current, cParticipant)
            Dim cert As cCertification = CertifiedToday(screen)
            Dim today As Date = Date.Today
            Assert.Equal(New Date(today.Year, today.Month, 1).AddMonths(12).AddDays(-1), cert.CertificationEndDt.Date)
            Assert.Equal(New Date(2028, 3, 31), cert.CategoricalEligibilityEndDt.Date)
            Assert.Equal("CERT", mateo.CurrentApplication.CurrentParticipantStatus.ChangeReasonCd.Trim())
            Assert.Equal("A", DirectCast(CertificationScreen.GetField(screen.View, "lblWICStatusData"), Control).Text.Trim())
            Assert.Equal(cert.CertificationEndDt.ToString("MM/dd/yyyy"), DirectCast(CertificationScreen.GetField(screen.View, "lblCertEndData"), Control).Text)
            ' The server names the signed-in staff member (the tests' data file's Dana Reyes) behind the snapshot's staff ID.
            Assert.Equal("Dana Reyes", cert.CertificationSnapshot.Certstaffname)

            Dim data As JToken = JToken.ReadFrom(New Newtonsoft.Json.JsonTextReader(New StringReader(File.ReadAllText(screen.DataFile))) With {.DateParseHandling = Newtonsoft.Json.DateParseHandling.DateTimeOffset})
            Dim saved As JToken = data.SelectToken(String.Format("$..cCertificationList[?(@.ID == '{0}')]", cert.ID))
            Assert.Equal(cert.CertificationEndDt, saved.Value(Of DateTimeOffset)("CertificationEndDt"))
            Assert.Equal("A", CStr(data.SelectToken(String.Format("$..cParticipantStatusList[?(@.App_ID == '{0}' && @.ChangeReasonCd == 'CERT')].WICStatusCd", cert.App_ID))).Trim())
            Dim snapshot As JToken = data("CertificationSnapshots").Single(Function(s) CStr(s("FMem_ID")) = mateo.FamilyMember.ID.ToString() AndAlso s.Value(Of DateTimeOffset)("CertificationStartDt").Date = today)
            Assert.Equal(cert.CertificationEndDt, snapshot.Value(Of DateTimeOffset)("CertificationEndDt"))
            Assert.Equal("C", CStr(snapshot("CertificationCategoryCd")))
            ' Yes to 10438: the release of information was signed on the pad for the new certification.
            Dim signature As JToken = data.SelectToken(String.Format("$..cSignatureImageList[?(@.ID == '{0}')]", saved("SI_ID")))
            Assert.StartsWith(String.Format(screen.Presenter.GetSignatureFromPadByDisplayText().Single(), "").Trim(), CStr(signature("UserText")))
            Assert.Contains("Mateo Lopez", CStr(signature("UserText")))
        End Using
    End Sub

    ''' <summary>
    ''' Maria's proof of adjunct eligibility is missing, which the system parameters let her bring later: the pop-up
    ''' fails but offers Certify Provisional, and the snapshot keeps the proof as missing for the fulfilment. Mateo has
    ''' only the voter registration warning: Certify certifies him.
    ''' </summary>
    <Theory>
    <InlineData("Maria", "btnCertifyProvisional", "Certified Provisional", "PROV", "PROV", "MISS")>
    <InlineData("Mateo", "btnCertify", "Certified", "REG", "CERT", Nothing)>
    Public Sub CertifyingFromTheResultPopUpCertifiesWithTheApplicationType(ByVal firstName As String, ByVal button As String, ByVal shown As String, ByVal applicationType As String, ByVal statusReason As String, ByVal adjunctProof As String)
        Using screen As New CertificationScreen()
            screen.ShowParticipant(firstName)
            Certify(screen, Sub(popup)
                                Assert.Equal("Failed", Label(popup, "lblResultData").Text)
                                Press(popup, button)
                                Assert.Equal(shown, Label(popup, "txtMessageData").Text.Trim())
                                Assert.Equal("Success", Label(popup, "lblResultData").Text)
                            End Sub, DialogResult.No)
            RunUntil(Function() screen.Dialogs.Count >= 2)

            Dim participant As cParticipant = DirectCast(screen.Source("bsParticipant").Current, cParticipant)
            Dim cert As cCertification = CertifiedToday(screen)
            Assert.Equal(applicationType, cert.ApplicationTypeCd.Trim())
            Assert.Equal(applicationType, participant.LatestApplicationRec.ApplicationTypeCd.Trim())
            Assert.Equal(statusReason, participant.LatestApplicationRec.CurrentParticipantStatus.ChangeReasonCd.Trim())
            Assert.Equal("A", participant.CurrentWicStatusCd.Trim())
            Assert.Equal(cert.ID, screen.Presenter.View.currentcert.ID)
            Assert.Equal(adjunctProof, screen.Presenter.GetCertificationSnapshot().ProofOfAdjunctEligCd)
        End Using
    End Sub

    ''' <summary>
    ''' The pop-up offers only what the result allows (Certify Provisional for Maria's missing proof, Certify for Mateo's
    ''' warning); closed without either it is a failure: nothing is certified and Certify is offered again.
    ''' </summary>
    <Theory>
    <InlineData("Maria", True, False)>
    <InlineData("Mateo", False, True)>
    Public Sub ClosingTheResultPopUpWithoutCertifyingCertifiesNothing(ByVal firstName As String, ByVal provisional As Boolean, ByVal despiteWarnings As Boolean)
        Using screen As New CertificationScreen()
            Dim participant As cParticipant = screen.ShowParticipant(firstName)
            Dim certifications As Integer = participant.SortedCertificationList.Count
            Certify(screen, Sub(popup)
                                Assert.Equal(provisional, Label(popup, "btnCertifyProvisional").Visible)
                                Assert.Equal(despiteWarnings, Label(popup, "btnCertify").Visible)
                                Assert.Contains(Message(screen, 15111).Replace("{0}", "365"), Label(popup, "txtMessageData").Text)
                            End Sub)
            RunUntil(Function() screen.Dialogs.Count >= 1)
            Application.DoEvents()

            Assert.Equal(certifications, participant.SortedCertificationList.Count)
            Assert.True(screen.Find(Of Button)("btnCertify").Enabled)
            Assert.Equal({"Certification Results"}, screen.Dialogs)
        End Using
    End Sub

    ''' <summary>The result pop-up's message box keeps its designed height and shows Maria's error and warning in it.</summary>
    <Fact>
    Public Sub TheResultPopUpsMessageBoxKeepsItsHeightForTheErrorsAndWarnings()
        Using screen As New CertificationScreen()
            Certify(screen, Sub(popup)
                                Dim messages As Control = Label(popup, "txtMessageData")
                                Assert.Equal(149, messages.Height)
                                Assert.Contains(Message(screen, 15119).Split("{"c)(0), messages.Text)
                                Assert.Contains(Message(screen, 15111).Replace("{0}", "365"), messages.Text)
                            End Sub)
            RunUntil(Function() screen.Dialogs.Count >= 1)
        End Using
    End Sub

    ''' <summary>
    ''' After certifying, the family's latest certification signature that already names the participant is used;
    ''' without one the release of information is offered (10438), and No leaves the certification unsigned.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub TheCertificationIsSignedByAnEarlierSignatureNamingTheParticipantOrNotAtAllOnNo(ByVal alreadySigned As Boolean)
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Mateo")
            Dim family As cBenefitFamily = screen.Presenter.currentBenefitFamily
            family.CurrentMotorVoter.RecordedDt = Date.Today
            Dim signatures As List(Of Guid) = family.cSignatureImageList.Select(Function(i) i.ID).ToList()
            ' Sofia's, older than Elena's, which does not name Mateo.
            Dim earlier As cSignatureImage = family.cSignatureImageList.Single(Function(i) i.UserText.EndsWith("Sofia Lopez"))
            If alreadySigned Then earlier.UserText = earlier.UserText & ", Mateo Lopez"
            Certify(screen, Nothing, DialogResult.No)
            RunUntil(Function() If(alreadySigned, CertifiedToday(screen)?.SI_ID.GetValueOrDefault() <> Guid.Empty, screen.Dialogs.Count >= 2))
            Application.DoEvents()

            Assert.Equal(If(alreadySigned, earlier.ID, Guid.Empty), CertifiedToday(screen).SI_ID.GetValueOrDefault())
            Assert.Equal(alreadySigned, screen.Dialogs.Count = 1)
            Assert.Equal(signatures, screen.Presenter.currentBenefitFamily.cSignatureImageList.Select(Function(i) i.ID))
        End Using
    End Sub
End Class
