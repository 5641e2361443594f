' Shows the result of a certification check in a popup hosted inside another form, reading
' everything from an injected presenter. On load the presenter is told the view is ready, then
' Binddata uses the presenter's Provcert mode, its Results code ("F" or "S") and its error and
' warning lists to fill the message box, the result label and which buttons are visible. The
' Certify and Certify Provisional buttons then let the user override the shown outcome, and each
' success is recorded through SaveResult. _certResult and _provcert collect the final outcome,
' which is handed to the presenter's CloseMyView when the form is disposed.
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

<SmartPart()> _
Public Class ProvisionalCertificationResults
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements ICertificationResultPopUp
    Private _presenter As CertificationResultPopUpPresenter = Nothing
    Private _currentIndex As Integer = 0
    Private _age As String
    Private _gaAge As String
    ''' <summary>
    ''' Becomes True only in btnCertifyProvisional_Click and is reported to the presenter on
    ''' disposal.
    ''' </summary>
    Private _provcert As Boolean = False
    ''' <summary>
    ''' Outcome reported back on disposal: the result label text, prefixed with "FullFill" in that
    ''' mode, for example "FullFillSuccess".
    ''' </summary>
    Private _certResult As String

    ''' <summary>
    ''' Filled by Binddata and read again by btnCertify_Click, so that handler depends on Binddata
    ''' having run first.
    ''' </summary>
    Private errorvalues As TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
    Private warningvalues As TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
    Public Sub New()
        Me.InitializeComponent()
        ' A form with TopLevel False can be placed inside a parent container, which is how this
        ' popup is hosted.
        Me.TopLevel = False
    End Sub


    ''' <summary>
    ''' CreateNew has ObjectBuilder build a fresh presenter for this view; the setter gives the
    ''' presenter a reference back to the view so it can call Binddata and ShowProvisional.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As TALMEBEX.Certification.CertificationResultPopUpPresenter
        Set(value As TALMEBEX.Certification.CertificationResultPopUpPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' With the parent's control box hidden, btnClose is the visible way to close the popup.
        ParentForm.ControlBox = False
        ' OnViewReady runs before Binddata, so the presenter can act on the view before its data
        ' is read.
        _presenter.OnViewReady()
        Binddata()

    End Sub

    Public Sub Binddata() Implements ICertificationResultPopUp.Binddata
        Dim errorstring As String = String.Empty
        Dim warningstring As String = String.Empty
        'assign values
        If _presenter.CurrentFamilyMember IsNot Nothing Then
            lblParticipantData.Text = _presenter.CurrentFamilyMember.FirstMiddleAndLastName + " " + _presenter.CurrentFamilyMember.LastNameSuffix
        End If
        ' Only the FullFill mode skips SaveResult here; the other branch saves with "False".
        If _presenter.Provcert = "FullFill" Then ' Fullfillment results is BFPC
            errorvalues = _presenter.Errors
            warningvalues = _presenter.Warnings
            If _presenter.Results = "F" Then
                Me.txtMessageData.Dock = DockStyle.None
                txtMessageData.AutoSize = True
                ' Each message becomes a "● " bullet line; for example, errors e1 and e2 give "●
                ' e1", newline, "● e2", newline.
                For Each item As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage In errorvalues
                    errorstring = errorstring & "● " & item.PublicErrorDc + System.Environment.NewLine
                Next
                For Each item As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage In warningvalues
                    warningstring = warningstring & "● " & item.PublicErrorDc + System.Environment.NewLine
                Next
                txtMessageData.ForeColor = Color.Blue
                If _presenter.Errors.Count > 0 Then
                    txtMessageData.Text = errorstring
                End If
                ' When warnings exist, the text is replaced with errors followed by warnings, with
                ' no WARNINGS heading, unlike the other branch. If both lists are empty, the text
                ' is left unchanged.
                If _presenter.Warnings.Count > 0 Then
                    txtMessageData.Text = errorstring & warningstring
                End If

                lblResultData.Text = "Failed"

            ElseIf _presenter.Results = "S" Then ' Can provide Full Fill
                txtMessageData.AutoSize = False
                txtMessageData.Font = New Font(New FontFamily("Tahoma"), 72, FontStyle.Bold, GraphicsUnit.Point)
                txtMessageData.ForeColor = Color.DarkMagenta
                txtMessageData.Text = "Certified"
                ' SelectionAlignment on a RichTextBox applies to the selected paragraphs, so all
                ' the text is selected, centred, then deselected.
                txtMessageData.SelectAll()
                txtMessageData.SelectionAlignment = HorizontalAlignment.Center
                txtMessageData.DeselectAll()
                lblResultData.Text = "Success"
            End If


        Else ' bfpe results is provcertnof or provcertnogivecert
            ' Also entered when there are no errors but there are warnings, even if Results is not
            ' "F", so a warnings-only outcome is shown as Failed with the option to certify.
            If _presenter.Results = "F" Or (_presenter.Errors.Count = 0 AndAlso _presenter.Warnings.Count > 0) Then
                errorvalues = _presenter.Errors
                warningvalues = _presenter.Warnings
                Me.txtMessageData.Dock = DockStyle.None
                txtMessageData.AutoSize = True
                For Each item As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage In errorvalues
                    errorstring = errorstring & "● " & item.PublicErrorDc + System.Environment.NewLine
                Next
                For Each item As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage In warningvalues
                    warningstring = warningstring & "● " & item.PublicErrorDc + System.Environment.NewLine
                Next
                txtMessageData.ForeColor = Color.Blue
                txtMessageData.Text = errorstring
                If Not String.IsNullOrWhiteSpace(warningstring) Then
                    Dim index As Integer

                    ' Gives "WARNINGS", newline, then the warning bullets, with a blank line
                    ' separating them from any errors. For example, with no errors and warning w1,
                    ' the text is "WARNINGS", newline, "● w1", newline.
                    If String.IsNullOrWhiteSpace(errorstring) Then
                        txtMessageData.Text = "WARNINGS" + System.Environment.NewLine
                        txtMessageData.Text += warningstring
                    Else
                        txtMessageData.Text += System.Environment.NewLine + "WARNINGS" + System.Environment.NewLine
                        txtMessageData.Text += warningstring
                    End If

                    ' Find returns the start of the first match, or -1 when none is found, so only
                    ' the heading is selected for bolding.
                    index = (txtMessageData.Find("WARNINGS"))

                    If index >= 0 Then
                        txtMessageData.SelectionStart = index
                        txtMessageData.SelectionLength = "WARNINGS".ToString.Length
                    End If

                    ' SelectionFont is Nothing when the selection spans mixed fonts. After
                    ' bolding, the caret is collapsed just past the heading.
                    If txtMessageData.SelectionFont IsNot Nothing Then
                        txtMessageData.SelectionFont = New Font(txtMessageData.Font.FontFamily, 12, FontStyle.Bold)
                        txtMessageData.Select((index + "WARNINGS".ToString().Length), 0)
                    End If
                End If
                ' Certify is offered only when there are no errors and at least one warning, and
                ' Close is moved to make room for it.
                If errorvalues.Count = 0 AndAlso warningvalues.Count > 0 Then
                    btnCertify.Visible = True
                    lblRegCert.Visible = True
                    Me.btnClose.Location = New System.Drawing.Point(210, 257)
                Else
                    btnCertify.Visible = False

                End If
                lblResultData.Text = "Failed"
            ElseIf _presenter.Results = "S" Then 'pass
                txtMessageData.AutoSize = False
                txtMessageData.Font = New Font(New FontFamily("Tahoma"), 72, FontStyle.Bold, GraphicsUnit.Point)
                txtMessageData.ForeColor = Color.DarkMagenta
                txtMessageData.Text = "Certified"
                txtMessageData.SelectAll()
                txtMessageData.SelectionAlignment = HorizontalAlignment.Center
                txtMessageData.DeselectAll()

                lblResultData.Text = "Success"
            End If
            ' Runs after either result branch in this mode and records the result as a
            ' non-override ("False").
            _presenter.SaveResult(lblResultData.Text, "False")

        End If

        'visibility setting
        If _presenter.Provcert = "S" Then
            lblProvisionalQualificationText.Visible = True
            btnCertifyProvisional.Visible = True
            Me.btnClose.Location = New System.Drawing.Point(210, 257)
            hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Certification_Termination_Panels/Provisional_Certification_Results_Pop-up_Window.htm")
        Else
            lblProvisionalQualificationText.Visible = False
            hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Certification_Termination_Panels/Certification_Results_Pop-up_Window.htm")
        End If
        _certResult = lblResultData.Text 'saves the result to be reported back
        ' This comparison ignores case, while the one at the top of Binddata is exact.
        If _presenter.Provcert.ToLower = "fullfill" Then
            _certResult = "FullFill" + lblResultData.Text
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If _presenter.MyWorkSpace IsNot Nothing Then
            ' The workspace flag is set before closing so the workspace allows the close.
            _presenter.MyWorkSpace.CanClose = True
        End If
        Me.Close()

    End Sub

    Private Sub OnFormDisposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs on disposal however the form goes away, so the presenter always receives the last
        ' _certResult and _provcert.
        _presenter.CloseMyView(_certResult, _provcert)
    End Sub

    ''' <summary>
    ''' Shows "Certified Provisional" right away, then overwrites it depending on Provcert: "F"
    ''' lists the presenter's provisional errors as bullets and marks Failed, and "S" marks Success
    ''' and saves with "True". Any other value keeps the text but leaves the result label as it was.
    ''' </summary>
    Private Sub btnCertifyProvisional_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCertifyProvisional.Click
        Dim errorstring As String = String.Empty
        _provcert = True
        'change text
        txtMessageData.AutoSize = False
        txtMessageData.Font = New Font(New FontFamily("Tahoma"), 36, FontStyle.Bold, GraphicsUnit.Point)
        txtMessageData.ForeColor = Color.DarkMagenta
        txtMessageData.Text = "Certified Provisional"
        txtMessageData.SelectAll()
        txtMessageData.SelectionAlignment = HorizontalAlignment.Center
        txtMessageData.DeselectAll()

        'hide control
        lblProvisionalQualificationText.Visible = False
        btnCertifyProvisional.Visible = False

        If _presenter.Provcert = "F" Then
            ' Uses the presenter's separate provisional error list rather than the errors captured
            ' by Binddata.
            Dim err As ClientList(Of cErrorMessage) = _presenter.ProvErrorlist

            Me.txtMessageData.Dock = DockStyle.None
            txtMessageData.AutoSize = True
            For Each item As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage In err
                errorstring = errorstring & "● " & item.PublicErrorDc + System.Environment.NewLine
            Next

            txtMessageData.ForeColor = Color.Blue
            txtMessageData.Text = errorstring
            lblResultData.Text = "Failed"
        ElseIf _presenter.Provcert = "S" Then ' Can provide Full Fill
            txtMessageData.AutoSize = False
            txtMessageData.Font = New Font(New FontFamily("Tahoma"), 36, FontStyle.Bold, GraphicsUnit.Point)
            txtMessageData.ForeColor = Color.DarkMagenta
            txtMessageData.Text = "Certified Provisional"
            txtMessageData.SelectAll()
            txtMessageData.SelectionAlignment = HorizontalAlignment.Center
            txtMessageData.DeselectAll()
            lblResultData.Text = "Success"
            _presenter.SaveResult(lblResultData.Text, "True")
        End If
        ' Overwrites _certResult without the FullFill prefix set in Binddata.
        _certResult = lblResultData.Text
    End Sub
    ''' <summary>
    ''' Lets the presenter enable or disable provisional certification without touching its
    ''' visibility, which Binddata controls.
    ''' </summary>
    Public Sub ShowProvisional(value As Boolean) Implements ICertificationResultPopUp.ShowProvisional
        btnCertifyProvisional.Enabled = value
    End Sub

    Private Sub btnCertify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCertify.Click
        ' Checks again the lists captured by Binddata, so the override applies only to an outcome
        ' with warnings and no errors.
        If errorvalues.Count = 0 AndAlso warningvalues.Count > 0 Then
            txtMessageData.AutoSize = False
            txtMessageData.ForeColor = Color.DarkMagenta
            txtMessageData.Text = "Certified"
            lblResultData.Text = "Success"
            btnCertify.Visible = False
            lblRegCert.Visible = False
            Me.btnClose.Location = New System.Drawing.Point(250, 266)
            txtMessageData.SelectAll()
            txtMessageData.SelectionAlignment = HorizontalAlignment.Center
            ' The 72-point font is applied through the selection while all text is selected, so it
            ' covers the whole "Certified" text.
            txtMessageData.SelectionFont = New Font(New FontFamily("Tahoma"), 72, FontStyle.Bold, GraphicsUnit.Point)
            txtMessageData.DeselectAll()
            ' "True" marks this result as a user override of the warnings, unlike the "False"
            ' saved in Binddata.
            _presenter.SaveResult(lblResultData.Text, "True")
        End If
        _certResult = lblResultData.Text
    End Sub

End Class
