Imports System.Reflection
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface

Namespace ClinicServicesDataModule
    ''' <summary>
    ''' Base of the clinic-services screens: the family's participants with their navigator (bngPrimary), a header
    ''' showing the current participant, a navigator for the screen's own records and a modified-by footer.
    ''' </summary>
    Public Class BaseClass_ParticipantHeader_Navigator_Form
        Inherits Form

        Private ReadOnly components As New System.ComponentModel.Container()
        Private _dataModule As IClinicServicesDataModuleService

        Protected _canAdd As Boolean
        Protected _canEdit As Boolean
        Protected _canDelete As Boolean
        ''' <summary>True while a record is being edited, so changes are validated.</summary>
        Protected _enableValidate As Boolean

        Protected Friend WithEvents bsParticipant As BindingSource
        Protected Friend WithEvents bngPrimary As NavigatorUserControl
        Protected Friend WithEvents baseNavigatorUserControl As NavigatorUserControl
        Protected Friend WithEvents pnlHeader As Panel
        Protected Friend WithEvents ttpLabels As ToolTip
        Protected Friend WithEvents txtFocus As TextBox
        Protected Friend WithEvents lblCategory, lblCategoryData, lblBFDescriptionData, lblDOB, lblDOBData, lblAgeData As Label
        Protected Friend WithEvents lblGAA, lblGAAData, lblWeeksGest, lblWeeksGestData, lblWICStatus, lblWICStatusData As Label
        Protected Friend WithEvents lblCertEnd, lblCertEndData, lblLastFB, lblLastFBData, lblEDD, lblEDDData As Label
        Protected Friend WithEvents lblFMInd, lblFosterInd, lblHighRiskInd, lblSpecialNeedsInd, lblInterpreterInd As Label
        Protected Friend WithEvents lblBreastPumpInd, lblBloodWorkInd, lblMiscarriageInd As Label
        Protected Friend WithEvents lblmodifiedDate, lblModifiedUser As Label

        Public Sub New()
            ClientSize = New Size(800, 500)
            bsParticipant = New BindingSource(components) With {.DataSource = GetType(cParticipant)}
            ttpLabels = New ToolTip(components)
            bngPrimary = New NavigatorUserControl With {.Location = New Point(0, 0), .Size = New Size(800, 25), .TabStop = False,
                .NavigatorLabelText = "Participant", .NavigatorAddIsUsed = False, .NavigatorEditIsUsed = False, .NavigatorDeleteIsUsed = False}
            pnlHeader = New Panel With {.Location = New Point(0, 27), .Size = New Size(800, 68)}
            baseNavigatorUserControl = New NavigatorUserControl With {.Location = New Point(0, 98), .Size = New Size(800, 25), .TabStop = False}
            txtFocus = New TextBox With {.Location = New Point(-100, -100), .Size = New Size(10, 20), .TabStop = False}
            lblModifiedUser = New Label With {.Location = New Point(4, 480), .Size = New Size(300, 15), .UseMnemonic = False}
            lblmodifiedDate = New Label With {.Location = New Point(310, 480), .Size = New Size(200, 15), .UseMnemonic = False}

            lblCategory = HeaderLabel("Category:", 4, 4, 60)
            lblCategoryData = HeaderLabel(String.Empty, 66, 4, 100)
            lblDOB = HeaderLabel("DOB:", 170, 4, 35)
            lblDOBData = HeaderLabel(String.Empty, 207, 4, 75)
            lblAgeData = HeaderLabel(String.Empty, 284, 4, 112)
            lblWICStatus = HeaderLabel("WIC Status:", 400, 4, 68)
            lblWICStatusData = HeaderLabel(String.Empty, 470, 4, 40)
            lblCertEnd = HeaderLabel("Cert End:", 515, 4, 58)
            lblCertEndData = HeaderLabel(String.Empty, 575, 4, 75)
            lblBFDescriptionData = HeaderLabel(String.Empty, 4, 24, 162)
            lblGAA = HeaderLabel("GA Age:", 170, 24, 50)
            lblGAAData = HeaderLabel(String.Empty, 222, 24, 112)
            lblWeeksGest = HeaderLabel("Weeks Gest:", 336, 24, 70)
            lblWeeksGestData = HeaderLabel(String.Empty, 408, 24, 30)
            lblLastFB = HeaderLabel("Last FB:", 440, 24, 50)
            lblLastFBData = HeaderLabel(String.Empty, 492, 24, 75)
            lblEDD = HeaderLabel("EDD:", 570, 24, 35)
            lblEDDData = HeaderLabel(String.Empty, 607, 24, 75)
            lblFMInd = Indicator("FM", 0, "Farmers' Market Eligible")
            lblFosterInd = Indicator("F", 1, "Foster Child")
            lblHighRiskInd = Indicator("HR", 2, "High Risk")
            lblSpecialNeedsInd = Indicator("SN", 3, "Special Needs")
            lblInterpreterInd = Indicator("I", 4, "Interpreter Needed")
            lblBreastPumpInd = Indicator("BP", 5, "Breast Pump")
            lblBloodWorkInd = Indicator("BW", 6, "Blood Work")
            lblMiscarriageInd = Indicator("M", 7, "Miscarriage")

            BindHeader(lblCategoryData, "CurrentParticipantType", AddressOf FormatCategory)
            BindHeader(lblDOBData, "BirthDtDate", AddressOf FormatDate)
            BindHeader(lblWICStatusData, "CurrentWicStatusCd", Nothing)
            BindHeader(lblCertEndData, "LatestCertification", AddressOf FormatCertificationEnd)
            BindHeader(lblEDDData, "ExpectedBirthDtDate", AddressOf FormatDate)

            Controls.AddRange(New System.Windows.Forms.Control() {bngPrimary, pnlHeader, baseNavigatorUserControl, txtFocus, lblModifiedUser, lblmodifiedDate})
        End Sub

        Private Function HeaderLabel(ByVal text As String, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer) As Label
            Dim label As New Label With {.Text = text, .Location = New Point(x, y), .Size = New Size(width, 16), .UseMnemonic = False, .AutoEllipsis = True}
            pnlHeader.Controls.Add(label)
            Return label
        End Function

        Private Sub BindHeader(ByVal label As Label, ByVal member As String, ByVal format As ConvertEventHandler)
            Dim binding As New Binding("Text", bsParticipant, member, True, DataSourceUpdateMode.Never)
            If format IsNot Nothing Then AddHandler binding.Format, format
            label.DataBindings.Add(binding)
        End Sub

        ''' <summary>A boxed marker in the header's third row, shown while it applies to the participant.</summary>
        Private Function Indicator(ByVal text As String, ByVal index As Integer, ByVal toolTip As String) As Label
            Dim label As Label = HeaderLabel(text, 4 + index * 34, 46, 30)
            ttpLabels.SetToolTip(label, toolTip)
            label.BorderStyle = BorderStyle.FixedSingle
            label.TextAlign = ContentAlignment.MiddleCenter
            label.ForeColor = Color.Red
            label.Visible = False
            Return label
        End Function

        <ServiceDependency()>
        Public WriteOnly Property ClinicServiceDataModule As IClinicServicesDataModuleService
            Set(ByVal value As IClinicServicesDataModuleService)
                _dataModule = value
            End Set
        End Property

        ''' <summary>The screen's title.</summary>
        Public Property HeaderText As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Protected ReadOnly Property CurrentParticipant As cParticipant
            Get
                Return TryCast(bsParticipant.Current, cParticipant)
            End Get
        End Property

        ''' <summary>
        ''' Binds the family's participants, keeping the data module's current participant selected.
        ''' </summary>
        Protected Sub BindParticipantData()
            If _dataModule Is Nothing OrElse _dataModule.BenefitFamily Is Nothing Then Return
            Dim current As cParticipant = _dataModule.CurrentParticipant
            Dim participants As List(Of cParticipant) = _dataModule.BenefitFamily.AllParticipants
            ResetListPositions(bsParticipant, True)
            bsParticipant.DataSource = participants
            bngPrimary.DisplayMember = "FullNameFirstNameFirst"
            bngPrimary.ValueMember = "ID"
            bngPrimary.BindingSource = bsParticipant
            If current IsNot Nothing Then bsParticipant.Position = Math.Max(0, participants.FindIndex(Function(p) p.ID = current.ID))
            UpdateParticipantHeader()
        End Sub

        ''' <summary>
        ''' Shows the current participant's values again, after code changed them.
        ''' </summary>
        Protected Sub UpdateParticipantHeader()
            For Each bound As Label In {lblCategoryData, lblDOBData, lblWICStatusData, lblCertEndData, lblEDDData}
                bound.DataBindings(0).ReadValue()
            Next
            For Each computed As Label In {lblAgeData, lblGAAData, lblWeeksGestData, lblLastFBData, lblBFDescriptionData}
                computed.Text = String.Empty
            Next
            ' The family's records hold nothing for the farmers' market, special needs, interpreter, breast pump and
            ' blood work markers, so those stay hidden.
            For Each marker As Label In {lblFMInd, lblFosterInd, lblHighRiskInd, lblSpecialNeedsInd, lblInterpreterInd, lblBreastPumpInd, lblBloodWorkInd, lblMiscarriageInd}
                marker.Visible = False
            Next
            Dim p As cParticipant = CurrentParticipant
            If p Is Nothing Then Return

            Dim today As Date = Date.Today
            Dim birthWeeks As Integer? = Nothing
            If p.CurrentBirthAnthro IsNot Nothing Then birthWeeks = If(p.CurrentBirthAnthro.DiagnosedWeeksGestationNr, p.CurrentBirthAnthro.WeeksGestationNr)
            If p.BirthDtDate.HasValue Then
                Dim birth As Date = p.BirthDtDate.Value
                lblAgeData.Text = If(p.IsInfant, p.AgeForInfant(birth, today), If(p.IsChild, p.AgeForChild(birth, today) & " Months", p.AgeForAdult(birth, today)))
                ' An infant born before 37 weeks also gets the age adjusted for prematurity.
                If p.IsInfant AndAlso birthWeeks.HasValue AndAlso birthWeeks.Value < 37 Then lblGAAData.Text = p.GetGAAge(birth, today, birthWeeks.Value)
            End If
            If p.IsPregnant AndAlso p.ExpectedBirthDtDate.HasValue Then
                ' The weeks of a 40-week pregnancy that ends on the expected delivery date.
                lblWeeksGestData.Text = CStr((280 - (p.ExpectedBirthDtDate.Value - today).Days) \ 7)
            ElseIf birthWeeks.HasValue Then
                lblWeeksGestData.Text = CStr(birthWeeks.Value)
            End If
            Dim lastUse As DateTimeOffset? = If(p.LastEBTIssuance?.LastUseDt, p.CurrentFI?.LastUseDt)
            If lastUse.HasValue Then lblLastFBData.Text = lastUse.Value.ToString("MM/dd/yyyy")
            If p.IsInfant AndAlso p.CurrentInterviewInfant IsNot Nothing Then
                lblBFDescriptionData.Text = p.CurrentInterviewInfant.BFActionCd
            ElseIf p.IsChild AndAlso p.CurrentInterviewChild IsNot Nothing Then
                lblBFDescriptionData.Text = p.CurrentInterviewChild.BFActionCd
            End If
            lblFosterInd.Visible = p.IsFosterChild
            lblHighRiskInd.Visible = p.CurrentRiskHeader IsNot Nothing AndAlso p.CurrentRiskHeader.HighRiskIn
            lblMiscarriageInd.Visible = p.LatestPregnancyRecord IsNot Nothing AndAlso p.LatestPregnancyRecord.NoLiveBirthIn.GetValueOrDefault()
        End Sub

        Private Sub FormatCategory(ByVal sender As Object, ByVal e As ConvertEventArgs)
            Dim type As cParticipantType = TryCast(e.Value, cParticipantType)
            Dim code As String = If(type Is Nothing OrElse type.ParticipantTypeCD Is Nothing, String.Empty, type.ParticipantTypeCD.Trim().ToUpper())
            Select Case code
                Case "I" : e.Value = "Infant"
                Case "C" : e.Value = "Child"
                Case "P" : e.Value = "Pregnant"
                Case "B" : e.Value = "Breastfeeding"
                Case "N" : e.Value = "Postpartum"
                Case Else : e.Value = code
            End Select
        End Sub

        Private Sub FormatDate(ByVal sender As Object, ByVal e As ConvertEventArgs)
            e.Value = If(TypeOf e.Value Is Date, CDate(e.Value).ToString("MM/dd/yyyy"), String.Empty)
        End Sub

        Private Sub FormatCertificationEnd(ByVal sender As Object, ByVal e As ConvertEventArgs)
            Dim certification As cCertification = TryCast(e.Value, cCertification)
            e.Value = If(certification Is Nothing, String.Empty, certification.CertificationEndDt.ToString("MM/dd/yyyy"))
        End Sub

#Region "Hooks"
        ''' <summary>Makes the screen's fields read-only, or editable.</summary>
        Protected Overridable Sub MakeReadOnly(ByVal value As Boolean)
        End Sub

        ''' <summary>Called when another participant becomes current, after the header shows it.</summary>
        Protected Overridable Sub ParticipantHeaderCurrentChanged()
        End Sub

        ''' <summary>Called before the record navigator adds a record: the screen becomes editable and validated.</summary>
        Protected Overridable Sub OnAddNewItemClick()
            _enableValidate = True
            MakeReadOnly(False)
        End Sub

        Protected Overridable Sub OnEditItemClick()
            _enableValidate = True
            MakeReadOnly(False)
        End Sub

        ''' <summary>Called when a navigator moves on: the record left is no longer edited.</summary>
        Protected Overridable Sub OnMoveNextItemClick()
            MakeReadOnly(True)
        End Sub

        Protected Overridable Sub OnMovePreviousItemClick()
            MakeReadOnly(True)
        End Sub
#End Region

#Region "List positions"
        Private Shared ReadOnly ListPositionField As FieldInfo = GetType(CurrencyManager).GetField("listposition", BindingFlags.Instance Or BindingFlags.NonPublic)

        ''' <summary>
        ''' Mono gives a BindingSource a new list without moving its CurrencyManager's position, and its children and
        ''' ListChanged handlers read Current at that stale position before anything moves it. So before a source's
        ''' list (and with it its children's lists) is replaced, the position of each list about to be replaced is
        ''' set to 0, which is valid for any list that is not empty (Current is not read on an empty one). The
        ''' children's lists are replaced on CurrentItemChanged, which follows the parent's CurrentChanged.
        ''' </summary>
        Private Sub ResetListPositions(ByVal parent As BindingSource, ByVal includeParent As Boolean)
            For Each source As BindingSource In BindingSources()
                Dim ancestor As BindingSource = If(includeParent, source, TryCast(source.DataSource, BindingSource))
                While ancestor IsNot Nothing AndAlso ancestor IsNot parent
                    ancestor = TryCast(ancestor.DataSource, BindingSource)
                End While
                If ancestor IsNot Nothing Then ListPositionField.SetValue(source.CurrencyManager, 0)
            Next
        End Sub

        Private Shared ReadOnly PositionChangedKey As Object = GetType(BindingSource).GetField("PositionChangedEvent", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Private Shared ReadOnly EventsProperty As PropertyInfo = GetType(System.ComponentModel.Component).GetProperty("Events", BindingFlags.Instance Or BindingFlags.NonPublic)

        ''' <summary>
        ''' Mono's CurrencyManager raises PositionChanged on every reset (as ResetBindings makes) even when neither the
        ''' position nor the current record moved; .NET raises it only when the position changes. So the screen's
        ''' PositionChanged handlers (which make its fields read-only again) are called only when the position or the
        ''' current record changed.
        ''' </summary>
        Private Shared Sub RaisePositionChangedOnMovesOnly(ByVal source As BindingSource)
            Dim events As System.ComponentModel.EventHandlerList = DirectCast(EventsProperty.GetValue(source, Nothing), System.ComponentModel.EventHandlerList)
            Dim handlers As EventHandler = TryCast(events(PositionChangedKey), EventHandler)
            If handlers Is Nothing Then Return
            events.RemoveHandler(PositionChangedKey, handlers)
            Dim position As Integer = source.Position
            Dim current As Object = source.Current
            events.AddHandler(PositionChangedKey, New EventHandler(
                Sub(sender, e)
                    If source.Position = position AndAlso source.Current Is current Then Return
                    position = source.Position
                    current = source.Current
                    handlers(sender, e)
                End Sub))
        End Sub

        ''' <summary>
        ''' Mono's BindingSource.AddNew adds the new record without moving to it; .NET's makes it the current record, and
        ''' the screens go on with it as Current. So a record that AddNew adds becomes the current one.
        ''' </summary>
        Private Shared Sub MoveToAddedRecords(ByVal source As BindingSource)
            Dim adding As Boolean
            AddHandler source.AddingNew, Sub(sender, e) adding = True
            AddHandler source.ListChanged, Sub(sender, e)
                                               If Not adding OrElse e.ListChangedType <> System.ComponentModel.ListChangedType.ItemAdded Then Return
                                               adding = False
                                               source.Position = e.NewIndex
                                           End Sub
        End Sub

        Private _bindingSources As List(Of BindingSource)

        ''' <summary>The BindingSources of this form and of the screen built on it, found once.</summary>
        Private Function BindingSources() As List(Of BindingSource)
            If _bindingSources IsNot Nothing Then Return _bindingSources
            _bindingSources = New List(Of BindingSource)
            Dim type As Type = Me.GetType()
            While type IsNot GetType(Form)
                For Each field As FieldInfo In type.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    Dim source As BindingSource = TryCast(field.GetValue(Me), BindingSource)
                    If source IsNot Nothing AndAlso Not _bindingSources.Contains(source) Then _bindingSources.Add(source)
                Next
                type = type.BaseType
            End While
            Return _bindingSources
        End Function
#End Region

#Region "Events"
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            For Each source As BindingSource In BindingSources()
                AddHandler source.CurrencyManager.CurrentChanged, Sub(sender, args) ResetListPositions(source, False)
                RaisePositionChangedOnMovesOnly(source)
                MoveToAddedRecords(source)
            Next
            BindParticipantData()
            MyBase.OnLoad(e)
        End Sub

        Private Sub bsParticipant_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsParticipant.CurrentChanged
            If _dataModule IsNot Nothing AndAlso CurrentParticipant IsNot Nothing Then _dataModule.CurrentParticipant = CurrentParticipant
            UpdateParticipantHeader()
            ParticipantHeaderCurrentChanged()
        End Sub

        ''' <summary>The data module loaded the family again (as after a save): bind its new participants.</summary>
        <EventSubscription("RefreshFamily", Thread:=ThreadOption.UserInterface)>
        Public Sub OnFamilyRefreshed(ByVal sender As Object, ByVal e As EventArgs)
            BindParticipantData()
        End Sub

        Private Sub Navigators_MoveNextItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles bngPrimary.MoveNextItemClick, baseNavigatorUserControl.MoveNextItemClick
            OnMoveNextItemClick()
        End Sub

        Private Sub Navigators_MovePreviousItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles bngPrimary.MovePreviousItemClick, baseNavigatorUserControl.MovePreviousItemClick
            OnMovePreviousItemClick()
        End Sub

        Private Sub baseNavigatorUserControl_EditItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.EditItemClick
            OnEditItemClick()
        End Sub

        Private Sub baseNavigatorUserControl_AddingNew(ByVal sender As Object, ByVal e As EventArgs(Of Boolean)) Handles baseNavigatorUserControl.AddingNew
            If Not e.Data Then OnAddNewItemClick()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub
#End Region
    End Class
End Namespace
