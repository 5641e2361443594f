Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Xunit

''' <summary>The shell's Save writes the family back to the data file the program was started with.</summary>
Public Class SaveTests

    <Fact>
    Public Sub SavedChangesAreInTheDataFileAndShownAfterARestart()
        Dim restarted As CertificationScreen = Nothing
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Elena")
            screen.WhenDialog(Sub(window) screen.Click("btnClose", window))
            screen.Click("btnFulfillProv")
            screen.Save()

            Dim application As JToken = Family.Member(JObject.Parse(IO.File.ReadAllText(screen.DataFile)), "Elena")("Participant")("cApplicationList")(0)
            Assert.Equal({"REG ", "REG "}, {application("ApplicationTypeCd").ToString(), application("cCertificationList")(0)("ApplicationTypeCd").ToString()})
            Assert.Equal(2, application("cParticipantStatusList").Count())
            restarted = screen.Restart()
        End Using
        Using restarted
            Dim elena As cParticipant = restarted.ShowParticipant("Elena")
            Assert.Equal("Regular", DirectCast(CertificationScreen.GetField(restarted.View, "lblApplicationTypeData"), Label).Text)
            Assert.Equal("CERT", elena.CurrentParticipantStatus.ChangeReasonCd.Trim())
            Assert.False(restarted.Find(Of Button)("btnFulfillProv").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Saving keeps the participant and the certification on the screen, and a family saved unchanged is written back
    ''' as it was read, every date with its offset.
    ''' </summary>
    <Fact>
    Public Sub SavingUnchangedKeepsTheScreenAndTheFamilyAsTheyWere()
        Using screen As New CertificationScreen()
            Dim before As JObject = Read(screen.DataFile)
            screen.ShowParticipant("Mateo")
            Dim shown As Guid = DirectCast(screen.Source("bsAllCertification").Current, cCertification).ID
            screen.Save()

            Assert.Equal("Mateo", DirectCast(screen.Source("bsParticipant").Current, cParticipant).FamilyMember.FirstName)
            Assert.Equal(shown, DirectCast(screen.Source("bsAllCertification").Current, cCertification).ID)
            Assert.True(Holds(Read(screen.DataFile), before))
        End Using
    End Sub

    ''' <summary>Whether the written data holds every value of the data read, in the same order (it may add defaults).</summary>
    Private Shared Function Holds(ByVal written As JToken, ByVal read As JToken) As Boolean
        If TypeOf read Is JObject Then Return DirectCast(read, JObject).Properties().All(Function(p) written(p.Name) IsNot Nothing AndAlso Holds(written(p.Name), p.Value))
        If TypeOf read Is JArray Then Return written.Count() = read.Count() AndAlso read.Zip(written, Function(r, w) Holds(w, r)).All(Function(held) held)
        Return JToken.DeepEquals(written, read)
    End Function

    Private Shared Function Read(ByVal file As String) As JObject
        Using reader As New JsonTextReader(New IO.StringReader(IO.File.ReadAllText(file))) With {.DateParseHandling = DateParseHandling.None}
            Return JObject.Load(reader)
        End Using
    End Function
End Class
