' Handles the certification and termination events of the Certification form and keeps the
' participant's certification, termination, WIC status and application records in step with each
' other. Binding-source events on certifications, terminations and participants rerun the
' presenter's validation and copy its result into all three navigators. This means a record that
' fails validation cannot be left by navigating. Adding a certification computes its start,
' categorical eligibility and end dates and links it to the latest application. Termination
' effective dates are written into participant statuses and the application end date, and the
' reinstate button reverses this. The fields _enableValidate, _validationResult and _editClicked,
' and the WICStatusWithCertificationTermEffectiveDate map, are shared across handlers;
' btnModifyEndDate_Click clears _enableValidate and bsCertification_AddingNew sets it again.
Imports System.ComponentModel
Imports Infrastructure.Control
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.CSViewModule.Interface.Presenters
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.CSViewModule.Enumerations
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Linq

Partial Public Class Certification
    Inherits ClinicServicesDataModule.BaseClass_ParticipantHeader_Navigator_Form
    Implements ICertification

#Region "Variables"
#End Region

#Region "Controls"
#End Region

#Region "Events"

    ''' <summary>
    ''' Runs when the current certification or one of its values changes. If the last edit was the
    ''' modified end-date box, the three family-alert flags are refreshed and the marker is cleared,
    ''' so each such edit refreshes them once. When the modified end date differs from the end date,
    ''' the presenter asks the user. On Yes, validation runs and a valid modified date is copied
    ''' into the end date. Any other answer rolls the modified date back and returns before anything
    ''' else runs.
    ''' </summary>
    Private Sub bsCertification_CurrentItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsAllCertification.CurrentItemChanged
        If Not String.IsNullOrEmpty(_lastModifiedControlName) AndAlso _lastModifiedControlName = dtmModifiedCertEndDate.Name Then
            _presenter.UpdateFamilyAlerts(FamilyAlertUpdateData.HasFutureCertificationEnd)
            _presenter.UpdateFamilyAlerts(FamilyAlertUpdateData.HasCurrentAndFutureCertification)
            _presenter.UpdateFamilyAlerts(FamilyAlertUpdateData.NotHaveCurrentAndFutureCertification)
        End If
        _lastModifiedControlName = Nothing
        DisplayCertificationCategory()

        ' Nothing is checked while the modified end-date box is read-only or no control is active.
        ' The box becomes editable only through btnModifyEndDate_Click.
        If Not dtmModifiedCertEndDate.ReadOnly AndAlso ActiveControl IsNot Nothing AndAlso currentcert IsNot Nothing Then
            ' Only the calendar days are compared. An end date and a modified end date on the same
            ' day at different times count as equal and go to the else branch.
            If currentcert.CertificationEndDt.Date.CompareTo(currentcert.ModifyCertificationEndDt.Date) <> 0 Then
                If _presenter.GetWarningMessage(currentcert) = MsgBoxResult.Yes Then
                    _validationResult = _presenter.Validate(_presenter.participant, currentcert, Nothing)
                    ' The validation result gates the primary, base and termination navigators
                    ' together, so the user cannot move away from a failing record through any of
                    ' them.
                    bngPrimary.EnableNavigation = _validationResult
                    baseNavigatorUserControl.EnableNavigation = _validationResult
                    navTermination.EnableNavigation = _validationResult
                    If currentcert.IsModifyCEDValid Then
                        currentcert.CertificationEndDt = currentcert.ModifyCertificationEndDt
                        ' The end date was set on the object and not through the label, so
                        ' re-reading the label's first binding is what makes the new date show on
                        ' screen.
                        If lblCertEndDateData.DataBindings IsNot Nothing AndAlso lblCertEndDateData.DataBindings.Count > 0 Then
                            lblCertEndDateData.DataBindings(0).ReadValue()
                        End If
                        UpdateParticipantHeader()
                        SetButtons(False)
                    End If
                Else
                    ' This is the undo path: the modified date returns to the stored end date, and
                    ' the box's binding is re-read so it shows the restored value.
                    currentcert.ModifyCertificationEndDt = currentcert.CertificationEndDt
                    If dtmModifiedCertEndDate.DataBindings IsNot Nothing AndAlso dtmModifiedCertEndDate.DataBindings.Count > 0 Then
                        dtmModifiedCertEndDate.DataBindings(0).ReadValue()
                    End If
                    Exit Sub
                End If
            Else
                ' When the dates match, validation runs again only if the last result failed,
                ' which lets navigation be switched back on once the record is correct.
                If Not _validationResult Then
                    _validationResult = _presenter.Validate(_presenter.participant, currentcert, Nothing)
                    bngPrimary.EnableNavigation = _validationResult
                    baseNavigatorUserControl.EnableNavigation = _validationResult
                    navTermination.EnableNavigation = _validationResult
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Revalidates on value changes of any certification in the list, together with the current
    ''' termination. It does this only while _enableValidate is set, so edits made after
    ''' btnModifyEndDate_Click are not validated here.
    ''' </summary>
    Private Sub bsCertification_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles bsAllCertification.ListChanged
        If _presenter IsNot Nothing AndAlso _enableValidate AndAlso (e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged) Then
            _validationResult = _presenter.Validate(_presenter.participant, currentcert, CurrentCertTerm)
            bngPrimary.EnableNavigation = _validationResult
            baseNavigatorUserControl.EnableNavigation = _validationResult
            navTermination.EnableNavigation = _validationResult
        End If
    End Sub

    ''' <summary>
    ''' When the current termination is new, the result is reset to False before validating. This
    ''' way a failed call cannot leave an earlier True in place. The result also gates the
    ''' termination Add button, and SetButtons receives its inverse. For existing terminations,
    ''' SetButtons runs with its defaults.
    ''' </summary>
    Private Sub bsCertTerm_CurrentChanged(sender As Object, e As EventArgs) Handles bsCertTerm.CurrentChanged
        If CurrentCertTerm IsNot Nothing Then
            If _enableValidate AndAlso (CurrentCertTerm.isNew) Then
                _validationResult = False
                _validationResult = _presenter.Validate(_presenter.participant, currentcert, CurrentCertTerm)
                bngPrimary.EnableNavigation = _validationResult
                baseNavigatorUserControl.EnableNavigation = _validationResult
                navTermination.EnableNavigation = _validationResult
                navTermination.NavigatorAddIsEnabled = _validationResult
                SetButtons(Not _validationResult)
            Else
                SetButtons()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only when terminations are bound, the presenter and current certification exist, the
    ''' certification has terminations and validation is enabled. On an add or edit, the termination
    ''' first takes the certification's end date, and is then validated with the participant and no
    ''' certification.
    ''' </summary>
    Private Sub bsCertTerm_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles bsCertTerm.ListChanged
        If bsCertTerm.Count > 0 AndAlso _presenter IsNot Nothing AndAlso currentcert IsNot Nothing AndAlso currentcert.cCertificationTerminationList.Count > 0 AndAlso _enableValidate Then
            If e.ListChangedType = System.ComponentModel.ListChangedType.ItemAdded OrElse e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                CurrentCertTerm.CertificationEndDt = currentcert.CertificationEndDt
                _validationResult = _presenter.Validate(DirectCast(bsParticipant.Current, cParticipant), Nothing, DirectCast(bsCertTerm.Current, cCertificationTermination))
                bngPrimary.EnableNavigation = _validationResult
                baseNavigatorUserControl.EnableNavigation = _validationResult
                navTermination.EnableNavigation = _validationResult
                UpdateParticipantHeader()
            End If
        End If
        ' This runs after every list change while the last result passed and a benefit family is
        ' set, including changes that are neither adds nor edits.
        If _validationResult AndAlso _presenter IsNot Nothing AndAlso _presenter.currentBenefitFamily IsNot Nothing Then
            'bindcontrols to what ever termination date is selected.
            SetAccess(CurrentCertTerm)
        End If
    End Sub

    ''' <summary>
    ''' Focus moves to txtFocus before the form is made read-only. When terminations exist, their
    ''' edit and delete buttons are enabled. Add is enabled only if the participant has a current
    ''' application. Access is then reapplied for the current termination, or for none.
    ''' </summary>
    Private Sub bsParticipant_positionchanged(sender As System.Object, e As System.EventArgs) Handles bsParticipant.PositionChanged
        txtFocus.Focus()
        If bsParticipant.Current IsNot Nothing Then
            MakeReadOnly(True)
            SetButtons(Not _validationResult)
            If bsCertTerm.Count > 0 Then
                navTermination.BindingNavigatorEditItem.Enabled = True
                navTermination.BindingNavigatorDeleteItem.Enabled = True
                If CType(bsParticipant.Current, cParticipant).CurrentApplication IsNot Nothing Then
                    navTermination.BindingNavigatorAddNewItem.Enabled = True
                Else
                    navTermination.BindingNavigatorAddNewItem.Enabled = False
                End If
            End If
        End If
        If CurrentCertTerm IsNot Nothing Then
            SetAccess(CurrentCertTerm)
        Else
            SetAccess(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Moving to another termination clears the edit flag and reapplies field access for the newly
    ''' current termination, or for none when the list is empty.
    ''' </summary>
    Private Sub bsCertTerm_PositionChanged(sender As System.Object, e As System.EventArgs) Handles bsCertTerm.PositionChanged
        _editClicked = False
        If CurrentCertTerm IsNot Nothing Then
            SetAccess(CurrentCertTerm)
        Else
            SetAccess(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Supplies the new certification for the binding source's AddingNew. When the participant has
    ''' no latest application, the handler sets nothing and no lists or alerts are touched.
    ''' Otherwise the certification is built for that application, its dates and type are filled in,
    ''' and it is registered in the application and participant lists.
    ''' </summary>
    Private Sub bsCertification_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsAllCertification.AddingNew
        _enableValidate = True
        Dim newCert As cCertification
        Dim application As cApplication = _presenter.participant.LatestApplicationRec
        If application IsNot Nothing Then
            newCert = New cCertification(True, _presenter.participant.LatestApplicationRec.ID)
            ' A participant whose WIC status is "P" starts today. Anyone else starts the day after
            ' the latest certification ends; for example, an end on a Friday gives a Saturday
            ' start. With no latest certification, the start is also today.
            If (_presenter.CurrentParticipantWICStatus.IsEqual("P")) Then
                newCert.StartDt = Date.Now
            Else
                Dim latestCertification As cCertification = _presenter.CurrentparticipantCertification
                If latestCertification IsNot Nothing Then
                    newcert.StartDt = latestCertification.CertificationEndDt.AddDays(1)
                Else
                    newcert.StartDt = Date.Now
                End If
            End If
            ' The provisional flag forces "PROV" onto the field, the new certification and the
            ' application. Otherwise the stored _applicationType is copied to both records.
            If _provisionallyCertified Then
                _applicationType = "PROV"
                newcert.ApplicationTypeCd = "PROV"
                application.ApplicationTypeCd = "PROV"
            Else
                newcert.ApplicationTypeCd = _applicationType
                application.ApplicationTypeCd = _applicationType
            End If
            Dim catEligibleEndDate As DateTime
            catEligibleEndDate = _presenter.CalculateCatEligibleEndDate(_presenter.currentBenefitFamily, _presenter.participant, newcert)
            ' Only a date after today gets 240 minutes added. A returned midnight three days ahead
            ' therefore becomes 04:00 on that day, while today or a past date is kept exactly as
            ' returned. The end date below follows the same rule.
            If catEligibleEndDate.Date > Date.Today Then
                catEligibleEndDate = catEligibleEndDate.AddMinutes(240)
            End If
            newcert.CategoricalEligibilityEndDt = catEligibleEndDate
            Dim certificationEndDate As DateTime
            certificationEndDate = _presenter.CalculateEndDate(_presenter.currentBenefitFamily, _presenter.participant, newcert, True)
            If certificationEndDate.Date > Date.Today Then
                certificationEndDate = certificationEndDate.AddMinutes(240)
            End If
            newcert.CertificationEndDt = certificationEndDate
            ' The computed end date is also kept as OriginalCEDt and in _globalCertEndDate, while
            ' _globalModifyEndDate starts as today's date.
            newcert.OriginalCEDt = newcert.CertificationEndDt
            newcert.InsertStfpID = _presenter.userID
            newcert.ModifyStfpID = _presenter.userID
            _globalCertEndDate = newcert.CertificationEndDt.DateTime
            _globalModifyEndDate = DateTime.Now.Date
            ' If the participant has risk headers and a current one, that header is linked to the
            ' new certification's ID.
            If CType(bsParticipant.Current, cParticipant).cRiskHeaderList.Count > 0 AndAlso CType(bsParticipant.Current, cParticipant).CurrentRiskHeader IsNot Nothing Then
                CType(bsParticipant.Current, cParticipant).CurrentRiskHeader.Cert_ID = newcert.ID
            End If
            navTermination.BindingNavigatorAddNewItem.Enabled = True
            ' The object handed back to the binding source is the same instance that is added to
            ' the application's certification list and inserted at position 0 of the participant's
            ' sorted list.
            e.NewObject = newCert
            application.cCertificationList.Add(DirectCast(e.NewObject, cCertification))
            _presenter.participant.SortedCertificationList.Insert(0, e.NewObject)

            ' Re-reading the initial-certification label makes it show the new record's values,
            ' since they were set in code and not through the control.
            If lblInitialCertDateData.DataBindings IsNot Nothing AndAlso lblInitialCertDateData.DataBindings.Count > 0 Then
                lblInitialCertDateData.DataBindings(0).ReadValue()
            End If
            ' The same three family alerts as for an end-date edit are refreshed, because a new
            ' certification changes whether current and future certifications exist.
            _presenter.UpdateFamilyAlerts(FamilyAlertUpdateData.HasFutureCertificationEnd)
            _presenter.UpdateFamilyAlerts(FamilyAlertUpdateData.HasCurrentAndFutureCertification)
            _presenter.UpdateFamilyAlerts(FamilyAlertUpdateData.NotHaveCurrentAndFutureCertification)
        End If
    End Sub

    ''' <summary>
    ''' Switching certification clears the edit flag, moves focus away from the editors, locks the
    ''' form and reapplies access for the current termination, or for none.
    ''' </summary>
    Private Sub bsCertification_PositionChanged(sender As Object, e As EventArgs) Handles bsAllCertification.PositionChanged
        _editClicked = False
        txtFocus.Focus()
        MakeReadOnly(True)
        If CurrentCertTerm IsNot Nothing Then
            SetAccess(CurrentCertTerm)
        Else
            SetAccess(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Pauses list-change validation and opens the modified end-date box. When no certification is
    ''' bound, only the pause takes effect. bsCertification_AddingNew turns validation back on.
    ''' </summary>
    Private Sub btnModifyEndDate_Click(sender As System.Object, e As System.EventArgs) Handles btnModifyEndDate.Click
        _enableValidate = False
        If bsAllCertification.Count > 0 Then
            dtmModifiedCertEndDate.ReadOnly = False
            dtmModifiedCertEndDate.Focus()
        End If
    End Sub

    Private Sub dtmTerminationEffectiveDate_Leave(sender As System.Object, e As System.EventArgs) Handles dtmTerminationEffectiveDate.Leave

    End Sub

    ''' <summary>
    ''' Runs after a valid date is typed into the editable effective-date box, and alters only new
    ''' or changed terminations. A date of today becomes the current moment. A future date becomes
    ''' 240 minutes past its midnight, for example 04:00 on that day. A past date is kept. The
    ''' termination is then applied to the application.
    ''' </summary>
    Private Sub dtmTerminationEffectiveDate_ValidDateEntered(sender As System.Object, e As EventArgs) Handles dtmTerminationEffectiveDate.ValidDateEntered

        If Not dtmTerminationEffectiveDate.ReadOnly Then
            If CurrentCertTerm.EffectiveDt.Date = Date.Now.Date Then
                If CurrentCertTerm IsNot Nothing AndAlso (CurrentCertTerm.isNew OrElse CurrentCertTerm.isChanged) Then
                    CurrentCertTerm.EffectiveDt = DateTimeOffset.Now
                    dtmTerminationEffectiveDate.DataBindings(0).ReadValue()
                End If
            ElseIf CurrentCertTerm.EffectiveDt.Date > Date.Now.Date Then
                If CurrentCertTerm IsNot Nothing Then
                    If (CurrentCertTerm.isNew OrElse CurrentCertTerm.isChanged) Then
                        CurrentCertTerm.EffectiveDt = CurrentCertTerm.EffectiveDt.Date.AddMinutes(240)
                        dtmTerminationEffectiveDate.DataBindings(0).ReadValue()
                    End If
                End If
            End If
            If CurrentCertTerm IsNot Nothing Then
                If (CurrentCertTerm.isNew OrElse CurrentCertTerm.isChanged) Then
                    SetApplicationTermination()
                End If
            End If
            SetAccess(CurrentCertTerm)
        End If
    End Sub
#End Region

#Region "Events Functions"

    ''' <summary>
    ''' Applies the termination effective date to the participant's records. It requires validation
    ''' to be enabled and an effective date other than MinValue. When
    ''' GetParticipantStatusForTermination finds a status, that status's recorded date and the
    ''' application end date follow the effective date. Without one, UpdateApplication("TERM") runs.
    ''' Both WIC-status labels are re-read at the end.
    ''' </summary>
    Private Sub SetApplicationTermination()
        If _enableValidate AndAlso CurrentCertTerm IsNot Nothing Then
            If Not CurrentCertTerm.EffectiveDt.Equals(DateTimeOffset.MinValue) Then
                ' A termination that takes effect after today cannot be reinstated yet, so the
                ' button is disabled and the reinstate date, reason and reason requirement are
                ' cleared and locked.
                If CurrentCertTerm.EffectiveDt.Date > Date.Now.Date Then
                    btnReinstate.Enabled = False
                    CurrentCertTerm.Reasonneeded = False
                    CurrentCertTerm.ReinstateDt = Nothing
                    CurrentCertTerm.ReinstateReasonCd = String.Empty
                    dtmReinstateDate.ReadOnly = True
                    cboReinstateReason.ReadOnly = True
                End If
                Dim currentStatus As cParticipantStatus = GetParticipantStatusForTermination()
                If currentStatus IsNot Nothing Then
                    currentStatus.RecordedDt = CurrentCertTerm.EffectiveDt
                    If currentStatus.CertTermID.Equals(Guid.Empty) Then
                        currentStatus.CertTermID = CurrentCertTerm.ID
                    End If
                    GetApplication.ApplicationEndDt = CurrentCertTerm.EffectiveDt
                    Dim latestCertification As cCertification = CurrentParticipant.LatestCertification
                    If currentcert IsNot Nothing AndAlso latestCertification IsNot Nothing Then
                        If Not currentcert.ID.Equals(latestCertification.ID) Then
                            'Code to create wicstatus flag on current application, if user selects future certificationtermination
                            'and the current wicstatus is not terminated
                            CreateWicStatusforFutureCertificationTermination()
                        End If
                    End If
                    ' Reason "D" or "NOFM" sets the family member's HideReasonCd, but only when
                    ' the certification has already started (start on or before today). Any other
                    ' reason clears it. With no current certification, a "D" or "NOFM" reason
                    ' leaves the hide code unchanged. Whatever the reason, it is saved as the
                    ' original reason.
                    If Not String.IsNullOrWhiteSpace(CurrentCertTerm.CertTermReasonCd) Then
                        If CurrentCertTerm.CertTermReasonCd.IsEqual("D") OrElse CurrentCertTerm.CertTermReasonCd.IsEqual("NOFM") Then
                            If currentcert IsNot Nothing Then
                                If currentcert.StartDt.Date <= Date.Now.Date Then
                                    CurrentParticipant.FamilyMember.HideReasonCd = CurrentCertTerm.CertTermReasonCd
                                End If
                            End If
                        Else
                            CurrentParticipant.FamilyMember.HideReasonCd = Nothing
                        End If
                        CurrentCertTerm.OriginalCertTermReasonCd = CurrentCertTerm.CertTermReasonCd
                    End If
                Else
                    UpdateApplication("TERM")
                End If
                lblWICStatusData.DataBindings(0).ReadValue()
                lblCertEndData.DataBindings(0).ReadValue()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the effective date for a termination reason and locks or unlocks the date box. For the
    ''' listed reasons, a termination on the future latest certification, or a caller passing
    ''' futureCertificaton, gets 240 minutes past that certification's start day, and the box is
    ''' locked. Otherwise the termination is stamped with now, the box is locked, and the returned
    ''' value remains the default DateTime.
    ''' </summary>
    Private Function SetTerminationEffectiveDate(reason As String, futureCertificaton As Boolean) As DateTime
        Dim effectiveDate As DateTime
        Select Case reason.Trim.ToUpper()
            Case "NOFB", "DUAL", "DCOM", "D", "NOFM"
                If DetermineCurrentCertTerminationCertification() OrElse futureCertificaton Then
                    effectiveDate = CurrentParticipant.LatestCertification.StartDt.Date.AddMinutes(240)
                    If CurrentParticipant.LatestCertificationTermination IsNot Nothing Then
                        CurrentParticipant.LatestCertificationTermination.EffectiveDt = effectiveDate
                    End If
                    dtmTerminationEffectiveDate.ReadOnly = True
                Else
                    CurrentCertTerm.EffectiveDt = DateTimeOffset.Now
                    dtmTerminationEffectiveDate.ReadOnly = True
                End If
            ' Other reasons start from the presenter's GetLatestDate. In the future case, a date
            ' on or before the latest certification's start is raised to 04:00 of the start day; a
            ' later date is kept. The box stays editable.
            Case Else
                effectiveDate = _presenter.GetLatestDate(currentcert)
                If DetermineCurrentCertTerminationCertification() OrElse futureCertificaton Then
                    If effectiveDate <= CurrentParticipant.LatestCertification.StartDt Then
                        effectiveDate = CurrentParticipant.LatestCertification.StartDt.Date.AddMinutes(240)
                        If CurrentParticipant.LatestCertificationTermination IsNot Nothing Then
                            CurrentParticipant.LatestCertificationTermination.EffectiveDt = effectiveDate
                        End If
                    End If
                Else
                    CurrentCertTerm.EffectiveDt = effectiveDate
                End If
                dtmTerminationEffectiveDate.ReadOnly = False
        End Select
        Return effectiveDate
    End Function

    ''' <summary>
    ''' Finds the participant status whose recorded moment equals a termination's effective date. It
    ''' uses the latest certification's termination when
    ''' DetermineCurrentCertTerminationCertification is True, and the current one otherwise. The
    ''' match is exact to the moment, and the result is Nothing when there is no termination, no
    ''' date or no match.
    ''' </summary>
    Private Function GetApplicationUponTermEffectiveDate() As cParticipantStatus
        Dim participantStatus As cParticipantStatus = Nothing
        If CurrentCertTerm IsNot Nothing Then
            Dim currentDate As New DateTimeOffset
            If DetermineCurrentCertTerminationCertification() Then
                If CurrentParticipant.LatestCertificationTermination IsNot Nothing Then
                    currentDate = CurrentParticipant.LatestCertificationTermination.EffectiveDt
                End If
            Else
                If CurrentParticipant.CurrentCertificationTermination IsNot Nothing Then
                    currentDate = CurrentParticipant.CurrentCertificationTermination.EffectiveDt
                End If
            End If
            ' A default DateTimeOffset here means neither termination supplied a date, so no
            ' search is made.
            If currentDate <> Nothing Then
                Dim results As IEnumerable(Of cParticipantStatus) = GetApplication.cParticipantStatusList.Where(Function(ps) ps.RecordedDt = currentDate)
                participantStatus = results.Select(Function(ps) ps).FirstOrDefault

            End If
        End If
        Return participantStatus
    End Function

    ''' <summary>
    ''' Undoes a termination status recorded in the WICStatusWithCertificationTermEffectiveDate map,
    ''' which is keyed by certification ID. The flag chooses the latest certification's key;
    ''' otherwise the current certification's key is used, falling back to currentcert's. When a
    ''' date is found, a "T" status on that day moves to the deleted list. The application end date
    ''' is cleared whenever any status matches, and the map entry is removed.
    ''' </summary>
    Private Sub RemoveWICStatusFlagAndApplication(LatestCertification As Boolean)
        If WICStatusWithCertificationTermEffectiveDate IsNot Nothing Then
            Dim wicstatusDate As New DateTimeOffset
            If LatestCertification Then
                If WICStatusWithCertificationTermEffectiveDate.ContainsKey(CurrentParticipant.LatestCertification.ID) Then
                    wicstatusDate = WICStatusWithCertificationTermEffectiveDate(CurrentParticipant.LatestCertification.ID)
                End If
            Else
                If CurrentParticipant.CurrentCertification IsNot Nothing Then
                    If WICStatusWithCertificationTermEffectiveDate.ContainsKey(CurrentParticipant.CurrentCertification.ID) Then
                        wicstatusDate = WICStatusWithCertificationTermEffectiveDate(CurrentParticipant.CurrentCertification.ID)
                    End If
                ElseIf currentcert IsNot Nothing AndAlso WICStatusWithCertificationTermEffectiveDate.ContainsKey(currentcert.ID) Then
                    wicstatusDate = WICStatusWithCertificationTermEffectiveDate(currentcert.ID)
                End If
            End If
            If wicstatusDate <> Nothing Then
                Dim application As cApplication = GetApplication()
                If application IsNot Nothing Then
                    Dim participantStatus As cParticipantStatus = application.GetParticipantStatus(wicstatusDate.Date)
                    If participantStatus IsNot Nothing Then
                        If participantStatus IsNot Nothing AndAlso participantStatus.WICStatusCd.IsEqual("T") Then
                            application.cParticipantStatusDeletedList.Add(participantStatus)
                            application.cParticipantStatusList.Remove(participantStatus)
                        End If
                        If application.ApplicationEndDt IsNot Nothing Then
                            application.ApplicationEndDt = Nothing
                        End If
                    End If
                End If
                If LatestCertification Then
                    WICStatusWithCertificationTermEffectiveDate.Remove(CurrentParticipant.LatestCertification.ID)
                Else
                    If CurrentParticipant.CurrentCertification IsNot Nothing Then
                        WICStatusWithCertificationTermEffectiveDate.Remove(CurrentParticipant.CurrentCertification.ID)
                    ElseIf currentcert IsNot Nothing Then
                        WICStatusWithCertificationTermEffectiveDate.Remove(currentcert.ID)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the latest certification starts after today and the termination
    ''' belongs to it. Every other branch leaves the value False. A True result therefore marks a
    ''' termination on a future certification.
    ''' </summary>
    Private Function DetermineCurrentCertTerminationCertification() As Boolean
        Dim currentCertTermination As Boolean = False
        If CurrentCertTerm IsNot Nothing Then
            If CurrentParticipant.LatestCertification IsNot Nothing Then
                If CurrentParticipant.LatestCertification.StartDt.Date > Date.Now.Date Then
                    If CurrentCertTerm.Cert_ID.Equals(CurrentParticipant.LatestCertification.ID) Then
                        currentCertTermination = True
                    ElseIf CurrentParticipant.CurrentCertification IsNot Nothing Then
                        If CurrentCertTerm.Cert_ID.Equals(CurrentParticipant.CurrentCertification.ID) Then
                            currentCertTermination = False
                        End If
                    ElseIf currentcert IsNot Nothing Then
                        If CurrentParticipant.FutureCertification Is Nothing Then
                            If CurrentCertTerm.Cert_ID.Equals(currentcert.ID) Then
                                currentCertTermination = False
                            End If
                        End If
                    End If
                    Return currentCertTermination
                End If
            End If
            If CurrentParticipant.CurrentCertification IsNot Nothing Then
                If CurrentCertTerm.Cert_ID.Equals(CurrentParticipant.CurrentCertification.ID) Then
                    currentCertTermination = False
                End If
            ElseIf currentcert IsNot Nothing Then
                If CurrentParticipant.FutureCertification Is Nothing Then
                    If CurrentCertTerm.Cert_ID.Equals(currentcert.ID) Then
                        currentCertTermination = False
                    End If
                End If
            End If
        End If
        Return currentCertTermination
    End Function

    ''' <summary>
    ''' True only when the latest and current certifications and both of their terminations exist
    ''' and the two terminations fall on the same calendar day. Times are ignored.
    ''' </summary>
    Private Function CompareWICStatusOnCertificationTerminations() As Boolean
        Dim certificationTermStatusEqual As Boolean
        If CurrentParticipant.LatestCertification IsNot Nothing AndAlso CurrentParticipant.CurrentCertification IsNot Nothing AndAlso
           CurrentParticipant.LatestCertificationTermination IsNot Nothing AndAlso CurrentParticipant.CurrentCertificationTermination IsNot Nothing Then
            If CurrentParticipant.CurrentCertificationTermination.EffectiveDt.Date = CurrentParticipant.LatestCertificationTermination.EffectiveDt.Date Then
                certificationTermStatusEqual = True
            Else
                certificationTermStatusEqual = False
            End If
        Else
            certificationTermStatusEqual = False
        End If
        Return certificationTermStatusEqual
    End Function

    Private Sub CreateWicStatusforFutureCertificationTermination()
        ' A status is added only when the latest certification has a termination and the two
        ' terminations differ in date. An existing status at the same moment is reused, and then
        ' the application end date is left as it is.
        If Not CompareWICStatusOnCertificationTerminations() AndAlso CurrentParticipant.LatestCertificationTermination IsNot Nothing Then
            Dim application As cApplication = GetApplication()
            Dim certTermination As cCertificationTermination = CurrentParticipant.LatestCertificationTermination
            Dim currentStatus As cParticipantStatus = application.cParticipantStatusList.Where(Function(ps) ps.RecordedDt = certTermination.EffectiveDt).Select(Function(ps) ps).FirstOrDefault
            If currentStatus Is Nothing Then
                currentStatus = New cParticipantStatus(True, application.ID)
                currentStatus.RecordedDt = certTermination.EffectiveDt
                currentStatus.WICStatusCd = AssignCode("T")
                currentStatus.ChangeReasonCd = AssignCode("TERM")
                currentStatus.CertTermID = certTermination.ID
                application.cParticipantStatusList.Add(currentStatus)
                application.ApplicationEndDt = certTermination.EffectiveDt

            End If
        End If
    End Sub
#End Region


#Region "Buttons"
    ''' <summary>
    ''' Opens the presenter's certification summary for the current family member and certification.
    ''' </summary>
    Private Sub btnSummary_Click(sender As System.Object, e As System.EventArgs) Handles btnSummary.Click
        _presenter.ShowCertSummary(_presenter.CurrentFamilyMember, currentcert)
    End Sub

    ''' <summary>
    ''' Starts a reinstatement: the termination is flagged and stamped with the current moment, the
    ''' user's name and ID, and the reinstate reason and date fields are unlocked and marked
    ''' required. The application end date is cleared. Validation and navigator gating run even when
    ''' no termination is selected. A provisional application also enables btnFulfillProv.
    ''' </summary>
    Private Sub btnReinstate_Click(sender As System.Object, e As System.EventArgs) Handles btnReinstate.Click
        If CurrentCertTerm IsNot Nothing Then
            CurrentCertTerm.ReinstateState = True
            cboReinstateReason.ReadOnly = False
            dtmReinstateDate.ReadOnly = False
            CurrentCertTerm.ReinstateDt = DateTimeOffset.Now
            CurrentCertTerm.ReinstateInsertStaff = _presenter.Username
            lblReinstateStaffMemberData.Text = _presenter.Username
            CurrentCertTerm.ReinstateStfpID = _presenter.userID
            CurrentCertTerm.Reasonneeded = True
            _globalReinstateDate = Date.Now.Date
            GetApplication.ApplicationEndDt = Nothing
            extbase.SetRequired(lblReinstateReason, True)
            extbase.SetRequired(lblReinstateDate, True)
        End If
        _validationResult = _presenter.Validate(DirectCast(bsParticipant.Current, cParticipant), Nothing, DirectCast(bsCertTerm.Current, cCertificationTermination))
        bngPrimary.EnableNavigation = _validationResult
        baseNavigatorUserControl.EnableNavigation = _validationResult
        navTermination.EnableNavigation = _validationResult
        If GetApplication() IsNot Nothing AndAlso GetApplication().ApplicationTypeCd.IsEqual("PROV") Then
            btnFulfillProv.Enabled = True
        End If
        ' ResetBindings(False) makes bound controls re-read every certification value without
        ' treating the list's schema as changed. Focus then moves to the reinstate date and the
        ' staff label is refreshed from its binding.
        bsAllCertification.ResetBindings(False)
        setfocus()
        dtmReinstateDate.Focus()
        lblReinstateStaffMemberData.DataBindings(0).ReadValue()
    End Sub
#End Region

End Class
