' Binds one participant's certifications and their termination records into a master-detail chain,
' decides which termination actions the user may take, and cleans up the linked participant status
' when a termination is deleted. Data flows from bsParticipant to its SortedCertificationList in
' bsAllCertification, and from the selected certification to its cCertificationTerminationList in
' bsCertTerm. SetAccess recomputes _canAdd, _canEdit and _canDelete and pushes them to
' navTermination; it runs on show, on participant header change and after a delete. PrepareToClose
' sets _closing and drops both binding sources, after which both Binddata overloads do nothing and
' currentcert and CurrentCertTerm return Nothing.
Option Explicit On
Option Strict On

Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.ClinicServicesDataModule

Partial Public Class Certification
    Inherits TALMEBEX.ClinicServicesDataModule.BaseClass_ParticipantHeader_Navigator_Form
    Implements ICertification

#Region " Private Class Variables "
    'Private Members

#End Region

    Public ReadOnly Property GlobalcertEndDate() As Date Implements ICertification.GlobalcertEndDate
        Get
            Return _globalCertEndDate
        End Get
    End Property

    Public ReadOnly Property currentcert() As cCertification Implements ICertification.currentcert
        Get
            ' The source is Nothing once PrepareToClose has run, and Position is -1 when the
            ' certification list is empty; both cases yield Nothing instead of a failed cast.
            If bsAllCertification IsNot Nothing Then
                If bsAllCertification.Position < 0 Then
                    Return Nothing
                Else
                    Return CType(bsAllCertification.Current, cCertification)
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property CurrentCertTerm() As cCertificationTermination
        Get
            ' Tests Current rather than Position, so it yields Nothing when the selected
            ' certification has no terminations or after PrepareToClose.
            If bsCertTerm IsNot Nothing Then
                If bsCertTerm.Current IsNot Nothing Then
                    Return CType(bsCertTerm.Current, cCertificationTermination)
                Else
                    Return Nothing
                End If
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ListofSigPartNames As List(Of String) Implements ICertification.ListofSigPartNames
        Get
            ' Hands out the form's own list instance, so changes a caller makes to it are seen by
            ' the form.
            Return Me.lstOfSigPartNames
        End Get
    End Property

    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements ICertification.MakeReadOnly
        ' Each TabStop is the inverse of ReadOnly, so locked controls are skipped when tabbing.
        cboReinstateReason.ReadOnly = value
        cboReinstateReason.TabStop = Not value
        cboTerminationReason.ReadOnly = value
        cboTerminationReason.TabStop = Not value
        btnReinstate.Enabled = Not value
        btnReinstate.TabStop = Not value
        dtmReinstateDate.ReadOnly = value
        dtmReinstateDate.TabStop = Not value
        cboReinstateReason.ReadOnly = value
        cboReinstateReason.TabStop = Not value
        ' The modified end date is only ever locked here; passing False leaves its current state
        ' unchanged.
        If value Then
            dtmModifiedCertEndDate.ReadOnly = value
            dtmModifiedCertEndDate.TabStop = Not value
        End If
        dtmReinstateDate.ReadOnly = value
        dtmReinstateDate.TabStop = Not value
        dtmTerminationEffectiveDate.ReadOnly = value
        dtmTerminationEffectiveDate.TabStop = Not value

        ' Required markers on the termination fields follow their editability.
        extbase.SetRequired(Me.lblTerminationEffectiveDate, Not value)
        extbase.SetRequired(Me.lblTerminationReason, Not value)

        ' The reinstate markers are only cleared when locking; unlocking does not mark them
        ' required.
        If value Then
            extbase.SetRequired(Me.lblReinstateReason, Not value)
            extbase.SetRequired(Me.lblReinstateDate, Not value)

        End If
    End Sub

    Public Sub Binddata(ByVal newID As Guid) Implements ICertification.Binddata
        ' Rebinds, then scans linearly for the certification with this ID; if none matches, the
        ' position stays where rebinding left it.
        If Not _closing Then
            Binddata()
            For i As Integer = 0 To bsAllCertification.Count - 1
                If (CType(bsAllCertification.Item(i), cCertification).ID = newID) Then
                    bsAllCertification.Position = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Public Sub MakereadonlyReinstate(ByVal value As Boolean)
        ' Locks or unlocks the reinstate date and reason together, with the button enabled only
        ' when they are editable.
        Me.dtmReinstateDate.ReadOnly = value
        Me.cboReinstateReason.ReadOnly = value
        Me.btnReinstate.Enabled = Not value
    End Sub

    Public Sub PrepareToClose() Implements ICertification.PrepareToClose
        ' Set first so any Binddata call arriving during shutdown is ignored.
        _closing = True
        If bsCertTerm IsNot Nothing Then
            ' List change events are switched off before each reference is dropped; the detail
            ' source is released before its master.
            bsCertTerm.RaiseListChangedEvents = False
            bsCertTerm = Nothing
        End If
        If bsAllCertification IsNot Nothing Then
            bsAllCertification.RaiseListChangedEvents = False
            bsAllCertification = Nothing
        End If
    End Sub

    Public Sub Binddata() Implements ICertification.Binddata
        If Not _closing Then
            ' Builds the master-detail chain: changing the selected certification re-filters
            ' bsCertTerm to that certification's cCertificationTerminationList.
            bsAllCertification.DataMember = "SortedCertificationList"
            bsAllCertification.DataSource = bsParticipant
            bsCertTerm.DataSource = bsAllCertification
            bsCertTerm.DataMember = "cCertificationTerminationList"
            MyBase.baseNavigatorUserControl.DisplayMember = "StartDtString"
            ' ID is the value key; Binddata(newID) matches against this same field when
            ' reselecting a certification.
            MyBase.baseNavigatorUserControl.ValueMember = "ID"
            MyBase.baseNavigatorUserControl.BindingSource = bsAllCertification
            navTermination.BindingSource = bsCertTerm
            navTermination.DisplayMember = "RecordedDtString"
            navTermination.ValueMember = "ID"

            ' Hides the eligibility end date only when the setting is "no" ignoring case and
            ' surrounding spaces; " No " hides it, "N" does not.
            If _presenter.ShowcategoricalEligEndDate.Trim.ToUpper.Equals("NO") Then
                lblEligEndDate.Visible = False
                lblEligEndDateData.Visible = False
            End If
            _readOnlySecurity = _presenter.ReadOnlySecurity

            ' Each bind disables the certify-provisional button and re-enables both navigators.
            _presenter.EnableDisableCertifyProvButton(False)
            MyBase.baseNavigatorUserControl.EnableNavigation = True
            navTermination.EnableNavigation = True

            ' A fresh dictionary on each bind discards any entries gathered under the previous
            ' binding.
            Me.WICStatusWithCertificationTermEffectiveDate = New Dictionary(Of Guid, DateTimeOffset)
        End If
    End Sub

    ''' <summary>
    ''' A short-cut method that will return The application for the selected certification
    ''' </summary>
    Public Function GetApplication() As cApplication
        ' Matches the application whose ID equals the selected certification's App_ID; returns
        ' Nothing when there is no participant, no selected certification or no match.
        Dim app As cApplication = Nothing
        If CurrentParticipant IsNot Nothing AndAlso currentcert IsNot Nothing Then
            app = (From x In CurrentParticipant.cApplicationList Where x.ID = currentcert.App_ID Select x).FirstOrDefault
        End If
        Return app
    End Function

    Public Function GetParticipantStatusForTermination() As cParticipantStatus
        Dim partStatus As cParticipantStatus = Nothing

        ' Delegates using the selected termination; Nothing when no termination is selected.
        If CurrentCertTerm IsNot Nothing Then
            partStatus = Me.GetParticipantStatusForTermination(CurrentCertTerm)
        End If

        Return partStatus
    End Function

    ''' <summary>
    ''' Looks in the application of the selected certification, so currentcert must be set even
    ''' though a termination is passed in.
    ''' </summary>
    Public Function GetParticipantStatusForTermination(ByVal term As cCertificationTermination) As cParticipantStatus
        Dim partStatus As cParticipantStatus = Nothing

        If term IsNot Nothing Then
            Dim app As cApplication = MyBase.CurrentParticipant.GetApplication(currentcert.App_ID)
            If app IsNot Nothing Then

                ' Finds the status recorded at the termination's effective date; DateTimeOffset
                ' equality compares the same instant, regardless of offset.
                partStatus = (From ps In app.cParticipantStatusList Where ps.RecordedDt = term.EffectiveDt).FirstOrDefault
                ' Falls back to the effective date as first loaded, so an unsaved date edit still
                ' finds the status: original 3/1 edited to 3/15 misses on 3/15, then matches the
                ' status recorded 3/1.
                If partStatus Is Nothing Then
                    Dim effDt As DateTimeOffset = CType(term.OriginalValues.Item("EffectiveDt"), DateTimeOffset)
                    partStatus = (From ps In app.cParticipantStatusList Where ps.RecordedDt = effDt).FirstOrDefault
                End If
            End If
        End If

        Return partStatus
    End Function

    Public Function GetApplicationType() As String

        ' Returns an empty string when nothing is selected or no application matches.
        Dim applicationType As String = String.Empty
        Dim hst As Hashtable = New Hashtable
        Dim tempApplication As New cApplication

        'find the applicationID for the selected CertificationRecord is 
        If bsAllCertification.Current IsNot Nothing Then
            ' The criteria table holds one key, ID, set to the selected certification's App_ID,
            ' and is searched in the presenter's participant's application list.
            hst.Add("ID", CType(bsAllCertification.Current, cCertification).App_ID)
            tempApplication = Me._presenter.participant.cApplicationList.FindFirstInTheList(hst)

            If tempApplication IsNot Nothing Then
                applicationType = tempApplication.ApplicationType

            End If

        End If
        Return applicationType

    End Function
    ''' <summary>
    ''' Populates the combobox from database code
    ''' </summary>
    Public Sub Bindcombobox() Implements ICertification.Bindcombobox
        'find the termination reasons from database and bind them to the combobox datasource
        cboTerminationReason.Refresh()
        ' LongDC is shown while Assignedcd is the stored value, so SelectedValue yields the reason
        ' code that OnEditItemClick switches on.
        cboTerminationReason.DisplayMember = "LongDC"
        cboTerminationReason.ValueMember = "Assignedcd"

        ' The full code list and the active-only subset are handed to the combo separately.
        cboTerminationReason.MyList = _presenter.TerminationReasonCodes
        cboTerminationReason.MyActiveList = _presenter.ActiveTerminationReasonCodes
        ' find the reinstate reasons from database and bind them to the combobox datasource
        cboReinstateReason.DisplayMember = "LongDC"
        cboReinstateReason.ValueMember = "Assignedcd"
        cboReinstateReason.MyList = _presenter.ReinstateReasonCodes
        cboReinstateReason.MyActiveList = _presenter.ActiveReinstateReasonCodes
    End Sub

    Public Sub setfocus() Implements ICertification.setfocus
        ' The navigator handlers below call this before handing off to the base class.
        MyBase.txtFocus.Focus()
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        ' Permissions and buttons are set before the base raises Shown.
        SetAccess(CurrentCertTerm)
        SetButtons()
        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub ParticipantHeaderCurrentChanged()
        ' Only the first application's first certification is inspected; if it has any
        ' terminations, access is computed for the selected termination, otherwise as if none were
        ' selected.
        If Me.CurrentParticipant IsNot Nothing AndAlso Me.CurrentParticipant.cApplicationList.Count > 0 Then
            If Me.CurrentParticipant.cApplicationList.Item(0).cCertificationList.Count > 0 Then
                If Me.CurrentParticipant.cApplicationList.Item(0).cCertificationList.Item(0).cCertificationTerminationList.Count > 0 Then
                    SetAccess(CurrentCertTerm)
                Else
                    SetAccess(Nothing)
                End If
            Else
                SetAccess(Nothing)
            End If
        Else
            SetAccess(Nothing)
        End If
      
    End Sub

    ''' <summary>
    ''' The parameter shadows the CurrentCertTerm property. If there is no current participant or
    ''' access comes back Nothing, the three flags keep their previous values but are still pushed
    ''' to navTermination.
    ''' </summary>
    Private Sub SetAccess(ByVal CurrentCertTerm As cCertificationTermination)
        If bsParticipant.Current IsNot Nothing Then
            Dim access As TALMEBEX.Infrastructure.Interface.IUnitAccess = Nothing
            ' A selected termination's insert date, converted to local time, is passed with the
            ' access request; with no termination, access is requested without a date.
            If CurrentCertTerm IsNot Nothing Then
                access = _presenter.GetAccess("CT Certification", CurrentCertTerm.InsertDt.ToLocalTime)
            Else
                access = _presenter.GetAccess("CT Certification")
            End If

            If access IsNot Nothing Then
                If currentcert IsNot Nothing Then
                    If _presenter.participant IsNot Nothing AndAlso _presenter.participant.LatestCertification IsNot Nothing Then

                        ' The certification must end today or later; one that ended yesterday
                        ' turns off add, edit and delete.
                        If currentcert.CertificationEndDt.Date.CompareTo(DateTime.Now.Date) >= 0 Then
                            ' Actions stay available only when no termination is passed or it is
                            ' the certification's current termination; viewing an older
                            ' termination disables all three.
                            If CurrentCertTerm Is Nothing OrElse (currentcert.CurrentCertificationTerm IsNot Nothing AndAlso CurrentCertTerm.ID = currentcert.CurrentCertificationTerm.ID) Then
                                ' Adding needs the add right, at least one certification and a
                                ' current application on the participant.
                                _canAdd = access.CanAdd AndAlso bsAllCertification.Count > 0 AndAlso CType(bsParticipant.Current, cParticipant).CurrentApplication IsNot Nothing
                                ' If the participant is still active then removes the restruction on being able to add multiple cert terminations in the same month  
                                'restricts the user from adding a cert term record over one that is yet to go into effect.

                                If _canAdd AndAlso _presenter.participant.MostRecentParticipantStatus IsNot Nothing Then

                                    ' Only a most recent status code of "A" keeps adding allowed;
                                    ' any other code turns it off.
                                    If _presenter.participant.MostRecentParticipantStatus.WICStatusCd.IsEqual("A") Then
                                        _canAdd = True

                                        'do we have a future participant status record?
                                        If CurrentCertTerm IsNot Nothing Then
                                            'if we are trying to view a future effective date termination record we can't add another term rec
                                            If CurrentCertTerm.EffectiveDt.Date > Date.Now.Date OrElse CurrentCertTerm.ReinstateState Then
                                                Me._canAdd = False
                                            End If
                                        End If
                                    Else
                                        _canAdd = False
                                    End If
                                End If
                                ' Editing needs the edit right, at least one termination and a
                                ' certification not yet ended.
                                _canEdit = access.CanEdit AndAlso bsAllCertification.Count > 0 AndAlso bsCertTerm.Count > 0 AndAlso currentcert.CertificationEndDt.Date >= DateTime.Now.Date
                                If _canEdit Then
                                    If CurrentCertTerm IsNot Nothing Then
                                        ' A termination that has a reinstate date stays editable
                                        ' only while ReinstateState is True.
                                        _canEdit = Not CurrentCertTerm.ReinstateDt.HasValue OrElse CurrentCertTerm.ReinstateState
                                    End If
                                End If
                                _canDelete = access.CanDelete AndAlso bsAllCertification.Count > 0 AndAlso bsCertTerm.Count > 0 AndAlso currentcert.CertificationEndDt.Date >= DateTime.Now.Date
                                If _canDelete Then

                                    ' An unset effective date (Date.MinValue) skips this check.
                                    ' Otherwise a new termination can always be deleted and a
                                    ' saved one only if it takes effect after today: on 5/10,
                                    ' effective 5/10 gives False and 5/11 gives True.
                                    If CurrentCertTerm IsNot Nothing AndAlso Not CurrentCertTerm.EffectiveDt.Date.Equals(Date.MinValue) Then
                                        _canDelete = If(Not CurrentCertTerm.isNew, CurrentCertTerm.EffectiveDt.Date > Now.Date, True)
                                    End If
                                End If
                            Else
                                _canAdd = False
                                _canEdit = False
                                _canDelete = False
                            End If
                        Else
                            _canAdd = False
                            _canEdit = False
                            _canDelete = False
                        End If
                    Else
                        _canAdd = False
                        _canEdit = False
                        _canDelete = False

                    End If
                Else
                    _canAdd = False
                    _canEdit = False
                    _canDelete = False
                End If
            End If

            ' View-only access disables the four action buttons whatever the flags say.
            If access IsNot Nothing AndAlso Not access.CanEdit AndAlso access.CanView Then
                DisableButtons()
            End If
        End If
        Me.navTermination.SetSecurity(Me._canAdd, Me._canEdit, Me._canDelete)
    End Sub

    Public Sub DisableButtons()
        btnCertify.Enabled = False
        btnFulfillProv.Enabled = False
        btnModifyEndDate.Enabled = False
        btnReinstate.Enabled = False
    End Sub

    Public Sub BindParticipantHeaderData() Implements ICertification.BindParticipantHeaderData
        MyBase.BindParticipantData()
    End Sub

    Protected Overrides Sub OnAddNewItemClick()
        ' Allowed before the base add so bsCertTerm raises AddingNew and bsCertTerm_AddingNew
        ' supplies the new record.
        bsCertTerm.AllowNew = True
        setfocus()
        MyBase.OnAddNewItemClick()
    End Sub

    Protected Overrides Sub OnMoveNextItemClick()
        ' Moving to another record ends edit mode.
        _editClicked = False
        setfocus()
        MyBase.OnMoveNextItemClick()

    End Sub

    Protected Overrides Sub OnMovePreviousItemClick()
        _editClicked = False
        setfocus()
        MyBase.OnMovePreviousItemClick()

    End Sub

    Public Sub MakeReadOnlyTerminate(ByVal val As Boolean)
        dtmTerminationEffectiveDate.ReadOnly = val
        cboTerminationReason.ReadOnly = val
    End Sub

    Protected Overrides Sub OnEditItemClick()
        ' Marks edit mode before the base handler runs, so the base sees it.
        _editClicked = True
        setfocus()
        MyBase.OnEditItemClick()

        If bsCertTerm.Current IsNot Nothing Then
            ' A reinstate reason is required exactly when a reinstate date is already recorded.
            If CType(bsCertTerm.Current, cCertificationTermination).ReinstateDt IsNot Nothing Then
                CType(bsCertTerm.Current, cCertificationTermination).Reasonneeded = True
            Else
                CType(bsCertTerm.Current, cCertificationTermination).Reasonneeded = False
            End If
        End If

        If currentcert IsNot Nothing AndAlso CurrentCertTerm IsNot Nothing Then
            ' Copies the certification end date onto the termination so validation checks against
            ' it.
            CurrentCertTerm.CertificationEndDt = currentcert.CertificationEndDt
        End If
        ' A failed validation disables all three navigators, keeping the user on this record until
        ' it passes.
        _validationResult = _presenter.Validate(CType(bsParticipant.Current, cParticipant), Nothing, CType(bsCertTerm.Current, cCertificationTermination))
        bngPrimary.EnableNavigation = _validationResult
        baseNavigatorUserControl.EnableNavigation = _validationResult
        navTermination.EnableNavigation = _validationResult

        Dim effectiveDate As Date
        If CurrentCertTerm IsNot Nothing Then
            Dim reasonCd As String = CType(cboTerminationReason.SelectedValue, String)
            Dim [readOnly] As Boolean
            If Not [String].IsNullOrWhiteSpace(reasonCd) Then
                ' For NOFB, DUAL, DCOM, D and NOFM the effective date is always locked and its
                ' required marker left as is; for other codes or no code it is locked only for a
                ' saved termination effective today or earlier.
                Select Case reasonCd.Trim.ToUpper
                    Case "NOFB", "DUAL", "DCOM", "D", "NOFM"
                        dtmTerminationEffectiveDate.ReadOnly = True
                        ' [readOnly] is still computed here because it drives the reason's
                        ' required marker below.
                        [readOnly] = If(Not CurrentCertTerm.isNew AndAlso CurrentCertTerm.EffectiveDt.Date <= Date.Now.Date, True, False)
                    Case Else
                        [readOnly] = If(Not CurrentCertTerm.isNew AndAlso CurrentCertTerm.EffectiveDt.Date <= Date.Now.Date, True, False)
                        dtmTerminationEffectiveDate.ReadOnly = [readOnly]
                        extbase.SetRequired(Me.lblTerminationEffectiveDate, Not [readOnly])
                End Select
            Else

                [readOnly] = If(Not CurrentCertTerm.isNew AndAlso CurrentCertTerm.EffectiveDt.Date <= Date.Now.Date, True, False)
                dtmTerminationEffectiveDate.ReadOnly = If(Not CurrentCertTerm.isNew AndAlso CurrentCertTerm.EffectiveDt.Date <= Date.Now.Date, True, False)
                extbase.SetRequired(Me.lblTerminationEffectiveDate, Not [readOnly])

            End If

            ' The reason follows the same saved-and-not-future rule for every code: a saved
            ' termination effective yesterday locks it, a new one leaves it editable and required.
            cboTerminationReason.ReadOnly = If(Not CurrentCertTerm.isNew AndAlso CurrentCertTerm.EffectiveDt.Date <= Date.Now.Date, True, False)
            extbase.SetRequired(Me.lblTerminationReason, Not [readOnly])
        End If
        ' Uses the date shown in the picker, not the entity's value. Every branch locks the
        ' reinstate date and reason; only the button varies.
        effectiveDate = dtmTerminationEffectiveDate.Value
        If effectiveDate.Date <= Date.Now.Date Then
            If CurrentCertTerm IsNot Nothing Then
                If Not CurrentCertTerm.isNew Then
                    ' The button is enabled only for a saved termination dated today or earlier
                    ' that has no reinstate reason yet or is in reinstate state.
                    If String.IsNullOrEmpty(CurrentCertTerm.ReinstateReasonCd) OrElse CurrentCertTerm.ReinstateState Then
                        btnReinstate.Enabled = True
                        dtmReinstateDate.ReadOnly = True
                        cboReinstateReason.ReadOnly = True
                    Else

                        btnReinstate.Enabled = False
                        dtmReinstateDate.ReadOnly = True
                        cboReinstateReason.ReadOnly = True
                    End If

                Else

                    btnReinstate.Enabled = False
                    dtmReinstateDate.ReadOnly = True
                    cboReinstateReason.ReadOnly = True
                End If
            Else

                btnReinstate.Enabled = False
                dtmReinstateDate.ReadOnly = True
                cboReinstateReason.ReadOnly = True
            End If
        Else

            btnReinstate.Enabled = False
            dtmReinstateDate.ReadOnly = True
            cboReinstateReason.ReadOnly = True

        End If
        dtmTerminationEffectiveDate.Focus()
    End Sub

    Private Sub OnDeleteItem(Optional ByVal byPassConfirmation As Boolean = False)

        ' Deletion proceeds without a prompt when byPassConfirmation is True.
        Dim result As Boolean = True
        If Not byPassConfirmation Then
            result = _presenter.ConfirmDeletion("Certification Termination Record")
        End If
        If result AndAlso CurrentCertTerm IsNot Nothing Then
            ' A clone carrying the original values outlives RemoveCurrent, so the status lookups
            ' below still work, including the fallback on the originally loaded effective date.
            Dim clonedTerm As cCertificationTermination = CurrentCertTerm.CloneMe
            clonedTerm.OriginalValues = CurrentCertTerm.OriginalValues
            ' Turns off the validation that bsAllCertification_CurrentChanged runs for new
            ' certifications.
            _enableValidate = False
            Dim effectiveDate As Date = CurrentCertTerm.EffectiveDt.Date
            If Not String.IsNullOrWhiteSpace(CurrentCertTerm.CertTermReasonCd) Then
                ' Removing a D or NOFM termination clears the family member's HideReasonCd.
                If CurrentCertTerm.CertTermReasonCd.IsEqual("D") OrElse CurrentCertTerm.CertTermReasonCd.IsEqual("NOFM") Then
                    Me.CurrentParticipant.FamilyMember.HideReasonCd = Nothing
                End If
            End If
            ' Saved terminations go to the deleted list so their removal can be persisted; unsaved
            ' ones are simply dropped.
            If Not CurrentCertTerm.isNew Then
                currentcert.cCertificationTerminationDeletedList.Add(CurrentCertTerm)
            End If
            bsCertTerm.RemoveCurrent()

            Dim app As cApplication = MyBase.CurrentParticipant.GetApplication(currentcert.App_ID)
            Dim futureCert As cCertification = app.FutureCertification
            Dim appCurrentCert As cCertification = app.CurrentCertification

            ' With no future certification, the status created for this termination is removed and
            ' the application end date cleared.
            If futureCert Is Nothing Then
                Dim partStatus As cParticipantStatus = Me.GetParticipantStatusForTermination(clonedTerm)
                If partStatus IsNot Nothing Then
                    If Not partStatus.isNew Then
                        app.cParticipantStatusDeletedList.Add(partStatus)
                    End If
                    app.cParticipantStatusList.Remove(partStatus)

                    app.ApplicationEndDt = Nothing
                End If
            Else
                Dim currentTermStatus As cParticipantStatus = Me.GetParticipantStatusForTermination(clonedTerm)
                Dim futureTermStatus As cParticipantStatus

                ' With a future certification, the status of the other certification's current
                ' termination is found: the future one's when deleting from the current
                ' certification, otherwise the current one's.
                If clonedTerm.Cert_ID.Equals(appCurrentCert.ID) Then
                    futureTermStatus = Me.GetParticipantStatusForTermination(futureCert.CurrentCertificationTerm)
                Else
                    futureTermStatus = Me.GetParticipantStatusForTermination(appCurrentCert.CurrentCertificationTerm)
                End If

                ' Compared by reference: if both terminations resolve to the same status object it
                ' is left in place; otherwise it is removed and the end date moves to the
                ' remaining status's date, or is cleared if there is none.
                If currentTermStatus IsNot futureTermStatus Then
                    If currentTermStatus IsNot Nothing AndAlso Not currentTermStatus.isNew Then
                        app.cParticipantStatusDeletedList.Add(currentTermStatus)
                    End If
                    app.cParticipantStatusList.Remove(currentTermStatus)

                    If futureTermStatus IsNot Nothing Then
                        app.ApplicationEndDt = futureTermStatus.RecordedDt
                    Else
                        app.ApplicationEndDt = Nothing
                    End If
                End If
            End If

            'Clear the form validation errors as there may have been some errors with accidentally entered Or empty fields
            clonedTerm = Nothing
            MyBase.UpdateParticipantHeader()

            _presenter.ClearErrorMessages()


            ' Navigation is re-enabled because a failed validation during editing may have
            ' disabled it.
            bngPrimary.EnableNavigation = True
            baseNavigatorUserControl.EnableNavigation = True
            navTermination.EnableNavigation = True

            ' Access is recomputed for whichever termination became current after the removal,
            ' then the form is locked.
            SetAccess(CurrentCertTerm)

            MakeReadOnly(True)
            SetButtons()
        End If
    End Sub

    Private Sub bsCertTerm_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsCertTerm.AddingNew

        dtmModifiedCertEndDate.ReadOnly = True
        ' The new record comes from the presenter, keyed to the selected certification's ID.
        e.NewObject = _presenter.CreateCertTerm(Me.currentcert.ID)
        MakereadonlyReinstate(True)
        MakeReadOnlyTerminate(False)
        ' Count does not yet include the record being added, so fulfil-provisional is enabled only
        ' for a certification's first termination.
        If bsCertTerm.Count > 0 Then
            btnFulfillProv.Enabled = False
        Else

            btnFulfillProv.Enabled = True
        End If
        setfocus()
        ' Enables validation on certification changes and puts the form into edit mode.
        _enableValidate = True
        _editClicked = True

        cboTerminationReason.Focus()
        extbase.SetRequired(Me.lblTerminationEffectiveDate, True)
        extbase.SetRequired(Me.lblTerminationReason, True)

    End Sub

    Private Sub bsAllCertification_CurrentChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bsAllCertification.CurrentChanged

        If currentcert IsNot Nothing Then
            ' Resets the modified end date to the stored end date whenever the selected
            ' certification changes, discarding any unsaved change.
            currentcert.ModifyCertificationEndDt = currentcert.CertificationEndDt

            If dtmModifiedCertEndDate.DataBindings IsNot Nothing AndAlso dtmModifiedCertEndDate.DataBindings.Count > 0 Then
                ' Re-reads the first binding so the picker shows the reset value.
                dtmModifiedCertEndDate.DataBindings.Item(0).ReadValue()
            End If
            ' Only a new certification is validated, and only while _enableValidate is set; a
            ' failure also disables adding terminations and is passed to SetButtons.
            If _enableValidate AndAlso currentcert.isNew Then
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
        Else
            SetButtons()
        End If

    End Sub

End Class
