Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Xunit

''' <summary>
''' Modifying the end date of Sofia's certification (09/20/2026 to 09/30/2027, categorically eligible to 09/30/2027,
''' EBT benefits issued to 02/28/2027) with Modify Cert End Date and the picker.
''' </summary>
Public Class ModifyEndDateTests

    <Fact>
    Public Sub AModifiedEndDateIsConfirmedValidatedAndSaved()
        Using screen As New CertificationScreen()
            Dim sofia As cParticipant = screen.ShowParticipant("Sofia")
            Dim certification As cCertification = sofia.CurrentCertification
            screen.WhenDialog(DialogResult.Yes)
            EnterEndDate(screen, New Date(2027, 6, 30))

            Assert.Equal({"Modify Certification End Date: the current Certification End Date 09/30/2027 will change. Continue?"}, screen.Dialogs)
            Assert.Equal("06/30/2027", DirectCast(CertificationScreen.GetField(screen.View, "lblCertEndDateData"), Label).Text)
            screen.Save()
            Dim saved As JToken = Family.Member(JObject.Parse(IO.File.ReadAllText(screen.DataFile)), "Sofia")("Participant")("cApplicationList")(0)("cCertificationList")(0)
            Assert.Equal(certification.ID, saved("ID").ToObject(Of Guid)())
            Assert.Equal(New Date(2027, 6, 30), saved("CertificationEndDt").ToObject(Of DateTimeOffset)().Date)
        End Using
    End Sub

    ''' <summary>
    ''' Declining the warning puts the end date back in the picker; a date the rules refuse (benefits are issued to
    ''' 02/28/2027) shows why and leaves the end date as it was.
    ''' </summary>
    <Theory>
    <InlineData(DialogResult.No, "2027-06-30", "")>
    <InlineData(DialogResult.Yes, "2027-01-31", "Benefits have already been issued past the modified certification end date.")>
    Public Sub AnEndDateDeclinedOrRefusedStaysAsItWas(ByVal answer As DialogResult, ByVal entered As String, ByVal message As String)
        Using screen As New CertificationScreen()
            Dim certification As cCertification = screen.ShowParticipant("Sofia").CurrentCertification
            screen.WhenDialog(answer)
            EnterEndDate(screen, Date.Parse(entered))

            Assert.Equal(New Date(2027, 9, 30), certification.CertificationEndDt.Date)
            Assert.Equal(If(answer = DialogResult.No, New Date(2027, 9, 30), Date.Parse(entered)), screen.Find(Of DateTimePicker)("dtmModifiedCertEndDate").Value.Date)
            Assert.Equal(message.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries), Family.Messages(screen))
        End Using
    End Sub

    ''' <summary>
    ''' The end date can be modified for an infant's or child's latest certification of the current application that
    ''' ends today or later and is not terminated (or was reinstated).
    ''' </summary>
    <Theory>
    <InlineData("Sofia", "", True)>
    <InlineData("Elena", "", True)>
    <InlineData("Mateo", "", False)>
    <InlineData("Sofia", "B", False)>
    <InlineData("Sofia", "ended", False)>
    <InlineData("Sofia", "terminated", False)>
    <InlineData("Sofia", "reinstated", True)>
    Public Sub TheEndDateCanBeModifiedForAnInfantsOrChildsCertificationInForce(ByVal name As String, ByVal change As String, ByVal offered As Boolean)
        Using screen As CertificationScreen = CertificationScreen.WithData(
            Sub(data)
                Dim participant As JToken = Family.Member(data, "Sofia")("Participant")
                Dim certification As JToken = participant("cApplicationList")(0)("cCertificationList")(0)
                Select Case change
                    Case "B"
                        participant("cParticipantTypeList")(0)("ParticipantTypeCD") = "B   "
                    Case "ended"
                        certification("CertificationEndDt") = Date.Today.AddDays(-1).ToString("yyyy-MM-dd") & "T00:00:00+00:00"
                    Case "terminated", "reinstated"
                        Family.AddTerminationRecord(certification, Date.Today.AddDays(-5).ToString("yyyy-MM-dd") & "T00:00:00+00:00", change = "reinstated")
                End Select
            End Sub)
            screen.ShowParticipant(name)
            Assert.Equal(offered, screen.Find(Of Button)("btnModifyEndDate").Enabled)
        End Using
    End Sub

    ''' <summary>Modify Cert End Date, then the date typed into the picker, which takes it on leaving.</summary>
    Friend Shared Sub EnterEndDate(ByVal screen As CertificationScreen, ByVal value As Date)
        screen.Click("btnModifyEndDate")
        Dim picker As DateTimePicker = screen.Find(Of DateTimePicker)("dtmModifiedCertEndDate")
        picker.Focus()
        picker.Value = value
        DirectCast(CertificationScreen.GetField(screen.View, "txtFocus"), Control).Focus()
        Application.DoEvents()
    End Sub
End Class
