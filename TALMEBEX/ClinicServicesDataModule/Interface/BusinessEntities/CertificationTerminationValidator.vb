Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The termination rules. The caller first copies on the dating range (days before and after today) and the
    ''' certification's end date, and sets Reasonneeded once a reinstate date is entered.
    ''' </summary>
    Public Class CertificationTerminationValidator
        Inherits Validator

        ''' <summary>
        ''' Casts without a type check, so it must only be given a cCertificationTermination. The
        ''' reason checks run whatever the date check finds, so one call can report several results.
        ''' </summary>
        Public Overrides Sub DoValidate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal key As String, ByVal validationResults As ValidationResults)
            Dim term As cCertificationTermination = DirectCast(objectToValidate, cCertificationTermination)
            ' Only the date part counts, so the time of day plays no part in any comparison below.
            Dim effective As Date = term.EffectiveDt.Date

            ' Date.MinValue stands for no date entered; it is reported as 10424 and the range
            ' check is skipped.
            If effective = Date.MinValue Then
                AddResult(validationResults, term, "EffectiveDt", "10424")
            ElseIf term.isNew OrElse EffectiveDateChanged(term) Then
                ' Only a date being entered must fall in the range; saved ones stay as they are.
                Dim earliest As Date = Date.Today.AddDays(-term.DatingRangeMin)
                ' With DatingRangeMin 30 and DatingRangeMax 10, the window runs from today minus
                ' 30 days to today plus 10.
                Dim latest As Date = Date.Today.AddDays(term.DatingRangeMax)
                ' A certification ending 5 days from today lowers the top of that window to its
                ' end date; an unset end date leaves the window as it is.
                If term.CertificationEndDt.Date <> Date.MinValue AndAlso term.CertificationEndDt.Date < latest Then latest = term.CertificationEndDt.Date
                ' Both bounds are inclusive, and the message gets them as MM/dd/yyyy.
                If effective < earliest OrElse effective > latest Then
                    AddResult(validationResults, term, "EffectiveDt", "10425", earliest.ToString("MM/dd/yyyy"), latest.ToString("MM/dd/yyyy"))
                End If
            End If

            If String.IsNullOrWhiteSpace(term.CertTermReasonCd) Then AddResult(validationResults, term, "CertTermReasonCd", "10426")
            ' The reinstate reason is required only when the caller has set Reasonneeded.
            If term.Reasonneeded AndAlso String.IsNullOrWhiteSpace(term.ReinstateReasonCd) Then AddResult(validationResults, term, "ReinstateReasonCd", "10427")
            ' Compared only when both dates are present; a reinstate date on the effective date
            ' itself passes.
            If term.ReinstateDt.HasValue AndAlso effective <> Date.MinValue AndAlso term.ReinstateDt.Value.Date < effective Then
                AddResult(validationResults, term, "ReinstateDt", "10428", DateText(term.EffectiveDt))
            End If
        End Sub

        Private Shared Function EffectiveDateChanged(ByVal term As cCertificationTermination) As Boolean
            Dim original As Object = Nothing
            ' A date counts as changed only when OriginalValues holds an EffectiveDt entry that
            ' differs; with no entry the date is treated as unchanged.
            Return term.OriginalValues.TryGetValue("EffectiveDt", original) AndAlso Not term.EffectiveDt.Equals(original)
        End Function

        Private Sub AddResult(ByVal results As ValidationResults, ByVal term As cCertificationTermination, ByVal key As String, ByVal messageNumber As String, ByVal ParamArray parameters As String())
            ' Each result carries its message parameters, message number, entity and property key,
            ' with this validator as its source.
            results.AddResult(New WICValidationResult(parameters.ToList(), messageNumber, term, key, Nothing, Me))
        End Sub

    End Class

End Namespace
