Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Xunit

''' <summary>
''' CalculateEndDate and CalculateCatEligibleEndDate for a certification starting 12/10/2026, on a calendar or rolling
''' cycle (FI.FoodIssuanceCycle) with 12- or 6-month child certifications. born is an infant's or child's birth date, a
''' pregnant woman's expected delivery date, a breastfeeding or not breastfeeding woman's delivery date (Nothing: no
''' pregnancy recorded). VOC applications carry a last certification ending 03/15/2027; INV is an investigator family.
''' "+10y" is ten years from today (to the month's end on a calendar cycle).
''' </summary>
Public Class CertificationEndDateTests

    ''' <summary>
    ''' Each row changes one or two inputs of a nearby row, so the expected dates show that input's
    ''' effect: the Calendar infant born 2026-03-01 ends 2027-05-31, or 2027-11-30 with
    ''' childCertification, and the Rolling infant born 2026-05-12 ends 2027-05-12 from the start
    ''' but 2027-06-09 with fromStart False.
    ''' </summary>
    <Theory>
    <InlineData("Calendar", 12, "REG", "I", "2026-09-10", False, True, "2027-09-30", "2031-09-30")>
    <InlineData("Calendar", 12, "REG", "I", "2026-03-01", False, True, "2027-05-31", "2031-03-31")>
    <InlineData("Calendar", 12, "REG", "I", "2026-03-01", True, True, "2027-11-30", "2031-03-31")>
    <InlineData("Calendar", 12, "REG", "C", "2023-01-10", False, True, "2027-11-30", "2028-01-31")>
    <InlineData("Calendar", 12, "REG", "C", "2022-12-10", False, True, "2027-12-31", "2027-12-31")>
    <InlineData("Calendar", 12, "REG", "P", "2027-02-10", False, True, "2027-03-31", "2027-03-31")>
    <InlineData("Calendar", 12, "REG", "B", "2026-11-20", False, True, "2027-11-30", "2027-11-30")>
    <InlineData("Calendar", 12, "REG", "N", "2026-11-20", False, True, "2027-05-31", "2027-05-31")>
    <InlineData("Calendar", 12, "REG", "P", Nothing, False, True, "0001-01-01", "0001-01-01")>
    <InlineData("Calendar", 12, "VOC", "C", "2024-07-08", False, True, "2027-03-31", "2029-07-31")>
    <InlineData("Calendar", 12, "INV", "C", "2024-07-08", False, True, "2036-12-31", "+10y")>
    <InlineData("Calendar", 12, "PREC", "I", "2026-09-10", False, True, "2027-01-31", "2031-09-30")>
    <InlineData("Calendar", 6, "REG", "C", "2022-06-10", False, True, "2027-05-31", "2027-06-30")>
    <InlineData("Rolling", 12, "REG", "I", "2026-09-10", False, True, "2027-09-10", "2031-09-30")>
    <InlineData("Rolling", 12, "REG", "I", "2026-03-01", False, True, "2027-06-09", "2031-03-31")>
    <InlineData("Rolling", 12, "REG", "I", "2026-03-01", True, True, "2027-12-09", "2031-03-31")>
    <InlineData("Rolling", 12, "REG", "I", "2026-05-12", False, True, "2027-05-12", "2031-05-31")>
    <InlineData("Rolling", 12, "REG", "I", "2026-05-12", False, False, "2027-06-09", "2031-05-31")>
    <InlineData("Rolling", 12, "REG", "C", "2023-01-10", False, True, "2027-12-09", "2028-01-31")>
    <InlineData("Rolling", 12, "REG", "C", "2022-12-10", False, True, "2027-12-31", "2027-12-31")>
    <InlineData("Rolling", 12, "VOC", "B", "2026-11-20", False, True, "2027-03-15", "2027-03-15")>
    <InlineData("Rolling", 12, "INV", "C", "2024-07-08", False, False, "+10y", "+10y")>
    <InlineData("Rolling", 12, "PREC", "I", "2026-09-10", False, True, "2027-01-09", "2031-09-30")>
    <InlineData("Rolling", 12, "PREC", "P", "2026-11-20", False, True, "2027-01-01", "2027-01-01")>
    <InlineData("Rolling", 6, "REG", "C", "2022-06-10", False, True, "2027-06-09", "2027-06-30")>
    <InlineData("Rolling", 6, "REG", "C", "2022-05-10", False, True, "2027-05-31", "2027-05-31")>
    Public Sub TheEndDatesOfACertification(ByVal cycle As String, ByVal childMonths As Integer, ByVal kind As String, ByVal type As String, ByVal born As String,
                                           ByVal childCertification As Boolean, ByVal fromStart As Boolean, ByVal expectedEnd As String, ByVal expectedCategorical As String)
        ' The edit runs on the JSON before the program is built over it, so the presenter reads
        ' this cycle and child certification length as system parameters from the start; each
        ' parameter is found by Name and only the value field of its kind is replaced.
        Using screen As CertificationScreen = CertificationScreen.WithData(
            Sub(data)
                For Each parameter In data("SystemParameters")
                    If parameter("Name").ToString() = "FI.FoodIssuanceCycle" Then parameter("CharacterValue") = cycle
                    If parameter("Name").ToString() = "ClinicServices.Certify.ChildCertificationMonths" Then parameter("IntegerValue") = childMonths
                Next
            End Sub)
            ' INV is set on the loaded family, not as an application type, so INV rows otherwise
            ' build a REG application below.
            screen.Presenter.currentBenefitFamily.InvestigatorCd = If(kind = "INV", "INV", Nothing)
            ' The participant is built in memory, not taken from the file; the 1994 birth date is
            ' kept for women and replaced below for infants and children.
            Dim participant As New cParticipant With {.ChildCertificationIn = childCertification, .BirthDt = New Date(1994, 4, 12)}
            ' Codes are padded with spaces to four characters, so "I" becomes "I   " and "VOC"
            ' becomes "VOC "; the 2020 record date falls before the application.
            participant.cParticipantTypeList.Add(New cParticipantType With {.ParticipantTypeCD = type.PadRight(4), .RecordedDt = New Date(2020, 1, 1)})
            ' Every application carries a last certification end of 2027-03-15, but only VOC rows
            ' expect it to matter, e.g. the Rolling VOC breastfeeding woman ends on exactly that
            ' day.
            participant.cApplicationList.Add(New cApplication With {.ApplicationDt = New Date(2026, 12, 1), .ApplicationTypeCd = If(kind = "INV", "REG", kind).PadRight(4),
                                                                   .VOCLastCertEndDt = New Date(2027, 3, 15)})
            ' born becomes the birth date of infants and children; for women it becomes the
            ' pregnancy's expected delivery (P) or actual delivery (B, N). With no born, no
            ' pregnancy is added, and the P row then expects both dates to be the default
            ' 0001-01-01.
            If type = "I" OrElse type = "C" Then
                participant.BirthDt = Date.Parse(born)
            ElseIf born IsNot Nothing Then
                Dim pregnancy As New cPregnancy With {.EffectiveDt = New Date(2026, 3, 1)}
                If type = "P" Then pregnancy.ExpectedDeliveryDt = Date.Parse(born) Else pregnancy.ActualDeliveryDt = Date.Parse(born)
                participant.cPregnancyList.Add(pregnancy)
            End If
            ' Only the start is set, and it is 2026-12-10 in every row, so the expected dates
            ' depend on the other inputs alone.
            Dim certification As New cCertification With {.StartDt = New Date(2026, 12, 10)}

            Dim calendar As Boolean = cycle = "Calendar"
            ' Checks first that the edited parameter reached the presenter, so a wrong cycle fails
            ' here rather than as a wrong date.
            Assert.Equal(calendar, screen.Presenter.CalendarCycle)
            ' Taken from today, so +10y rows hold on any run day; on a calendar cycle it moves to
            ' the last day of its month, with DaysInMonth handling February and 30-day months.
            Dim tenYears As Date = Date.Today.AddYears(10)
            If calendar Then tenYears = New Date(tenYears.Year, tenYears.Month, Date.DaysInMonth(tenYears.Year, tenYears.Month))
            ' Only the date part is compared, and fromStart goes to CalculateEndDate alone.
            Assert.Equal(If(expectedEnd = "+10y", tenYears, Date.Parse(expectedEnd)),
                         screen.Presenter.CalculateEndDate(screen.Presenter.currentBenefitFamily, participant, certification, fromStart).Date)
            ' In every infant and child row but INV, the categorical date is the last day of the
            ' month five years after birth, e.g. 2023-01-10 gives 2028-01-31.
            Assert.Equal(If(expectedCategorical = "+10y", tenYears, Date.Parse(expectedCategorical)),
                         screen.Presenter.CalculateCatEligibleEndDate(screen.Presenter.currentBenefitFamily, participant, certification).Date)
        End Using
    End Sub
End Class
