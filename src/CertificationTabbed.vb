Option Explicit On


Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports System.Collections.Generic
Imports TALMEBEX.Infrastructure.Library.CommonConst
Imports System.ComponentModel
Imports Microsoft.Practices.EnterpriseLibrary.Validation

Partial Public Class Certification
    Inherits TALMEBEX.ClinicServicesDataModule.BaseClass_ParticipantHeader_Navigator_Form

#Region "Controls"

#End Region

#Region "Class Variables Section"

#End Region

#Region "Function Section"

    ''' <summary>
    ''' This method updates once a value is selected on the wofWorkflowHeader. If TERM is selected then we create a termination based on the current participant. If REIN is selected then we set the reinstate date
    ''' of a termination. If FULLFILL and there is a current participant selected we update the application type and add an active participant status.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateApplication(ByVal val As String)


        'this updates with the termination tool
        If (IsEqual(val, "TERM")) Then

            If Not Me.CurrentParticipant Is Nothing Then
                If CurrentCertTerm Is Nothing = False Then
                    'we need to check to see if we already have a participant status if termination
                    Dim stat As cParticipantStatus = GetParticipantStatusForTermination()
                    Dim IsCurrentParticipant As Boolean = DetermineCurrentCertTerminationCertification()
                    If stat Is Nothing Then
                        Dim App As cApplication
                        ' The map is created on the first termination. On later ones
                        ' RemoveWICStatusFlagAndApplication runs first, with the flag computed
                        ' above.
                        If (WICStatusWithCertificationTermEffectiveDate Is Nothing) Then
                            WICStatusWithCertificationTermEffectiveDate = New Dictionary(Of Guid, DateTimeOffset)
                        Else
                            RemoveWICStatusFlagAndApplication(IsCurrentParticipant)
                        End If

                        App = Me.GetApplication
                        stat = New cParticipantStatus(True, App.ID)
                        ' The status is dated at the termination effective date, not now, and
                        ' ApplicationEndDt gets the same date.
                        stat.RecordedDt = CurrentCertTerm.EffectiveDt
                        stat.WICStatusCd = "T".AssignCode()
                        stat.ChangeReasonCd = "TERM".AssignCode
                        stat.CertTermID = CurrentCertTerm.ID
                        App.cParticipantStatusList.Add(stat)
                        App.ApplicationEndDt = CurrentCertTerm.EffectiveDt
                    End If


                    '12737: Stop pay process is not working
                    '12863: Various changes to HideReasonCd functionality (removed several items)
                    'Do not update WICStatusWithCertificationTermEffectiveDate if future certificaiton termination

                    If Not DetermineCurrentCertTerminationCertification() Then
                        CreateWicStatusforFutureCertificationTermination()
                    End If

                    If IsCurrentParticipant = True Then
                        ' The map is keyed by certification ID and holds a termination
                        ' effective date. Dictionary.Add throws on a duplicate key, hence each
                        ' ContainsKey check, and the first date stored for a certification is
                        ' kept.
                        If Not WICStatusWithCertificationTermEffectiveDate.ContainsKey(CurrentParticipant.LatestCertification.ID) Then
                            WICStatusWithCertificationTermEffectiveDate.Add(CurrentParticipant.LatestCertification.ID, CurrentCertTerm.EffectiveDt)
                        End If
                    Else

                        ' The current certification takes precedence; currentcert is used only
                        ' when there is no future certification.
                        If CurrentParticipant.CurrentCertification IsNot Nothing Then
                            If Not WICStatusWithCertificationTermEffectiveDate.ContainsKey(CurrentParticipant.CurrentCertification.ID) Then
                                WICStatusWithCertificationTermEffectiveDate.Add(CurrentParticipant.CurrentCertification.ID, CurrentCertTerm.EffectiveDt)
                            End If
                        ElseIf currentcert IsNot Nothing AndAlso CurrentParticipant.FutureCertification Is Nothing Then
                            If Not WICStatusWithCertificationTermEffectiveDate.ContainsKey(currentcert.ID) Then
                                WICStatusWithCertificationTermEffectiveDate.Add(currentcert.ID, CurrentCertTerm.EffectiveDt)
                            End If
                        End If

                        If CurrentParticipant.LatestCertification IsNot Nothing Then
                            If CurrentParticipant.LatestCertificationTermination IsNot Nothing Then
                                'Check before add
                                If CompareWICStatusOnCertificationTerminations() = False Then
                                    If Not WICStatusWithCertificationTermEffectiveDate.ContainsKey(CurrentParticipant.LatestCertification.ID) Then
                                        WICStatusWithCertificationTermEffectiveDate.Add(CurrentParticipant.LatestCertification.ID, CurrentParticipant.LatestCertificationTermination.EffectiveDt)
                                    End If
                                End If
                            End If
                        End If

                    End If


                    If Not String.IsNullOrWhiteSpace(CurrentCertTerm.CertTermReasonCd) Then
                        ' For D or NOFM, HideReasonCd takes the reason only once currentcert
                        ' has started by today. A future start, or no currentcert, leaves it
                        ' as it was. Any other reason clears it.
                        If CurrentCertTerm.CertTermReasonCd.IsEqual("D") OrElse CurrentCertTerm.CertTermReasonCd.IsEqual("NOFM") Then
                            '(12838): Requirement says: If termination reason is ("NOFM","D") and if certification is future then do not update HideReasonCd with Termination Reason 
                            If currentcert IsNot Nothing Then
                                If currentcert.StartDt.Date > DateTime.Now.Date Then
                                    '(12838): Do not insert HideReasonCd for future termination if termination reason is ("NOFM","D")
                                Else
                                    CurrentParticipant.FamilyMember.HideReasonCd = CurrentCertTerm.CertTermReasonCd
                                End If
                            End If

                        Else
                            CurrentParticipant.FamilyMember.HideReasonCd = Nothing


                        End If

                        '(12744): Should not change reason different then original clinic ID
                        CurrentCertTerm.OriginalCertTermReasonCd = CurrentCertTerm.CertTermReasonCd
                    End If
                End If

            End If

            'This updates once a REINstate is selected on the header form
        ElseIf IsEqual(val, "REIN") Then


            Dim reinstatestat As cParticipantStatus

            If Not CurrentParticipant Is Nothing AndAlso CurrentCertTerm IsNot Nothing Then
                ' DateTime.MinValue is treated the same as no reinstate date.
                If Not CurrentCertTerm.ReinstateDt Is Nothing AndAlso Not CurrentCertTerm.ReinstateDt.Value.DateTime.Equals(DateTime.MinValue) Then


                    '13086: Should reset the HideReason Code to nothing if termination is reinstated 
                    If Not String.IsNullOrWhiteSpace(CurrentCertTerm.CertTermReasonCd) Then
                        ' This mirrors the TERM branch: the hide reason set for D or NOFM is
                        ' cleared on reinstatement.
                        If CurrentCertTerm.CertTermReasonCd.Trim.ToUpper.IsEqual("D") OrElse CurrentCertTerm.CertTermReasonCd.Trim.ToUpper.IsEqual("NOFM") Then
                            CurrentParticipant.FamilyMember.HideReasonCd = Nothing
                        End If
                    End If

                    Dim app As cApplication = Me.GetApplication
                    ' This undoes the end date set on termination; the A status is dated at
                    ' the reinstate date.
                    app.ApplicationEndDt = Nothing
                    reinstatestat = New cParticipantStatus(True, app.ID)
                    reinstatestat.RecordedDt = CurrentCertTerm.ReinstateDt.Value
                    reinstatestat.WICStatusCd = "A".AssignCode()
                    reinstatestat.ChangeReasonCd = "REIN".AssignCode
                    app.cParticipantStatusList.Add(reinstatestat)

                End If
            End If

        ElseIf val = "FULLFILL" Then


            Dim currentapp As cApplication

            If Not Me.CurrentParticipant Is Nothing Then
                currentapp = Me.GetApplication
                If currentapp IsNot Nothing Then
                    '12737: Stop pay process is not working
                    currentapp.ApplicationTypeCd = "REG".AssignCode()
                End If
                If currentcert IsNot Nothing Then
                    '12737: Stop pay process is not working
                    currentcert.ApplicationTypeCd = "REG".AssignCode()
                End If
                ' Binding.ReadValue pulls the changed application type into the label, which
                ' would otherwise keep its old text.
                Me.lblApplicationTypeData.DataBindings(0).ReadValue()


                ' The active status for a fulfilled application is dated now with reason CERT.
                If currentapp IsNot Nothing Then
                    Dim appstat As cParticipantStatus = New cParticipantStatus(True, currentapp.ID)
                    appstat.RecordedDt = DateTimeOffset.Now
                    appstat.WICStatusCd = "A".AssignCode
                    appstat.ChangeReasonCd = "CERT".AssignCode
                    currentapp.cParticipantStatusList.Add(appstat)
                End If
            End If

        End If

        ' Both labels are refreshed after every call, including a value that matches no
        ' branch.
        Me.lblWICStatusData.DataBindings(0).ReadValue()
        Me.lblCertEndData.DataBindings(0).ReadValue()


    End Sub


    ''' <summary>
    ''' This method is used to create or select a Certification Record and adds it to the SIgnature Capture form.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateCertification()
        ' BindingSource.AddNew throws InvalidOperationException while AllowNew is False, so
        ' AllowNew is set first. ResetBindings(False) refreshes the controls without a schema
        ' change.
        Me.bsAllCertification.AllowNew = True
        Me.bsAllCertification.AddNew()
        Me.bsAllCertification.ResetBindings(False)
        If Me._presenter.participant.CurrentApplication IsNot Nothing _
      Then

            Dim App As cApplication = _presenter.participant.CurrentApplication
            Dim stat As cParticipantStatus = New cParticipantStatus(True, App.ID)
            stat.RecordedDt = Date.Now
            stat.WICStatusCd = "A".AssignCode()
            ' REG, VOC and PREC record CERT; every other application type records PROV.
            If Me._applicationType.IsEqual("REG") OrElse Me._applicationType.IsEqual("VOC") OrElse Me._applicationType.IsEqual("PREC") Then
                stat.ChangeReasonCd = "CERT".AssignCode()
            Else
                stat.ChangeReasonCd = "PROV".AssignCode()
            End If

            ' InsertDt and ModifiedDate are UTC, while RecordedDt uses local time.
            stat.InsertDt = Date.UtcNow

            stat.ModifiedDate = Date.UtcNow
            CType(Me.bsParticipant.Current, cParticipant).CurrentApplication.cParticipantStatusList.Add(stat)


        End If


        'Creating Issuances records
        '11751: Added the criteria  "Application type = PREC" Burden on the appliction, not certification

        '12330: Application type cannot be bonafide application
        If Not Me.bsAllCertification.Current Is Nothing AndAlso CType(Me.bsAllCertification.Current, cCertification).ApplicationTypeCd.IsEqual("PREC") Then
            _presenter.participant.FIIssuanceCd = _presenter.GetFIIssuances()
        End If

    End Sub


    ''' <summary>
    ''' This is used to make a list of participants within Results eligible 
    ''' </summary>
    ''' <param name="results">List of Type cParticipants that come from WaivedIncomes popup. THis list of participants indicate the Approved PPnCA participants.</param>
    ''' <param name="value">If true, set IsAdjunctivelyEligible to true for all participants that are in the Results list. Else legal reasons are provided for why they are not eligible.</param>
    ''' <remarks>Earlier, we were calling MakeEligible for just the participant that was selected. We now need to set this true for other participants in the family so that
    ''' the next time this participant loads, we will not get the same prompt to run eligiblity.</remarks>
    Private Sub MakeAllEligible(ByVal results As TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of cParticipant), ByVal value As Boolean)

        ' Every participant in the list gets the same value; an empty list changes nothing.
        For Each result As cParticipant In results
            result.IsAdjunctivelyEligible = value
        Next

    End Sub


    ''' <summary>
    ''' This is used to make only the participant passed in, eligible
    ''' </summary>
    ''' <param name="result">Participant result is the participant that is being set as adjunctively eligible</param>
    ''' <remarks>This is only making one participant eligible when we were making all participants in the list eligible. If the eligibility result is true then we do not
    ''' run eligibility again because the participant has already been found within WaivedIncomes popup.</remarks>
    Private Sub MakeEligible(ByVal result As cParticipant, ByVal value As Boolean)

        result.IsAdjunctivelyEligible = value

    End Sub

    ''' <summary>
    ''' Returns 42 days after the actual delivery date when NoLiveBirthIn is True and that date
    ''' is set, otherwise 42 days after the expected delivery date; an expected date of 1 March
    ''' gives 12 April. With no pregnancy or no usable date it returns Nothing, which for
    ''' DateTime is DateTime.MinValue.
    ''' </summary>
    Public Function CalculatePregnantEndDate(ByVal part As cParticipant) As DateTime
        Dim pend As cPregnancy = part.CurrentPregnancy
        If pend IsNot Nothing Then
            If pend.NoLiveBirthIn IsNot Nothing Then
                If pend.NoLiveBirthIn.Equals(True) Then
                    If pend.ActualDeliveryDt Is Nothing = False Then
                        Return pend.ActualDeliveryDt.Value.DateTime.AddDays(42)
                    End If

                End If
            End If


            If pend.ExpectedDeliveryDt Is Nothing = False Then
                Return pend.ExpectedDeliveryDt.Value.DateTime.AddDays(42)
            End If
        End If
        Return Nothing

    End Function

