Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Layout

Partial Public Class CertificationSummary
    Inherits BaseClass_Simple_Popup
    Implements ICertificationSummaryPopUp

#Region " Private Variables "

#End Region

#Region " Public Methods "
    Public Function GetApplication(ByVal cert As cCertification) As cApplication
        Dim c As Guid
        Dim col As Hashtable = New Hashtable
        ' Returned unchanged when cert is Nothing, so callers get an empty application instead of
        ' Nothing.
        Dim TestApp As cApplication = New cApplication

        If cert IsNot Nothing Then
            c = cert.App_ID
            ' The search criteria pair the "ID" key with the certification's App_ID.
            col.Add("ID", c)
            TestApp = _presenter.CurrentParticipant.cApplicationList.FindFirstInTheList(col)
        End If

        GetApplication = TestApp

    End Function
#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
