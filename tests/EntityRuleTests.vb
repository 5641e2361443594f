Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Xunit

''' <summary>
''' The entities' Current/Latest members: "Latest" is the record with the newest date, "Current" the latest one in
''' effect today (started, not ended before today), "Future" one starting after today. Records are written as day
''' offsets from today, "start..end", "start.." (no end) or "start", separated by "|"; a trailing "*" marks a new,
''' unsaved record. The expected value is the index of the record picked, -1 for none.
''' </summary>
Public Class EntityRuleTests

    ''' <summary>
    ''' Each case builds the records from its string and expects the index of the one picked; for
    ''' example CurrentCertification over "-400..-1|-30..300|5..400" expects 1, the only
    ''' certification started by today that has not ended, while the first ended yesterday and the
    ''' last starts in five days.
    ''' </summary>
    <Theory>
    <InlineData("CurrentCertification", "-400..-1|-30..300|5..400", 1)>
    <InlineData("CurrentCertification", "-30..0", 0)>
    <InlineData("LatestCertification", "-400..-1|5..400|-30..300", 1)>
    <InlineData("FutureCertification", "0..300|-400..-1", -1)>
    <InlineData("CurrentCertificationWithinRange", "-400..-1|5..400", 0)>
    <InlineData("CurrentApplication", "-400..-1|-10..", 1)>
    <InlineData("LatestApplicationRec", "-10..|-400..-1", 0)>
    <InlineData("CurrentParticipantType", "-100|-10|3", 1)>
    <InlineData("GetLatestParticipantType", "-100|-10", 0)>
    <InlineData("CurrentParticipantStatus", "-100|5", 0)>
    <InlineData("MostRecentParticipantStatus", "-100|5", 1)>
    <InlineData("CurrentPregnancy", "-500..-300|-100..", 1)>
    <InlineData("CurrentPregnancy", "-200..-1", -1)>
    <InlineData("MostRecentPregnancy", "-300..-10|-100..-50", 0)>
    <InlineData("CurrentFI", "-40..-10|-9..20|21..50", 1)>
    <InlineData("CurrentEBTIssuance", "-30..-1|1..30", -1)>
    <InlineData("LastEBTIssuance", "-9..20|21..50|-40..-10", 1)>
    <InlineData("CurrentParticipantRx", "-100..-1|-10..", 1)>
    <InlineData("CurrentCertificationTerm", "-30|-5|-60", 1)>
    <InlineData("CurrentCertificationTerm", "-5|-30*", 1)>
    Public Sub TheMemberPicksTheRecordByItsDates(ByVal member As String, ByVal records As String, ByVal expected As Integer)
        Dim participant As New cParticipant()
        Dim application As New cApplication With {.ApplicationDt = OnDay(-1000)}
        Dim certification As New cCertification()
        Dim made As New List(Of Object)
        ' For Application members the records are the applications themselves, so the fixed
        ' application is left out and can't be picked; for all others it is the parent that
        ' certifications and statuses hang from.
        If Not member.EndsWith("Application") AndAlso Not member.EndsWith("ApplicationRec") Then participant.cApplicationList.Add(application)
        For Each record As String In records.Split("|"c)
            ' The "*" is stripped before splitting, so "-10.." gives an empty end and "-100" gives
            ' a single part.
            Dim dates As String() = record.TrimEnd("*"c).Split({".."}, StringSplitOptions.None)
            Dim start As DateTimeOffset = OnDay(CInt(dates(0)))
            ' An empty or absent end becomes an empty Nullable, meaning no end date.
            Dim ending As Nullable(Of DateTimeOffset) = If(dates.Length > 1 AndAlso dates(1) <> String.Empty, OnDay(CInt(dates(1))), New Nullable(Of DateTimeOffset)())
            Dim item As Object
            ' The order of these tests matters: CurrentCertificationTerm ends in "Term", so it
            ' falls through to the termination branch, and LatestApplicationRec is caught by the
            ' Contains("Application") test.
            If member.EndsWith("Certification") OrElse member.EndsWith("WithinRange") Then
                ' ending.Value needs an end date, so every certification record in the data is
                ' written "start..end".
                item = New cCertification With {.StartDt = start, .CertificationEndDt = ending.Value}
                application.cCertificationList.Add(item)
            ElseIf member.Contains("Application") Then
                item = New cApplication With {.ApplicationDt = start, .ApplicationEndDt = ending}
                participant.cApplicationList.Add(item)
            ElseIf member.Contains("ParticipantType") Then
                item = New cParticipantType With {.ParticipantTypeCD = "C   ", .RecordedDt = start}
                participant.cParticipantTypeList.Add(item)
            ElseIf member.Contains("Status") Then
                item = New cParticipantStatus With {.WICStatusCd = "A   ", .RecordedDt = start}
                application.cParticipantStatusList.Add(item)
            ElseIf member.Contains("Pregnancy") Then
                item = New cPregnancy With {.EffectiveDt = start, .ActualDeliveryDt = ending}
                participant.cPregnancyList.Add(item)
            ElseIf member = "CurrentFI" Then
                item = New cFI With {.FirstUseDt = start, .LastUseDt = ending}
                participant.cFIList.Add(item)
            ElseIf member.Contains("EBT") Then
                item = New cParticipantEBTIssuance With {.FirstUseDt = start, .LastUseDt = ending}
                participant.cParticipantEBTIssuanceList.Add(item)
            ElseIf member.Contains("Rx") Then
                item = New cParticipantRX With {.EffectiveDt = start, .EndDt = ending}
                participant.cParticipantRXList.Add(item)
            Else
                ' The "*" is read from the unstripped record to mark a new, unsaved termination of
                ' the one shared certification.
                item = New cCertificationTermination(record.EndsWith("*"), certification.ID) With {.EffectiveDt = start}
                certification.cCertificationTerminationList.Add(item)
            End If
            ' made keeps the records in string order, so its indexes are the ones the data
            ' expects.
            made.Add(item)
        Next

        Dim target As Object = If(member = "CurrentCertificationTerm", certification, If(member.EndsWith("WithinRange"), CObj(application), participant))
        ' Members starting with "Get" are methods taking a date 20 days back;
        ' GetLatestParticipantType over "-100|-10" expects 0, since the record at -10 is after
        ' that date. All other members are read as properties.
        Dim picked As Object = If(member.StartsWith("Get"), CallByName(target, member, CallType.Method, Date.Today.AddDays(-20)), CallByName(target, member, CallType.Get))
        ' made holds no Nothing, so a member that returns Nothing gives -1.
        Assert.Equal(expected, made.IndexOf(picked))
    End Sub

    ''' <summary>Midnight of today + days, at the clinic's offset as the data file writes dates.</summary>
    Private Shared Function OnDay(ByVal days As Integer) As DateTimeOffset
        ' SpecifyKind is needed because Date.Today is Local, and DateTimeOffset refuses a Local
        ' time whose offset differs from the machine's own.
        Return New DateTimeOffset(DateTime.SpecifyKind(Date.Today.AddDays(days), DateTimeKind.Unspecified), TimeSpan.FromHours(-6))
    End Function
End Class