#End Region

#Region "Event Subscriber Section"

    ''' <summary>
    ''' Leaving a termination record sets both the termination and reinstate areas read-only and
    ''' turns validation off, so editing does not carry over to the next record.
    ''' </summary>
    Private Sub navTermination_MoveNextItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navTermination.MoveNextItemClick
        Me.MakereadonlyReinstate(True)
        Me.MakeReadOnlyTerminate(True)
        '(7808) - Set wofTerminationDetail out of editing mode when change participant in Termination page.
        _enableValidate = False
    End Sub

    Private Sub navTermination_MovePreviousItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navTermination.MovePreviousItemClick
        Me.MakereadonlyReinstate(True)
        Me.MakeReadOnlyTerminate(True)
        '(7808) - Set wofTerminationDetail out of editing mode when change participant in Termination page.
        _enableValidate = False
    End Sub

    ''' <summary>
    ''' e.Data receives the opposite of GetWarningMessage's result.
    ''' </summary>
    Private Sub OnAddingNewTermination(ByVal sender As Object, ByVal e As EventArgs(Of Boolean)) Handles navTermination.AddingNew
        Dim bNotCreate As Boolean = Me._presenter.GetWarningMessage()
        e.Data = Not bNotCreate
    End Sub

    Private Sub navTermination_DeleteItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navTermination.DeleteItemClick
        OnDeleteItem(False)
    End Sub

    Private Sub bngTermination_EditItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navTermination.EditItemClick
        OnEditItemClick()
    End Sub


    ''' <summary>
    ''' This creates a certification termination when a reason code has been selected within the combobox and determines if they are terminated due to no longer breastfeeding.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboTerminationReason_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles cboTerminationReason.SelectionChangeCommitted


        '11933: 04/03/2012: Moved some logicto helper, so that other acillary forms like 'TermEval' can call the same function in termpresenter
        Dim e_strReasonCode As String = CType(cboTerminationReason.SelectedValue(), String)

        'R5 7250: Issue a finding when certifier change instance of assessment term reason to deceased in attempt to keep pay going
        'If the term reason is death or no further medical care and the participant is the current endorser, then prompt the user with the HOH message if the current endorser is still active
        'If there is an active hoh, then the application is not terminated, else set a flag variable to true if the participant exists and he/she is an infant and their
        'participant status prior to setting the status to term status is active
        Try
            ' An endorser whose earlier status was active cannot be terminated as D or NOFM.
            ' Message 10065 is shown with the head-of-household label, the termination is
            ' deleted, and the method returns before the reason is written.
            If Me.CurrentParticipant.IsEndorser Then
                If Me._oldActiveStatus = True Then
                    If e_strReasonCode Is Nothing = False AndAlso String.IsNullOrWhiteSpace(e_strReasonCode) = False Then
                        If e_strReasonCode.IsEqual("D") OrElse e_strReasonCode.IsEqual("NOFM") Then
                            Me._presenter.GetConfirmation("10065", False, Me._presenter.HeadOfHouseHoldLabel)
                            ' True is passed here, while the delete button passes False.
                            Me.OnDeleteItem(True)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try


        '12421:
        'If the term reason code is 'D' then prompt the user to stop the infants if any of the infants in the family do not have a termination reason of 'TERM' or 'NEVR'
        'Do this only if the termination is being created by the second co-parent and not the first co-parent of the newborn
        'Check for other infants' current infant field, if they have a BFActionCd of 'TERM' or 'NEVR', then make the bool variable (which allows termination for newborn if true and doesn't allow otherwise) true
        'If the bool variable is false, then do not create a newborn termination
        'Also assumed - if the reason code is deceased then if there are 2 infants and one of them is a twin - doesn't matter if the twin has a reason code of TERM

        Try

            If Not Me.CurrentParticipant Is Nothing AndAlso Me.CurrentParticipant.IsInfant Then
                Dim _tempNewBornTerm As cPregnancy = Nothing
                Dim bStopNewborn As Boolean = False
                ' This starts True, so an infant with no siblings from the same mother lets
                ' the mother changes run. bStopNewborn is still needed because it is only set
                ' for D or NOFM.
                Dim bDoNotTerminate As Boolean = True
                Dim guidMomID As Guid

                If Not e_strReasonCode Is Nothing AndAlso Not String.IsNullOrEmpty(e_strReasonCode) Then
                    If e_strReasonCode.Trim.ToUpper.Equals("D") OrElse e_strReasonCode.Trim.ToUpper.Equals("NOFM") Then
                        bStopNewborn = True
                        guidMomID = Me.CurrentParticipant.MomPart_ID
                        If Not Me._presenter.currentBenefitFamily Is Nothing AndAlso Not Me._presenter.currentBenefitFamily.CurrentParticipants Is Nothing AndAlso Me._presenter.currentBenefitFamily.CurrentParticipants.Count > 0 Then
                            For Each p As cParticipant In Me._presenter.currentBenefitFamily.CurrentParticipants
                                If p.IsInfant Then
                                    If Not p.ID.Equals(Me.CurrentParticipant.ID) Then
                                        If p.MomPart_ID.Equals(guidMomID) Then
                                            Dim int As cInterviewInfant = p.CurrentInterviewInfant()
                                            ' One other active infant of the same mother whose
                                            ' interview BFActionCd is neither TERM nor NEVR is
                                            ' enough to leave the mother untouched.
                                            If p.IsActiveStatus AndAlso Not int.BFActionCd.IsEqual("TERM") AndAlso Not int.BFActionCd.IsEqual("NEVR") Then
                                                bDoNotTerminate = False
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If

                If bDoNotTerminate = True Then
                    If bStopNewborn = True Then
                        ' _newborn is the family participant whose ID equals the infant's
                        ' MomPart_ID, found through the ID key in the hash. Nothing is changed
                        ' when it is missing or not breastfeeding.
                        Dim hash As New Hashtable
                        hash.Add("ID", guidMomID)
                        Dim _newborn As cParticipant = _presenter.currentBenefitFamily.CurrentParticipants.FindFirstInTheList(hash)
                        If _newborn IsNot Nothing AndAlso _newborn.IsBreastfeeding Then
                            _tempNewBornTerm = _newborn.LatestPregnancyRecord
                            If Not _tempNewBornTerm Is Nothing Then
                                If Not _tempNewBornTerm.ActualDeliveryDt Is Nothing Then
                                    ' From six months after the actual delivery the mother is
                                    ' terminated or made inactive, not changed to type N. For
                                    ' example, after a delivery on 15 January this branch is
                                    ' taken from 15 July on.
                                    If Date.Now.Date >= _tempNewBornTerm.ActualDeliveryDt.Value.AddMonths(6).Date Then

                                        ' IR Comment 13109:789 :If Rule 45 was not met (newborn was more than 6 month old when the Mom was terminated), then the newborn's BFStatusCd does not change to "NBF ". So newborn should not be terminated in this scenario. 
                                        If _newborn.IsActiveStatus Then
                                            If _presenter.GetConfirmation("10055", True) Then
                                                ' The codes carry trailing spaces to four
                                                ' characters; keep that width when changing them.
                                                ' The T status is dated at the new termination's
                                                ' effective date and linked to its ID.
                                                Dim trm As cCertificationTermination = _newborn.CreateTermination(_newborn, "NBF ", _presenter.GetLatestDate(_newborn.LatestCertification), _presenter.GetStaffPersonId)
                                                _newborn.CreateParticipantStatus(_newborn, "T   ", "NBF ", trm.EffectiveDt, trm.ID, _presenter.GetStaffPersonId)

                                            Else
                                                ' Declining only shows message 10119; no record is
                                                ' created.
                                                _presenter.GetConfirmation("10119")
                                            End If
                                        ElseIf _newborn.IsPendingStatus Then
                                            If _presenter.GetConfirmation("10123", True) Then
                                                ' A pending participant gets an inactive status
                                                ' dated now instead of a termination.
                                                _newborn.CreateParticipantStatus(_newborn, "I   ", "NBF ", Date.Now, _presenter.GetStaffPersonId)
                                            Else
                                                _presenter.GetConfirmation("10119")
                                            End If
                                        End If
                                    Else
                                        '12538
                                        If _presenter.GetConfirmation("10056", True) Then
                                            _newborn.CreateParticipantType(_newborn, "N   ", _presenter.GetStaffPersonId)

                                            Dim cert As cCertification = _newborn.LatestCertification

                                            If _newborn.IsActiveStatus AndAlso (Not cert Is Nothing) Then

                                                Dim dteInfantBirthDate As DateTime = _presenter.InfantBirthDate(_newborn)
                                                ' With a birth date of 10 March the limit is 10
                                                ' September. The calendar cycle then ends the
                                                ' certification on 30 September, and otherwise on 9
                                                ' September. The dates change only while that limit
                                                ' is today or later.
                                                If DateAdd(DateInterval.Month, 6, dteInfantBirthDate) >= Today Then ' 11368
                                                    Dim dteCertificationEndDateAfterSixMonth = DateAdd(DateInterval.Month, 6, dteInfantBirthDate)  ' 11368
                                                    If _presenter.CalendarCycle Then

                                                        'CertificationEndDt and OriginalCEDt = Month/Last Day
                                                        'CategoricalEligibilityEndDt = Month/Last Day

                                                        cert.CertificationEndDt = cert.GetMonthLastDay(dteCertificationEndDateAfterSixMonth)   ' 11368
                                                        ' OriginalCEDt copies the adjusted end date so the
                                                        ' two stay equal.
                                                        cert.OriginalCEDt = cert.CertificationEndDt
                                                        cert.CategoricalEligibilityEndDt = cert.GetMonthLastDay(dteCertificationEndDateAfterSixMonth)   ' 11368

                                                    Else
                                                        '12817
                                                        cert.CertificationEndDt = dteCertificationEndDateAfterSixMonth.AddDays(-1)
                                                        cert.OriginalCEDt = cert.CertificationEndDt
                                                        cert.CategoricalEligibilityEndDt = dteCertificationEndDateAfterSixMonth.AddDays(-1)

                                                    End If
                                                End If
                                            End If
                                        Else
                                            _presenter.GetConfirmation("10124")
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        If Not CurrentCertTerm Is Nothing Then
            ' The reason is stored even when Nothing or empty; the effective date is set only
            ' for a non-empty reason.
            CurrentCertTerm.CertTermReasonCd = e_strReasonCode

            If Not e_strReasonCode Is Nothing AndAlso Not String.IsNullOrEmpty(e_strReasonCode) Then

                'Latest Termination 
                SetTerminationEffectiveDate(e_strReasonCode, False)

                '(11368): Must bind the ControlBindings to execute ReadValue in the "TermEval.vb:SetTerminationEffectiveDate" function
                Me.dtmTerminationEffectiveDate.DataBindings(0).ReadValue()
            End If

            If DetermineCurrentCertTerminationCertification() = False Then
                If Not CurrentParticipant.LatestCertification Is Nothing Then
                    '12737: Stop pay process is not working
                    If CurrentParticipant.LatestCertification.StartDt.Date > DateTime.Now.Date Then
                        Dim latestCertTerm = CurrentParticipant.LatestCertification.CurrentCertificationTerm
                        ' A new termination on the latest, future-starting certification is
                        ' added only when none exists, or when the existing one is not
                        ' future-effective, not new, and not in ReinstateState with an empty
                        ' ReinstateReasonCd. A new one is only updated in the next branch, so
                        ' repeated selections do not add another.
                        If latestCertTerm Is Nothing OrElse Not (latestCertTerm.EffectiveDt.Date > DateTime.Now.Date OrElse latestCertTerm.isNew _
                        OrElse (String.IsNullOrEmpty(latestCertTerm.ReinstateReasonCd) AndAlso latestCertTerm.ReinstateState = True)) Then
                            latestCertTerm = New cCertificationTermination(True, CurrentParticipant.LatestCertification.ID)
                            Dim terminationEffectiveDate As DateTime = SetTerminationEffectiveDate(e_strReasonCode, True)
                            latestCertTerm.Cert_ID = CurrentParticipant.LatestCertification.ID
                            latestCertTerm.CertTermReasonCd = e_strReasonCode
                            latestCertTerm.EffectiveDt = terminationEffectiveDate
                            latestCertTerm.CreatedByEligibility = False
                            latestCertTerm.InsertStfpID = _presenter.GetStaffPersonId
                            dtmTerminationEffectiveDate.DataBindings(0).ReadValue()
                            CurrentParticipant.LatestCertification.cCertificationTerminationList.Add(latestCertTerm)

                        ElseIf Not DetermineCurrentCertTerminationCertification() AndAlso Not latestCertTerm Is Nothing AndAlso latestCertTerm.isNew Then
                            Dim terminationEffectiveDate As DateTime = SetTerminationEffectiveDate(e_strReasonCode, True)
                            latestCertTerm.CertTermReasonCd = e_strReasonCode
                            latestCertTerm.EffectiveDt = terminationEffectiveDate
                            dtmTerminationEffectiveDate.DataBindings(0).ReadValue()
                        End If
                    End If
                End If
            End If

            ' This runs whenever CurrentCertTerm exists, whatever reason was chosen.
            SetApplicationTermination()

        End If

    End Sub


    ''' <summary>
    ''' This method is used to display Certification Category
    ''' </summary>
    Private Sub DisplayCertificationCategory()
        ' The category is shown only for an infant or child with a current certification, and
        ' it is worked out from that certification's start date. In every other case both
        ' labels and the cached text are cleared.
        If Not Me.CurrentParticipant Is Nothing AndAlso Not currentcert Is Nothing Then
            '12824,12820: Display Certification Category for applicant type 'Postpartum Infant'
            If CurrentParticipant.IsInfant OrElse CurrentParticipant.IsChild Then
                _certCategoryData = CurrentParticipant.DisplayCertificationCategory(currentcert.StartDt.DateTime)

                If String.IsNullOrEmpty(_certCategoryData) Then
                    Me.lblCertCategory.Text = String.Empty
                    Me.lblCertCategoryData.Text = String.Empty
                    Me._certCategoryData = String.Empty
                    Exit Sub
                End If
                ' The caption is set only alongside data, so an empty category leaves no
                ' heading.
                Me.lblCertCategory.Text = "Certification Category:"
                Me.lblCertCategoryData.Text = Me._certCategoryData
                Exit Sub
            Else
                '12824, 12820:  Clear Certification Category
                Me._certCategoryData = String.Empty
                Me.lblCertCategory.Text = String.Empty
                Me.lblCertCategoryData.Text = String.Empty
            End If
        Else
            '12824, 12820:  Clear Certification Category
            Me._certCategoryData = String.Empty
            Me.lblCertCategory.Text = String.Empty
            Me.lblCertCategoryData.Text = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' Blocks until the provisional certification results window is no longer the active smart
    ''' part in the ModalWindows workspace. IsolatedStorage and IO exceptions are retried after
    ''' a two second pause, and both types share one counter.
    ''' </summary>
    Private Sub ClosedCertResult()
        'Wait for close provisional certification second form 
        Dim _count As Byte = 0
        Dim _bIsContinue As Boolean = True
        While _bIsContinue
            ' A string literal is interned, so every SyncLock on this same text in the process
            ' takes the same lock.
            SyncLock "closecertpopup"
                Try
                    If Not _presenter.WorkItem Is Nothing Then
                        If Not _presenter.WorkItem.Workspaces("ModalWindows") Is Nothing Then
                            If TryCast(_presenter.WorkItem.Workspaces("ModalWindows").ActiveSmartPart, ProvisionalCertificationResults) Is Nothing Then
                                _bIsContinue = False
                            End If
                        End If
                    End If
                Catch ioEx As IO.IsolatedStorage.IsolatedStorageException
                    ' The counter is checked before it is incremented. Failures seen with
                    ' _count at 0 through 5 are retried and the seventh is rethrown, so at
                    ' most about twelve seconds are spent sleeping.
                    If _count > 5 Then
                        Throw
                    End If
                    _count += CByte(1)
                    System.Threading.Thread.Sleep(2000)
                Catch ioxs As IO.IOException
                    If _count > 5 Then
                        Throw
                    End If
                    _count += CByte(1)
                    System.Threading.Thread.Sleep(2000)
                Catch ex As Exception
                    Throw
                End Try
            End SyncLock
        End While
        Return
    End Sub

#End Region

End Class
