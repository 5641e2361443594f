' Stand-in for the clinic server's system administration service: the signature-pad texts of the data file.
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SystemAdminCSProxyService

Namespace ClinicServer
    Public Class SystemAdminClinicService
        Implements ISystemAdminClinicService

        Private ReadOnly _database As ClinicDatabase

        Public Sub New(ByVal database As ClinicDatabase)
            _database = database
        End Sub

        ''' <summary>
        ''' The text for the signature type in the language, else in English; Nothing when the type has none.
        ''' Codes are compared trimmed and without case.
        ''' </summary>
        Public Function GetSignaturePadTextByCode(ByVal typeCode As String, ByVal languageCode As String) As SignaturePadDatasetEntity Implements ISystemAdminClinicService.GetSignaturePadTextByCode
            Dim texts = _database.SignaturePadTexts.Where(Function(t) SameCode(t.SignatureTypeCd, typeCode)).ToList()
            Return If(texts.FirstOrDefault(Function(t) SameCode(t.LanguageCd, languageCode)), texts.FirstOrDefault(Function(t) SameCode(t.LanguageCd, "ENGL")))
        End Function

        Private Shared Function SameCode(ByVal a As String, ByVal b As String) As Boolean
            Return String.Equals(If(a, String.Empty).Trim(), If(b, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class
End Namespace
