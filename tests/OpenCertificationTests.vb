Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports Xunit

Public Class OpenCertificationTests

    <Fact>
    Public Sub OpeningTheScreenShowsTheFamilyTheirCertificationsAndTheReasonLists()
        Using screen As New CertificationScreen()
            Dim participants = screen.Source("bsParticipant")
            Assert.Equal(4, participants.Count)
            Dim certifications = screen.Source("bsAllCertification")
            Dim first = DirectCast(participants.Current, cParticipant)
            ' The certification source must hold the first participant's certifications, by ID and
            ' in the order of that participant's SortedCertificationList.
            Assert.Equal(first.SortedCertificationList.Select(Function(c) c.ID), certifications.Cast(Of cCertification)().Select(Function(c) c.ID))
            Assert.Equal("Breastfeeding", DirectCast(CertificationScreen.GetField(screen.View, "lblCategoryData"), Label).Text)
            Dim codes = screen.RootWorkItem.Services.Get(Of TALMEBEX.CodeController.Interface.Services.ICodeService)()
            ' Each reason combo box is paired with the code table number it is checked against.
            For Each reasonList In {New With {.Name = "cboTerminationReason", .Table = 39}, New With {.Name = "cboReinstateReason", .Table = 115}}
                Dim active = codes.GetCodeList(reasonList.Table, False).cCodeList.Select(Function(c) c.LongDc.Trim())
                Dim shown = screen.Find(Of ComboBox)(reasonList.Name).Items.Cast(Of cCode)().Select(Function(c) c.LongDc.Trim())
                ' Descriptions are trimmed and both sides sorted, so order and padding don't
                ' matter, but the number of entries and any duplicates still must match.
                Assert.Equal(active.OrderBy(Function(t) t), shown.OrderBy(Function(t) t))
            Next
        End Using
    End Sub
End Class
