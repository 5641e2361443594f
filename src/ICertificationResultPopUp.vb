''' <summary>
''' Result pop-up contract: bind data, and pass a Boolean to ShowProvisional.
''' </summary>
Public Interface ICertificationResultPopUp
  Sub Binddata()

  Sub ShowProvisional(ByVal value As Boolean)

End Interface
