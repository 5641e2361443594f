' Finds the application that a certification belongs to among the current participant's
' applications, and closes the popup when its close button is clicked.
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Layout

Partial Public Class CertificationSummary
    Inherits BaseClass_Simple_Popup
    Implements ICertificationSummaryPopUp

#Region " Private Variables "

#End Region

#Region " Public Methods "
    Public Function GetApplication(ByVal cert As cCertification) As cApplication
        Dim col As Hashtable = New Hashtable
        ' When cert is Nothing, this new, empty cApplication is returned instead of Nothing.
        Dim TestApp As cApplication = New cApplication

        If cert IsNot Nothing Then
            col.Add("ID", cert.App_ID)
            ' The search uses the "ID" key set to the certification's App_ID.
            TestApp = _presenter.CurrentParticipant.cApplicationList.FindFirstInTheList(col)
        End If

        GetApplication = TestApp

    End Function
#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
