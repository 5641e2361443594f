Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The certification rules. The caller first copies onto the certification the participant, the age in months
    ''' at the start, the current participant type, the cycle and whether the family is an investigator family.
    ''' Sets IsModifyCEDValid: the modified end date is a complete date, not before the start, within a year of the
    ''' start (investigator families excepted) and not after the categorical eligibility end date (that last case
    ''' is reported by the caller as 10417).
    ''' </summary>
    Public Class CertificationValidator
        Inherits Validator

        Public Overrides Sub DoValidate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal key As String, ByVal validationResults As ValidationResults)
            Dim cert As cCertification = DirectCast(objectToValidate, cCertification)
            Dim name As String = If(cert.CurrParticipant Is Nothing, String.Empty, cert.CurrParticipant.FullNameFirstNameFirst)

            If String.IsNullOrWhiteSpace(cert.ParticipantType) Then
                AddResult(validationResults, cert, "ParticipantType", "10418")
            ElseIf cert.ParticipantType.IsEqual("I") AndAlso cert.ParticipantAge >= 12 Then
                AddResult(validationResults, cert, "ParticipantAge", "10419", name, cert.ParticipantAge.ToString())
            ElseIf cert.ParticipantType.IsEqual("C") AndAlso cert.ParticipantAge >= 60 Then
                AddResult(validationResults, cert, "ParticipantAge", "10420", name, cert.ParticipantAge.ToString())
            End If

            Dim modifyValid As Boolean = cert.CEDValid
            If Not cert.CEDValid Then AddResult(validationResults, cert, "ModifyCertificationEndDt", "10423")
            Dim modified As Date = cert.ModifyCertificationEndDt.Date
            If modified <> Date.MinValue Then
                Dim latestEnd As Date = MonthLastDay(cert.StartDt.Date.AddYears(1))
                If modified < cert.StartDt.Date Then
                    AddResult(validationResults, cert, "ModifyCertificationEndDt", "10421", DateText(cert.StartDt))
                    modifyValid = False
                ElseIf Not cert.IsInvestigtorFamily AndAlso modified > latestEnd Then
                    AddResult(validationResults, cert, "ModifyCertificationEndDt", "10422", latestEnd.ToString("MM/dd/yyyy"))
                    modifyValid = False
                End If
                If cert.CategoricalEligibilityEndDt.Date <> Date.MinValue AndAlso modified > cert.CategoricalEligibilityEndDt.Date Then modifyValid = False
            End If
            cert.IsModifyCEDValid = modifyValid
        End Sub

        Private Sub AddResult(ByVal results As ValidationResults, ByVal cert As cCertification, ByVal key As String, ByVal messageNumber As String, ByVal ParamArray parameters As String())
            results.AddResult(New WICValidationResult(parameters.ToList(), messageNumber, cert, key, Nothing, Me))
        End Sub

    End Class

End Namespace
