' Shows a popup summary of a participant's certification snapshot, with every value taken from the
' presenter injected through the Presenter property. On load it sets header labels, notifies the
' presenter, fixes the form height and runs FormatRisks to push the risk and voter sections down
' when the risk text is long. BindData, exposed through ICertificationSummaryPopUp, feeds the
' snapshot to the binding source and fills the age, gestational age, weight, length and proof
' labels, using ConvertDecimaltoFraction to turn decimals into pound/ounce or inch-fraction text.
' PrepareToClose detaches the binding source, so BindData must not run after it.
Option Explicit On
Option Strict On
Imports Microsoft.Practices
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Partial Public Class CertificationSummary
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements ICertificationSummaryPopUp

    ''' <summary>
    ''' ObjectBuilder builds a fresh presenter and passes it in here. The setter links the presenter
    ''' back to this view, and OnLoad and BindData depend on that link.
    ''' </summary>
    <ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As CertificationSummaryPopUpPresenter
        Set(ByVal value As CertificationSummaryPopUpPresenter)
            _presenter = value
            _presenter.View = me
        End Set
    End Property
    Private _currentIndex As Integer = 0
    Dim Header As String = "Header Test"
    Dim sUserName As String = "TestUser"
    ''' <summary>
    ''' Holds the presenter's food stamps/FDPIR display text, read once in OnLoad.
    ''' </summary>
    Dim _foodStamp As String = String.Empty
    Private _incrementingPage As Boolean = False
    Dim icontact As Integer = 0
    Dim totalPage As Integer = 5

    Public Sub New()
        Try
            InitializeComponent()
            ' With TopLevel off, the form can be hosted as a child control inside another
            ' container instead of opening as its own window.
            Me.TopLevel = False
        Catch ex As Exception
            ' A bare Throw rethrows the designer failure with its original stack trace.
            Throw
        End Try
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        lblEndorserName.Text = _presenter.HeadOfHouseHoldLabel & " Name:"
        ' The presenter is notified before MyBase.OnLoad raises the Load event.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        Me.HScroll = True
        barBaseStatus.Hide()
        ' The fixed 1800-pixel height leaves room for every section, including the extra space
        ' FormatRisks may add below the risks.
        Dim formHeight As Integer = 1800
        Me.Height = formHeight
        FormatRisks()
        _foodStamp = _presenter.AEligFoodStampsFDPIRDisplay
        ' The colon is added only to non-empty text, so a missing display value leaves the label
        ' blank rather than showing a lone ":".
        If Not String.IsNullOrEmpty(_foodStamp) Then
            lblFoodStamps.Text = _foodStamp & ":"
        Else
            lblFoodStamps.Text = _foodStamp
        End If
    End Sub

    Private Sub FormatRisks()
        ' Needs a participant with at least one risk header. Only the first header's detail list
        ' is counted.
        If _presenter.CurrentParticipant IsNot Nothing AndAlso _presenter.CurrentParticipant.cRiskHeaderList.Count > 0 Then
            Dim riskCount As Integer = _presenter.CurrentParticipant.cRiskHeaderList(0).cRiskDetList.Count
            ' "/" is floating division, and the height allows 17.5 pixels for each group of five
            ' risks. For example, 12 risks give 12/5*17.5 = 42.
            Dim riskHeight As Integer = CInt(riskCount / 5 * 17.5)
            Dim snapshot As cCertificationSnapshot = _presenter.GetCertificationSnapshot()
            ' The layout changes only when the trimmed risk text is longer than 55 characters.
            ' Shorter text keeps the designer layout.
            If snapshot IsNot Nothing AndAlso Not String.IsNullOrEmpty(snapshot.Risktrim) AndAlso snapshot.Risktrim.Length > 55 Then
                lblRiskData.Height = riskHeight
                ' With 12 risks the offset is 12*2 + 12/5 = 26.4, which CInt makes 26 pixels.
                ' Every control below the risk data moves down by that amount and the group box
                ' grows by it. Running this method twice would shift them twice.
                Dim offset As Integer = CInt(riskCount * 2 + riskCount / 5)
                lblHighRisk.Location = New Point(lblHighRisk.Location.X, lblHighRisk.Location.Y + offset)
                lblHighRiskData.Location = New Point(lblHighRiskData.Location.X, lblHighRiskData.Location.Y + offset)
                lblRiskPriority.Location = New Point(lblRiskPriority.Location.X, lblRiskPriority.Location.Y + offset)
                lblRiskPriorityData.Location = New Point(lblRiskPriorityData.Location.X, lblRiskPriorityData.Location.Y + offset)
                grpRisks.Height = grpRisks.Height + offset
                grpVoter.Location = New Point(grpVoter.Location.X, grpVoter.Location.Y + offset)
            End If
        End If
    End Sub

    Public Sub PrepareToClose() Implements ICertificationSummaryPopUp.PrepareToClose
        If bsCertificationSnapshot IsNot Nothing Then
            ' Turning off list-change events before dropping the reference stops the bound
            ' controls from refreshing while the popup tears down. Afterwards
            ' bsCertificationSnapshot is Nothing, so BindData would fail at the DataSource
            ' assignment.
            bsCertificationSnapshot.RaiseListChangedEvents = False
            bsCertificationSnapshot = Nothing
        End If
    End Sub

    Public Sub BindData() Implements ICertificationSummaryPopUp.BindData

        ' If there is no snapshot, nothing is bound and only the voter group's visibility is set.
        Dim currentSnapShot As cCertificationSnapshot = _presenter.GetCertificationSnapshot()
        If currentSnapShot IsNot Nothing Then

            bsCertificationSnapshot.DataSource = currentSnapShot
            lblMissingProofData.Text = GetMissingProof(currentSnapShot)
            If _presenter.CurrentFamilyMember IsNot Nothing Then
                ' getname builds the name from the presenter's CurrentFamilyMember.
                lblParticipantNameData.Text = getname(_presenter.CurrentFamilyMember)
            End If
            ' The age strings are cleared first, so text from an earlier bind never stays when a
            ' date is missing.
            _age = String.Empty
            _gaAge = String.Empty
            If _presenter.CurrentParticipant IsNot Nothing Then
                _ageInMonths = _presenter.CurrentParticipant.AgeInMonths
                If _presenter.CurrentParticipant.CurrentParticipantType IsNot Nothing Then
                    ' The code is trimmed and uppercased. "I" uses AgeForInfant and
                    ' ounce-precision weight, "C" uses AgeForChild, and any other code uses
                    ' AgeForAdult. The last two show weight in quarter pounds.
                    If _presenter.CurrentParticipant.CurrentParticipantType.ParticipantTypeCD.Trim().ToUpper() = "I" Then
                        If currentSnapShot.BirthDtDate.HasValue AndAlso currentSnapShot.CertificationStartDt.HasValue Then
                            _age = _presenter.CurrentParticipant.AgeForInfant(currentSnapShot.BirthDtDate.Value, currentSnapShot.CertificationStartDt.GetDateTime().Value)
                        End If
                        If currentSnapShot.WeightLBS.HasValue Then
                            lblWeightData.Text = ConvertDecimaltoFraction(True, currentSnapShot.WeightLBS.Value, True)
                        End If
                    ElseIf _presenter.CurrentParticipant.CurrentParticipantType.ParticipantTypeCD.Trim().ToUpper() = "C" Then
                        If currentSnapShot.BirthDtDate.HasValue AndAlso currentSnapShot.CertificationStartDt.HasValue Then
                            _age = CStr(_presenter.CurrentParticipant.AgeForChild(currentSnapShot.BirthDtDate.Value, currentSnapShot.CertificationStartDt.GetDateTime().Value))
                        End If
                        If currentSnapShot.WeightLBS.HasValue Then
                            lblWeightData.Text = ConvertDecimaltoFraction(True, currentSnapShot.WeightLBS.Value, False)
                        End If

                    Else
                        If currentSnapShot.BirthDtDate.HasValue AndAlso currentSnapShot.CertificationStartDt.HasValue Then
                            _age = _presenter.CurrentParticipant.AgeForAdult(currentSnapShot.BirthDtDate.Value, currentSnapShot.CertificationStartDt.GetDateTime().Value)
                        End If
                        If currentSnapShot.WeightLBS.HasValue Then
                            lblWeightData.Text = ConvertDecimaltoFraction(True, currentSnapShot.WeightLBS.Value, False)
                        End If
                    End If
                End If
                ' The gestational-age figure is computed only for an adjustment below 37 weeks,
                ' and only when both dates are present.
                If currentSnapShot.GestationalAgeAdjustmentWeek.HasValue AndAlso currentSnapShot.GestationalAgeAdjustmentWeek < (37) Then


                    If currentSnapShot.BirthDtDate.HasValue AndAlso currentSnapShot.CertificationStartDt.HasValue Then
                        _gaAge = _presenter.CurrentParticipant.GetGAAge(currentSnapShot.BirthDtDate.Value, currentSnapShot.CertificationStartDt.GetDateTime.Value, _
                                                                       currentSnapShot.GestationalAgeAdjustmentWeek.Value)
                    End If
                End If

                ' These labels are written only when a current participant exists. Otherwise they
                ' keep their previous text.
                lblCurrentAgeData.Text = _age
                lblCurrentGAAData.Text = _gaAge
            End If

            ' Lengths pass Isweight False, so they round down to eighths of an inch.
            If currentSnapShot.BirthHeightInches.HasValue Then
                lblBirthLengthData.Text = ConvertDecimaltoFraction(False, currentSnapShot.BirthHeightInches.Value, True)
            End If
            If currentSnapShot.BirthWeightLBS.HasValue Then
                lblBirthWeightData.Text = ConvertDecimaltoFraction(True, currentSnapShot.BirthWeightLBS.Value, True)
            End If
            If currentSnapShot.HeightInches.HasValue Then
                lblHeightData.Text = ConvertDecimaltoFraction(False, currentSnapShot.HeightInches.Value, True)
            End If

            ' The snapshot's type code is trimmed but not uppercased. P, B, N and C get the plain
            ' pounds caption, and every other code, or a missing one, gets pounds/ounces.
            If currentSnapShot.ParticipantTypeCd IsNot Nothing AndAlso (currentSnapShot.ParticipantTypeCd.Trim() = "P" OrElse currentSnapShot.ParticipantTypeCd.Trim() = "B" OrElse currentSnapShot.ParticipantTypeCd.Trim() = "N" OrElse currentSnapShot.ParticipantTypeCd.Trim() = "C") Then
                lblWeight.Text = "Weight (pounds):"
            Else
                lblWeight.Text = "Weight (pounds/ounces):"
            End If
        End If
        ' The group is shown only when the trimmed setting is exactly "Yes", case-sensitive.
        If _presenter.UseVoterReg.Trim() <> "Yes" Then
            grpVoter.Visible = False
        Else
            grpVoter.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Splits the decimal's text at "." and rounds the fractional digits down into a bucket.
    ''' Weights use sixteenths shown as ounces when inf is True and quarters when it is False.
    ''' Lengths use eighths. If the text has no "." the value comes back as plain text.
    ''' </summary>
    Public Function ConvertDecimaltoFraction(ByVal Isweight As Boolean, ByVal weight As Decimal, ByVal inf As Boolean) As String
        Dim wholenum As String = String.Empty
        Dim str() As String
        Dim strdec As String = String.Empty
        Dim decimalnum As Decimal = 0
        Dim stval As String = String.Empty

        If weight.ToString.IndexOf(".") >= 0 Then
            str = weight.ToString().Split("."c)
            ' A leading "0" is dropped. For example, an infant weight of 0.5 returns just "8", and
            ' -0.5 keeps only the sign and returns "- 8".
            If Not (str(0) = "0" Or str(0) = "-0") Then

                strdec = str(0)
            ElseIf str(0) = "-0" Then
                strdec = "-"
            End If
            ' The fractional digits become a decimal below 1, so "25" becomes 0.25.
            decimalnum = CDec("." + str(1))
        Else
            strdec = CType(weight, String)
        End If
        ' A zero fraction, such as 7.00, whose text keeps its scale, skips the buckets and returns
        ' "7".
        If decimalnum <> 0 Then
            If Isweight Then
                If inf Then
                    Select Case True
                        ' Each 0.0625 step is one ounce, rounded down. For example, 7.5 gives
                        ' "7-8" (7 lb 8 oz), and anything under one ounce adds no ounce part.
                        Case decimalnum < 0.0625
                            wholenum = ""
                        Case decimalnum < 0.125
                            wholenum = "1"
                        Case decimalnum < 0.1875
                            wholenum = "2"
                        Case decimalnum < 0.25
                            wholenum = "3"
                        Case decimalnum < 0.3125
                            wholenum = "4"
                        Case decimalnum < 0.375
                            wholenum = "5"
                        Case decimalnum < 0.4375
                            wholenum = "6"
                        Case decimalnum < 0.5
                            wholenum = "7"
                        Case decimalnum < 0.5625
                            wholenum = "8"
                        Case decimalnum < 0.625
                            wholenum = "9"
                        Case decimalnum < 0.6875
                            wholenum = "10"
                        Case decimalnum < 0.75
                            wholenum = "11"
                        Case decimalnum < 0.8125
                            wholenum = "12"
                        Case decimalnum < 0.875
                            wholenum = "13"
                        Case decimalnum < 0.9375
                            wholenum = "14"
                        Case decimalnum < 1.0
                            wholenum = "15"
                        Case Else
                            wholenum = String.Empty
                    End Select
                Else
                    ' Quarter-pound buckets: 7.5 gives "7-1/2" and 7.2 gives just "7".
                    Select Case True
                        Case decimalnum < 0.25
                            wholenum = ""
                        Case decimalnum < 0.5
                            wholenum = "1/4"
                        Case decimalnum < 0.75
                            wholenum = "1/2"
                        Case decimalnum < 1.0
                            wholenum = "3/4"
                        Case Else
                            wholenum = String.Empty
                    End Select
                End If
            Else
                ' Eighth-inch buckets: 30.3 gives "30-1/4" and 30.5 gives "30-2/4".
                Select Case True
                    Case decimalnum < 0.125
                        wholenum = ""
                    Case decimalnum < 0.25
                        wholenum = "1/8"
                    Case decimalnum < 0.375
                        wholenum = "1/4"
                    Case decimalnum < 0.5
                        wholenum = "3/8"
                    Case decimalnum < 0.625
                        wholenum = "2/4"
                    Case decimalnum < 0.75
                        wholenum = "5/8"
                    Case decimalnum < 0.875
                        wholenum = "3/4"
                    Case decimalnum < 1.0
                        wholenum = "7/8"
                    Case Else
                        wholenum = String.Empty
                End Select
            End If

        End If
        ' The whole part and the fraction are joined with a hyphen. A lone minus sign is joined
        ' with a space instead.
        If wholenum <> String.Empty And strdec <> String.Empty Then
            If strdec = "-" Then
                stval = strdec + " " + wholenum
            Else
                stval = strdec + "-" + wholenum
            End If

        ElseIf wholenum = String.Empty Then

            stval = strdec

        ElseIf wholenum <> String.Empty And strdec = String.Empty Then
            stval = wholenum
        End If
        Return stval
    End Function

    Private Function GetEndorsername() As String
        Return _presenter.Endorser()
    End Function

    Function getname(ByVal curfm As cFamilyMember) As String
        ' VB string concatenation treats Nothing parts as empty. An empty middle name or suffix
        ' still leaves its separating space, so the result can hold double or trailing spaces.
        Return _presenter.CurrentFamilyMember.FirstName + " " + _presenter.CurrentFamilyMember.MiddleName + " " + _presenter.CurrentFamilyMember.LastName + " " + _presenter.CurrentFamilyMember.LastNameSuffix
    End Function

End Class
