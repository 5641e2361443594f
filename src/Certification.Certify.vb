' Handles the certification form's events: reinstating a terminated certification, running the
' certification and fulfilment algorithms through the presenter, linking a benefit-screen
' signature to a new certification, and enabling the action buttons. btnCertify_Click builds a
' request and shows the algorithm's result through the presenter. ProcessedCertification, the
' interface callback that receives the outcome, creates the certification and its snapshot. It
' then runs ClosedCertResult on a background task whose continuation marshals GetSignature back to
' the UI thread. GetSignature links or prunes signatures and saves when _validationResult is set.
' SetButtons reads the participant's application and certifications once and hands them to one
' rule function per button.
Imports TALMEBEX.ClinicServicesDataModule
Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.CertificationAlgorithmController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageControllers.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.CodeController.Interface
Imports System.Runtime.CompilerServices

Partial Public Class Certification
    Inherits BaseClass_ParticipantHeader_Navigator_Form
    Implements ICertification

#Region "Global Variables"

#End Region

#Region "Events"

    ''' <summary>
    ''' When the reinstate date picker loses focus, this sets the reinstate time on the shown
    ''' termination. It records the reinstatement either by filling an unsaved status row or through
    ''' UpdateApplication("REIN"), then refreshes the status and end-date labels.
    ''' </summary>
    Private Sub dtmReinstateDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmReinstateDate.Leave

        Dim dtReinsDt As DateTime = dtmReinstateDate.Value

        If CurrentCertTerm IsNot Nothing Then
            Dim dtEffectDt As DateTimeOffset = CurrentCertTerm.EffectiveDt
            ' When the termination takes effect today and today is also the chosen reinstate date,
            ' the reinstate time becomes the current moment rather than a date alone.
            If dtEffectDt.Date = DateTime.Now.Date Then
                If dtReinsDt.Date = DateTime.Now.Date Then
                    CurrentCertTerm.ReinstateDt = DateTimeOffset.Now
                End If
            End If

            ' partStatusDt starts at the termination's effective time and moves to the latest
            ' application's current status time when that is later, so the later of the two is
            ' used below.
            Dim partStatusDt As DateTimeOffset = dtEffectDt
            Dim app As cApplication = _presenter.participant.LatestApplicationRec
            If app IsNot Nothing Then
                Dim partStatus As cParticipantStatus = app.CurrentParticipantStatus
                If partStatus IsNot Nothing Then
                    If partStatus.RecordedDt > partStatusDt Then
                        partStatusDt = partStatus.RecordedDt
                    End If
                End If
            End If

            ' A back-dated reinstatement on the same day as that later time is stamped one second
            ' after it. Example: status recorded at 2:15:00 PM on a past day that the picker also
            ' shows gives ReinstateDt 2:15:01 PM. A past reinstate date on any other day leaves
            ' ReinstateDt as it was.
            If (dtReinsDt.Date < DateTime.Now.Date AndAlso partStatusDt.Date = dtReinsDt.Date) Then
                CurrentCertTerm.ReinstateDt = New DateTimeOffset(partStatusDt.DateTime.AddSeconds(1))
            End If

        End If

        If bsParticipant IsNot Nothing Then

            Dim counter As Integer = 0
            Dim newPartStatus As New cParticipantStatus()

            ' Sorting by InsertDt, newest first, makes the loop pick the most recently inserted
            ' unsaved row. The loop exits at the first hit, so counter ends as 0 or 1 and
            ' newPartStatus only matters when it is 1.
            CType(bsParticipant.Current, cParticipant).LatestApplicationRec.cParticipantStatusList.SortList("InsertDt", System.ComponentModel.ListSortDirection.Descending)
            For Each statusObj As cParticipantStatus In CType(bsParticipant.Current, cParticipant).LatestApplicationRec.cParticipantStatusList
                If statusObj.isNew Then
                    counter = counter + 1
                    newPartStatus = statusObj
                    Exit For
                End If
            Next

            ' An unsaved status row exists and a termination is shown, so the row is filled in as
            ' the reinstatement. Otherwise UpdateApplication adds the REIN change.
            If counter = 1 AndAlso CurrentCertTerm IsNot Nothing Then
                ' Clearing ApplicationEndDt reopens the application. The latest application's type
                ' code is then copied onto both it and the certification selected in
                ' bsAllCertification.
                If GetApplication() IsNot Nothing Then
                    GetApplication.ApplicationEndDt = Nothing
                    If _presenter.participant IsNot Nothing AndAlso _presenter.participant.LatestApplicationRec IsNot Nothing Then
                        GetApplication.ApplicationTypeCd = _presenter.participant.LatestApplicationRec.ApplicationTypeCd
                        If bsAllCertification.Current IsNot Nothing Then
                            CType(bsAllCertification.Current, cCertification).ApplicationTypeCd = _presenter.participant.LatestApplicationRec.ApplicationTypeCd
                        End If
                    End If
                End If
                ' Both timestamps use UTC, unlike the local-time reinstate values above.
                newPartStatus.InsertDt = DateTime.UtcNow
                newPartStatus.ModifiedDate = DateTime.UtcNow

                ' RecordedDt takes the reinstate time only when one is set and is not MinValue;
                ' otherwise the row keeps the RecordedDt it already had.
                If CurrentCertTerm.ReinstateDt IsNot Nothing AndAlso CurrentCertTerm.ReinstateDt.Value <> DateTimeOffset.MinValue Then
                    newPartStatus.RecordedDt = CurrentCertTerm.ReinstateDt.Value
                End If

                ' The filled row becomes status "A" with change reason "REIN", the same reason
                ' code passed to UpdateApplication in the other branch.
                newPartStatus.WICStatusCd = WICExtensions.AssignCode("A")
                newPartStatus.ChangeReasonCd = WICExtensions.AssignCode("REIN")

                'this change should undo Trello card #89.
                If (Not String.IsNullOrWhiteSpace(CurrentCertTerm.CertTermReasonCd) AndAlso (WICExtensions.IsEqual(CurrentCertTerm.CertTermReasonCd.Trim().ToUpper, "D") OrElse WICExtensions.IsEqual(CurrentCertTerm.CertTermReasonCd.Trim().ToUpper, "NOFM"))) Then
                    CurrentParticipant.FamilyMember.HideReasonCd = Nothing
                End If
            Else
                UpdateApplication("REIN")
            End If

            ' Re-reading each label's first binding shows the status and end date just changed on
            ' the underlying objects.
            lblWICStatusData.DataBindings(0).ReadValue()
            lblCertEndData.DataBindings(0).ReadValue()
        End If


    End Sub

    ''' <summary>
    ''' Runs the certification algorithm for the selected participant and shows its result. The
    ''' outcome later arrives in ProcessedCertification.
    ''' </summary>
    Private Sub btnCertify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCertify.Click
        _presenter.participant = bsParticipant.Current
        Dim cert_algo_req As New CertificationRequest
        Dim cert_algo_res As New CertificationResponse
        ' "R" marks this as a certification request; the fulfilment button builds the same request
        ' with "F".
        cert_algo_req = _presenter.CreateCertificationRequest("R")
        ' The terminate and reinstate controls become read-only before the algorithm runs.
        MakeReadOnlyTerminate(True)
        MakereadonlyReinstate(True)

        cert_algo_res = _presenter.DetermineCertificationAlgo(cert_algo_req)
        Dim invalid As Boolean = cert_algo_res.NotValidData

        ' The response's application type is kept in _applicationType for later steps of the form.
        _applicationType = cert_algo_res.ApplicationTypecd

        ' The button is disabled whatever the result. ProcessedCertification re-enables it only
        ' for a "failed" outcome.
        btnCertify.Enabled = False

        ' A failure passes the whole response, while a success passes its warnings, errors,
        ' provisional text and provisional errors. Both calls are wrapped in MouseTempUnlock and
        ' MouseTempRelock.
        If invalid Then
            _presenter.MouseTempUnlock()
            _presenter.ShowResult("F", cert_algo_res)
            _presenter.MouseTempRelock()

        Else
            _presenter.MouseTempUnlock()
            _presenter.ShowResult("S", cert_algo_res.Warnings, cert_algo_res.Errors, cert_algo_res.ProvcertString, cert_algo_res.ProvisionalErrors)
            _presenter.MouseTempRelock()
        End If

        lblWICStatusData.DataBindings(0).ReadValue()

    End Sub

    ''' <summary>
    ''' Gets the benefit screen signature at time of certification and assigns to certification object.
    ''' Deletes all the unused signatures.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSignature()

        Dim certBenefitSign As cSignatureImage = Nothing

        ' The name list is reset on each run; LatestSignatureExist appends signer names to it for
        ' non-foster participants.
        lstOfSigPartNames = New List(Of String)

        'Getting all the Signatures in the family benefit screen that has been used during certification and is not deleted
        Dim currentCertSigList As List(Of Integer) = _presenter.GetSignatureFromPadByType

        'Getting "This certification supersedes..." or "This fullfilment supersedes..." Signature list in benefit screens
        Dim BenefitSigListDispText As List(Of String) = _presenter.GetSignatureFromPadByDisplayText

        ' Candidates are the family's signature images whose SPP_ID is in the certification list,
        ' newest capture first with ties broken by insert time. The first match in the loop below
        ' is therefore the most recent one.
        Dim allLatestSigs = (From si In _presenter.currentBenefitFamily.cSignatureImageList
                             Where currentCertSigList.Contains(si.SPP_ID.Value)
                             Order By si.CaptureDt Descending, si.InsertDt Descending
                             Select si).ToList()


        ' Foster children pass True, which only accepts a signature naming the child alone; other
        ' participants match when their name appears anywhere in the signer list.
        For Each signImg In allLatestSigs
            ' this is for mix signature text benefit screen business logic
            If CurrentParticipant.IsFosterChild Then
                If LatestSignatureExist(signImg.UserText, BenefitSigListDispText, True) Then
                    certBenefitSign = signImg
                    Exit For
                End If
            Else
                If LatestSignatureExist(signImg.UserText, BenefitSigListDispText, False) Then
                    certBenefitSign = signImg
                    Exit For
                End If
            End If
        Next

        ' A matched signature is linked to the current certification by its ID. With no match,
        ' unused certification signatures are pruned and the user is asked about release
        ' information.
        If certBenefitSign IsNot Nothing Then
            currentcert.SI_ID = certBenefitSign.ID
        Else
            ' A signature whose SPP_ID is in the certification list is dropped unless some family
            ' participant's certification, other than a data-conversion one, already references it
            ' through SI_ID. Signatures of other types are always kept.
            For Each signImg In _presenter.currentBenefitFamily.cSignatureImageList
                Dim keep As Boolean = True
                If currentCertSigList.Contains(signImg.SPP_ID) Then
                    keep = False
                    For Each part In _presenter.currentBenefitFamily.AllParticipants
                        Dim tenantSigns = (From cert As cCertification In part.SortedCertificationList
                                           Where cert.SI_ID.Equals(signImg.ID) And cert.ApplicationTypeCd <> COLLECTIONS.ApplicationType.Data_conversion
                                           Select cert).FirstOrDefault
                        If (tenantSigns IsNot Nothing) Then
                            keep = True
                            Exit For
                        End If
                    Next
                End If
                If Not keep Then
                    _presenter.currentBenefitFamily.cSignatureImageDeletedList.Add(signImg)

                End If
            Next
            ' Removal runs in a separate loop because removing items from cSignatureImageList
            ' while enumerating it would throw. The deleted list still holds the removed images.
            If _presenter.currentBenefitFamily.cSignatureImageDeletedList.Count > 0 Then
                For Each signImg As cSignatureImage In _presenter.currentBenefitFamily.cSignatureImageDeletedList

                    _presenter.currentBenefitFamily.cSignatureImageList.Remove(signImg)
                Next
            End If


            ' The question text comes from the presenter's indexer. Answering Yes opens the
            ' release-info popup for the current certification.
            Dim answer As DialogResult = MessageBox.Show(_presenter(10438), "Question", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
            If answer.Equals(DialogResult.Yes) Then
                _presenter.ReleaseInfoPopup(currentcert)
            End If

        End If

        ' Saving happens on both paths, but only when _validationResult is true.
        If _validationResult Then

            _presenter.SaveData()

        End If

    End Sub

    'INC001 
    ''' <summary>
    ''' This function takes three parameters including UserText, List of Signature, and flag indicates the participant is Foster or Not
    ''' </summary>
    ''' <param name="UserText">Indicates UserText</param>
    ''' <param name="spp_userText">List of Signature</param>
    ''' <param name="FosterIn">flag indicates the participant is Foster or Not</param>
    Public Function LatestSignatureExist(ByVal UserText As String, ByVal spp_userText As List(Of String), ByVal FosterIn As Boolean)

        ' Returns True when UserText starts with one of the display texts and its signer list
        ' names the current participant. For foster children the participant must be the only name
        ' listed.
        Dim latestSignExist As Boolean = False
        ' Each display text is run through String.Format with an empty argument, which blanks a
        ' {0} placeholder, and is then trimmed. The first non-blank text contained in the trimmed
        ' UserText wins.
        Dim signMatch = spp_userText.Find(New Predicate(Of String)(Function(sign)
                                                                       Return Not String.IsNullOrWhiteSpace(sign) AndAlso UserText.Trim().Contains(String.Format(sign, "").Trim())
                                                                   End Function))
        If String.IsNullOrWhiteSpace(signMatch) = False Then
            ' The first prefix-length characters are cut off, which is exactly the prefix when
            ' UserText begins with it, and the rest is split on commas. Example: display text
            ' "Signed by {0}" and UserText "Signed by Name1, Name2" give the names "Name1" and
            ' "Name2".
            Dim signValues() As String = UserText.Trim() _
            .Substring(String.Format(signMatch, "").Trim().Length, UserText.Trim().Length - String.Format(signMatch, "").Trim().Length) _
            .Trim().Replace(", ", ",") _
            .Split(",")


            ' Non-foster calls add every signer name to lstOfSigPartNames, even when the current
            ' participant is not among them.
            If FosterIn = False Then
                lstOfSigPartNames.AddRange(New List(Of String)(signValues))
            End If


            ' Names are compared case-insensitively against the participant's full name in
            ' first-name-first order.
            If signValues.Contains(CurrentParticipant.FullNameFirstNameFirst.Trim(), StringComparer.CurrentCultureIgnoreCase) Then
                ' if foster is the only one on benefit screen then FosterIn = true else false
                If FosterIn = True Then
                    If signValues.Count() = 1 Then
                        latestSignExist = True
                    End If
                Else
                    latestSignExist = True
                    Return latestSignExist
                End If
            End If

        End If


        Return latestSignExist

    End Function

    ''' <summary>
    ''' Outcome strings are compared case-insensitively. The Substring call needs at least four
    ''' characters. A "full" prefix only acts for "fullfillsuccess", which calls
    ''' UpdateApplication("FULLFILL"); any other "full..." outcome does nothing in this branch.
    ''' </summary>
    Public Sub ProcessedCertification(ByVal certificationSuccessful As String, ByVal provisionalCertification As Boolean) Implements ICertification.ProcessedCertification

        If (certificationSuccessful.Substring(0, 4).ToLower.Equals("full")) Then
            If certificationSuccessful.ToLower.Equals("fullfillsuccess") Then
                UpdateApplication("FULLFILL")
            End If
        Else
            If certificationSuccessful.ToLower().Equals("success") AndAlso provisionalCertification Then
                ' The provisional flag is kept only for a "success" outcome; every other outcome
                ' resets it to False.
                _provisionallyCertified = True
            Else
                _provisionallyCertified = False
            End If

            If certificationSuccessful.ToLower().Equals("success") Then
                CreateCertification()
                ' The certification is created before its snapshot is taken from
                ' _certCategoryData, and SetAccess then gets the shown termination, or Nothing
                ' when none is shown.
                _presenter.CreateCertSnapshot(_certCategoryData)
                If CurrentCertTerm IsNot Nothing Then
                    SetAccess(CurrentCertTerm)
                Else
                    SetAccess(Nothing)
                End If

                ' Navigation to termination records follows the validation result.
                navTermination.EnableNavigation = _validationResult

                ' ClosedCertResult runs on a thread-pool task. ContinueWith without options runs
                ' OncompletedAsync after the task ends, whether it finished normally or threw.
                Task.Factory.StartNew(Sub()
                                          ClosedCertResult()
                                      End Sub).ContinueWith(AddressOf OncompletedAsync)
            End If


        End If
        ' Only a "failed" outcome re-enables the certify button that btnCertify_Click disabled.
        If certificationSuccessful.ToLower().Equals("failed") Then
            btnCertify.Enabled = True
        End If
        lblWICStatusData.DataBindings(0).ReadValue()
        lblCertEndData.DataBindings(0).ReadValue()

    End Sub

    ''' <summary>
    ''' The continuation runs off the UI thread, so Invoke marshals GetSignature onto it, since
    ''' GetSignature touches form data and shows a message box. Invoke blocks until GetSignature
    ''' finishes.
    ''' </summary>
    Private Sub OncompletedAsync()
        Me.Invoke(Sub()
                      GetSignature()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Enables fulfilment only when nothing overrides it and the current certification belongs to
    ''' the current "PROV" application and is that application's latest. The result has no declared
    ''' type, so SetButtons converts it with CBool.
    ''' </summary>
    Private Function SetFullFillProvButton(overrideToDisable As Boolean, ByVal selectedParticipant As cParticipant, ByVal currentApplication As cApplication, ByVal latestCertificationOfApplication As cCertification)
        Dim toggle As Boolean = False
        'TOG035
        If Not overrideToDisable Then
            If currentcert IsNot Nothing AndAlso currentApplication IsNot Nothing Then
                If currentcert.App_ID.Equals(currentApplication.ID) AndAlso WICExtensions.IsEqual(currentApplication.ApplicationTypeCd, "PROV") AndAlso latestCertificationOfApplication IsNot Nothing Then
                    If currentcert.ID.Equals(latestCertificationOfApplication.ID) Then

                        Dim termination As cCertificationTermination = currentcert.CurrentCertificationTerm

                        ' A reinstated termination counts the same as none; the participant's
                        ' current status must then be neither "D" nor "T".
                        If termination Is Nothing OrElse termination.ReinstateDt.HasValue Then
                            If Not (WICExtensions.IsEqual(currentApplication.CurrentParticipantStatus.WICStatusCd, "D") OrElse WICExtensions.IsEqual(currentApplication.CurrentParticipantStatus.WICStatusCd, "T")) Then
                                toggle = True
                            End If
                        Else
                            ' Under an active termination, the rule reads the termination date
                            ' picker, not the termination record, and enables only while that date
                            ' is still in the future.
                            If dtmTerminationEffectiveDate.Value > DateTime.Now Then
                                toggle = True
                            End If
                        End If
                    End If

                End If
            End If

        End If

        Return toggle
    End Function

    ''' <summary>
    ''' Allows changing the end date only for an infant or child whose current certification belongs
    ''' to the current application and is its latest. The end date must be today or later, and there
    ''' must be no termination that is not yet reinstated.
    ''' </summary>
    Private Function SetModifyCEDButton(ByVal selectedParticipant As cParticipant, ByVal currentApplication As cApplication, ByVal currentCertificationOfApplication As cCertification, ByVal latestCertificationOfApplication As cCertification, ByVal latestCertificationOfThisParticipant As cCertification) As Boolean
        Dim toggle As Boolean = False

        'TOG030
        If currentcert IsNot Nothing AndAlso selectedParticipant IsNot Nothing AndAlso currentApplication IsNot Nothing Then

            ' An end date of today gives CompareTo 0 and passes; yesterday gives -1 and fails.
            If currentcert.App_ID.Equals(currentApplication.ID) AndAlso currentcert.CertificationEndDt.Date.CompareTo(DateTime.Now.Date) >= 0 Then
                If currentcert.ID.Equals(latestCertificationOfApplication.ID) Then

                    Dim termination As cCertificationTermination = currentcert.CurrentCertificationTerm
                    If termination Is Nothing OrElse termination.ReinstateDt.HasValue Then
                        If selectedParticipant.IsInfant OrElse selectedParticipant.IsChild Then
                            toggle = True
                        End If
                    End If
                End If
            End If

        End If

        Return toggle

    End Function

    ''' <summary>
    ''' Decides whether a new certification may be run for the selected participant. The result is
    ''' True only when the rules below allow it and the presenter reports the certification result
    ''' popup as open.
    ''' </summary>
    Private Function SetCertifyButton(overrideToDisable As Boolean, ByVal selectedParticipant As cParticipant, ByVal currentApplication As cApplication, ByVal currentCertificationOfApplication As cCertification, ByVal latestCertificationOfApplication As cCertification, ByVal latestCertificationOfThisParticipant As cCertification) As Boolean
        Dim currentFamilyMember As cFamilyMember = Nothing
        If selectedParticipant IsNot Nothing Then
            currentFamilyMember = selectedParticipant.FamilyMember
        End If

        Dim toggle As Boolean = False
        If Not overrideToDisable Then
            If currentcert IsNot Nothing Then

                'TOG023
                'TOG024
                If currentApplication IsNot Nothing Then

                    ' When the current certification belongs to the current application, an ended
                    ' application blocks certification. An open one allows it when it has no
                    ' current certification, or when the rules below hold.
                    If currentcert.App_ID.Equals(currentApplication.ID) Then

                        If currentApplication.ApplicationEndDt Is Nothing Then
                            'defect 2224 
                            If currentCertificationOfApplication IsNot Nothing Then

                                ' The shown certification must be the application's current one,
                                ' and the application must have no future-dated certifications.
                                If currentCertificationOfApplication.ID.Equals(currentcert.ID) AndAlso Not currentApplication.AreThereAnyFutureDatedCertifications Then
                                    Dim bypassCertifyButtonCheck As Boolean = True


                                    ' With bypassCertifyButtonCheck fixed at True, "True <> x"
                                    ' equals "Not x", so this requires an application type other
                                    ' than "PROV", "VOC" and "PREC".
                                    If bypassCertifyButtonCheck <> WICExtensions.IsEqual(currentApplication.ApplicationTypeCd, "PROV") AndAlso _
                                        bypassCertifyButtonCheck <> (WICExtensions.IsEqual(currentApplication.ApplicationTypeCd, "VOC") OrElse WICExtensions.IsEqual(currentApplication.ApplicationTypeCd, "PREC")) Then
                                        ' Certification opens within 30 days of the end date.
                                        ' Example: an end date 20 days ahead gives a cutoff 10
                                        ' days ago, which passes; one 40 days ahead gives a cutoff
                                        ' 10 days in the future, which fails.
                                        If currentcert.CertificationEndDt.AddDays(-30).Date <= DateTime.Now.Date Then
                                            ' Certification stays off when the certification end
                                            ' date equals the categorical eligibility end date.
                                            If Not currentcert.CertificationEndDt.Date.Equals(currentcert.CategoricalEligibilityEndDt.Date) Then
                                                toggle = True
                                            End If
                                        End If
                                    End If
                                End If
                                'defect 2224
                            Else
                                toggle = True
                            End If
                        Else
                            toggle = False
                        End If

                    ElseIf currentApplication.cCertificationList.Count <= 0 Then

                        ' When the shown certification belongs to another application and the
                        ' current application has no certifications, certifying is allowed. The
                        ' participant must have no certification yet, or the shown certification
                        ' must be their latest.
                        If latestCertificationOfThisParticipant IsNot Nothing Then
                            If latestCertificationOfThisParticipant.ID.Equals(currentcert.ID) Then
                                toggle = True

                            End If
                        Else
                            toggle = True
                        End If

                    End If

                End If

            Else

                ' With no certification shown, both the participant and their family member must
                ' exist. The status must not be "P", or the member must be neither deceased nor
                ' gone from the family, and the current application must still be open.
                If selectedParticipant IsNot Nothing AndAlso currentFamilyMember IsNot Nothing Then
                    If Not WICExtensions.IsEqual(selectedParticipant.CurrentWicStatusCd, "P") OrElse (Not currentFamilyMember.IsDeceased AndAlso Not currentFamilyMember.IsNoLongerWithFamily) Then
                        If currentApplication IsNot Nothing Then
                            If Not currentApplication.ApplicationEndDt.HasValue Then
                                toggle = True
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Dim validationResultPopUpOpen As Boolean = _presenter.CertResultPopupOpen

        ' Equivalent to toggle AndAlso CertResultPopupOpen.
        Return If(toggle, validationResultPopUpOpen, False)
    End Function

    Public Sub SetButtons() Implements ICertification.SetButtons
        ' The parameterless overload applies the normal rules without forcing any button off.
        SetButtons(False)
    End Sub
    ''' <summary>
    ''' Reads the participant's current application, its current and latest certifications and the
    ''' participant's latest certification once, and passes them to each rule function. Read-only
    ''' security disables every action button except Summary.
    ''' </summary>
    Public Sub SetButtons(overrideToDisable As Boolean) Implements ICertification.SetButtons
        Dim participant As cParticipant = bsParticipant.Current
        Dim application As cApplication = Nothing
        Dim currentCertOfApp As cCertification = Nothing
        Dim latestCertOfApp As cCertification = Nothing
        Dim latestCertOfPartic As cCertification = Nothing

        If participant IsNot Nothing Then
            application = participant.CurrentApplication
            If application IsNot Nothing Then
                currentCertOfApp = application.CurrentCertification
                latestCertOfApp = application.LatestCertification
            End If
            latestCertOfPartic = participant.LatestCertificationOfThisParticipant
        End If

        btnCertify.Enabled = SetCertifyButton(overrideToDisable, participant, application, currentCertOfApp, latestCertOfApp, latestCertOfPartic) AndAlso Not _readOnlySecurity

        btnModifyEndDate.Enabled = SetModifyCEDButton(participant, application, currentCertOfApp, latestCertOfApp, latestCertOfPartic) AndAlso Not _readOnlySecurity

        'DEFECT 2239 toggle certification in case of certification then immediately fullfill disabled.
        btnFulfillProv.Enabled = CBool(SetFullFillProvButton(overrideToDisable, participant, application, latestCertOfApp)) AndAlso Not _readOnlySecurity

        ' Summary only needs a selected participant.
        btnSummary.Enabled = (participant IsNot Nothing)

    End Sub

    ''' <summary>
    ''' Runs the fulfilment algorithm for a provisional application and shows its result.
    ''' </summary>
    Private Sub btnFulfillProv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFulfillProv.Click
        _presenter.participant = bsParticipant.Current
        Dim cert_algo_fullfill_req As New CertificationRequest
        Dim cert_algo_res As New CertificationResponse
        Dim invalid As Boolean
        cert_algo_fullfill_req = _presenter.CreateCertificationRequest("F")
        ' The algorithm only runs for "PROV" requests. For any other type, invalid stays False and
        ' the success path shows the empty response created above.
        If WICExtensions.IsEqual(cert_algo_fullfill_req.ApplicationTypeCd, "PROV") Then
            cert_algo_res = _presenter.FullfillCertificationAlgo(cert_algo_fullfill_req)
            invalid = cert_algo_res.NotValidData
        End If

        If invalid Then
            _presenter.ShowResult("F", cert_algo_res.Warnings, cert_algo_res.Errors, "FullFill", cert_algo_res.ProvisionalErrors)
        Else
            _presenter.ShowResult("S", cert_algo_res.Warnings, cert_algo_res.Errors, "FullFill", cert_algo_res.ProvisionalErrors)
            ' After a successful result, the buttons are refreshed. The Certify and fulfil buttons
            ' are forced off when _validationResult is False.
            SetButtons(Not _validationResult)
        End If

    End Sub

    Private Sub dtmModifiedCertEndDate_IncompleteDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmModifiedCertEndDate.IncompleteDateEntered
        ' An incomplete modified end date marks the certification's end date invalid, when a
        ' certification is shown.
        If currentcert IsNot Nothing Then
            currentcert.CEDValid = False
        End If
    End Sub

    Private Sub dtmModifiedCertEndDate_ValidDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmModifiedCertEndDate.ValidDateEntered
        ' Remembering this control's name lets later code know the end date was the last field
        ' edited. The certification's end date is then marked valid.
        _lastModifiedControlName = Me.dtmModifiedCertEndDate.Name
        currentcert.CEDValid = True
    End Sub

#End Region

End Class
