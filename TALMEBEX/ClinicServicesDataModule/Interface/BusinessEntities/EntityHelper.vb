Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Date rules and display texts the entities share.
    ''' </summary>
    Friend Module EntityHelper

        ''' <summary>
        ''' The item with the newest date among those include accepts; on equal dates the later item in the list wins.
        ''' </summary>
        Friend Function Newest(Of T As Class)(ByVal items As IEnumerable(Of T), ByVal dateOf As Func(Of T, DateTimeOffset), Optional ByVal include As Func(Of T, Boolean) = Nothing) As T
            Dim best As T = Nothing
            For Each item As T In items
                If include IsNot Nothing AndAlso Not include(item) Then Continue For
                If best Is Nothing OrElse dateOf(item) >= dateOf(best) Then best = item
            Next
            Return best
        End Function

        Friend Function StartedBy(ByVal value As DateTimeOffset, ByVal asOf As Date) As Boolean
            Return value.Date <= asOf.Date
        End Function

        ''' <summary>
        ''' Started by today and not ended before today.
        ''' </summary>
        Friend Function InEffectToday(ByVal startDt As DateTimeOffset, ByVal endDt As Nullable(Of DateTimeOffset)) As Boolean
            Return startDt.Date <= Date.Today AndAlso (Not endDt.HasValue OrElse endDt.Value.Date >= Date.Today)
        End Function

        ''' <summary>
        ''' Whole months from birthDate to asOf; 0 without a birth date.
        ''' </summary>
        Friend Function AgeInMonths(ByVal birthDate As Nullable(Of Date), ByVal asOf As Date) As Integer
            If Not birthDate.HasValue Then Return 0
            Dim born As Date = birthDate.Value.Date
            Dim months As Integer = (asOf.Year - born.Year) * 12 + asOf.Month - born.Month
            If born.AddMonths(months) > asOf.Date Then months -= 1
            Return months
        End Function

        Friend Function MonthLastDay(ByVal value As Date) As Date
            Return New Date(value.Year, value.Month, Date.DaysInMonth(value.Year, value.Month))
        End Function

        ''' <summary>
        ''' MM/dd/yyyy, or empty for no date or the unset minimum date.
        ''' </summary>
        Friend Function DateText(ByVal value As Nullable(Of DateTimeOffset)) As String
            If Not value.HasValue OrElse value.Value.Date = Date.MinValue Then Return String.Empty
            Return value.Value.ToString("MM/dd/yyyy")
        End Function

        Friend Function YesNo(ByVal value As Nullable(Of Boolean)) As String
            If Not value.HasValue Then Return String.Empty
            Return If(value.Value, "Yes", "No")
        End Function

        Friend Function ApplicationTypeText(ByVal code As String) As String
            Select Case If(code, String.Empty).Trim().ToUpper()
                Case "REG" : Return "Regular"
                Case "PROV" : Return "Provisional"
                Case "VOC" : Return "VOC"
                Case "PREC" : Return "Pre-Certification"
                Case Else : Return If(code, String.Empty).Trim()
            End Select
        End Function

        Friend Function ParticipantTypeText(ByVal code As String) As String
            Select Case If(code, String.Empty).Trim().ToUpper()
                Case "I" : Return "Infant"
                Case "C" : Return "Child"
                Case "P" : Return "Pregnant"
                Case "B" : Return "Breastfeeding"
                Case "N" : Return "Non-Breastfeeding"
                Case Else : Return If(code, String.Empty).Trim()
            End Select
        End Function

    End Module

End Namespace
