Imports TALMEBEX.Services.SystemAdministration.BusinessObjects

Namespace SystemAdminCSProxyService
    Public Interface ISystemAdminClinicService
        ''' <summary>
        ''' Looks up one signature pad text record by its signature type code and language code
        ''' pair.
        ''' </summary>
        Function GetSignaturePadTextByCode(ByVal typeCode As String, ByVal languageCode As String) As SignaturePadDatasetEntity
    End Interface
End Namespace
