''' <summary>
''' Summary pop-up contract exposing data binding and a close-preparation step.
''' </summary>
Public Interface ICertificationSummaryPopUp


  Sub BindData()

  Sub PrepareToClose()
End Interface
