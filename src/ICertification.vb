' Defines the contract a certification view implements: binding data and combo boxes, focus,
' button and read-only state, participant header binding, and access to the current certification.
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Public Interface ICertification
  Sub Binddata()

  Sub Bindcombobox()
  Sub setfocus()
  Sub SetButtons()
  Sub SetButtons(ByVal overrideToDisable As Boolean)
  Sub Binddata(ByVal newID As Guid)
  Sub MakeReadOnly(ByVal value As Boolean)

  ReadOnly Property GlobalcertEndDate As Date

  Sub BindParticipantHeaderData()
  ReadOnly Property currentcert As cCertification
  ReadOnly Property ListofSigPartNames As List(Of String)
  ''' <summary>
  ''' The success result comes in as a String, with a separate flag for a provisional certification.
  ''' </summary>
  Sub ProcessedCertification(certificationSuccessful As String, provisionalCertification As Boolean)
  Sub PrepareToClose()
End Interface
