Imports TALMEBEX.ClinicServicesDataModule

Partial Public Class Certification
    Inherits BaseClass_ParticipantHeader_Navigator_Form
    Implements ICertification


#Region "Components Initialization"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Certification))
        Me.btnCertify = New System.Windows.Forms.Button()
        Me.bsAllCertification = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnSummary = New System.Windows.Forms.Button()
        Me.btnFulfillProv = New System.Windows.Forms.Button()
        Me.btnModifyEndDate = New System.Windows.Forms.Button()
        Me.lblInitialCertDate = New System.Windows.Forms.Label()
        Me.lblInitialCertDateData = New System.Windows.Forms.Label()
        Me.lblCertEndDateData = New System.Windows.Forms.Label()
        Me.lblCertificationEndDate = New System.Windows.Forms.Label()
        Me.lblModifiedCED = New System.Windows.Forms.Label()
        Me.lblApplicationTypeData = New System.Windows.Forms.Label()
        Me.lblApplicationType = New System.Windows.Forms.Label()
        Me.lblEligEndDateData = New System.Windows.Forms.Label()
        Me.lblEligEndDate = New System.Windows.Forms.Label()
        Me.lblNavTermination = New System.Windows.Forms.ToolStripLabel()
        Me.cboNavTermDate = New System.Windows.Forms.ToolStripComboBox()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorEditItem = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpTermination = New System.Windows.Forms.GroupBox()
        Me.cboTerminationReason = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.bsCertTerm = New System.Windows.Forms.BindingSource(Me.components)
        Me.navTermination = New TALMEBEX.Infrastructure.Control.NavigatorUserControl()
        Me.lblTerminationstaffmemberdata = New System.Windows.Forms.Label()
        Me.grpReinstate = New System.Windows.Forms.GroupBox()
        Me.dtmReinstateDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblReinstateStaffMemberData = New System.Windows.Forms.Label()
        Me.lblReinstateStaffMember = New System.Windows.Forms.Label()
        Me.cboReinstateReason = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.lblReinstateReason = New System.Windows.Forms.Label()
        Me.lblReinstateDate = New System.Windows.Forms.Label()
        Me.lblTerminationStaffMember = New System.Windows.Forms.Label()
        Me.lblTerminationReason = New System.Windows.Forms.Label()
        Me.dtmTerminationEffectiveDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblTerminationEffectiveDate = New System.Windows.Forms.Label()
        Me.btnReinstate = New System.Windows.Forms.Button()
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblCertCategoryData = New System.Windows.Forms.Label()
        Me.lblCertCategory = New System.Windows.Forms.Label()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.dtmModifiedCertEndDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        CType(Me.bsAllCertification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTermination.SuspendLayout()
        CType(Me.bsCertTerm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReinstate.SuspendLayout()
        Me.SuspendLayout()
        '
        'extbase
        '
        Me.extbase.SetNeverResize(Me.lblCategory, False)
        Me.extbase.SetRequired(Me.lblCategory, False)
        Me.extbase.SetNeverResize(Me.lblCategoryData, False)
        Me.extbase.SetRequired(Me.lblCategoryData, False)
        Me.extbase.SetNeverResize(Me.lblBFDescriptionData, False)
        Me.extbase.SetRequired(Me.lblBFDescriptionData, False)
        Me.extbase.SetNeverResize(Me.lblFMInd, False)
        Me.extbase.SetRequired(Me.lblFMInd, False)
        Me.ttpLabels.SetToolTip(Me.lblFMInd, "Farmers' Market Eligible")
        Me.extbase.SetNeverResize(Me.lblFosterInd, False)
        Me.extbase.SetRequired(Me.lblFosterInd, False)
        Me.ttpLabels.SetToolTip(Me.lblFosterInd, "Foster Child")
        Me.extbase.SetNeverResize(Me.lblHighRiskInd, False)
        Me.extbase.SetRequired(Me.lblHighRiskInd, False)
        Me.ttpLabels.SetToolTip(Me.lblHighRiskInd, "High Risk")
        Me.extbase.SetNeverResize(Me.lblSpecialNeedsInd, False)
        Me.extbase.SetRequired(Me.lblSpecialNeedsInd, False)
        Me.ttpLabels.SetToolTip(Me.lblSpecialNeedsInd, "Special Needs")
        Me.extbase.SetNeverResize(Me.lblInterpreterInd, False)
        Me.extbase.SetRequired(Me.lblInterpreterInd, False)
        Me.ttpLabels.SetToolTip(Me.lblInterpreterInd, "Interpreter Needed")
        Me.extbase.SetNeverResize(Me.lblBreastPumpInd, False)
        Me.extbase.SetRequired(Me.lblBreastPumpInd, False)
        Me.extbase.SetNeverResize(Me.lblBloodWorkInd, False)
        Me.extbase.SetRequired(Me.lblBloodWorkInd, False)
        Me.extbase.SetNeverResize(Me.lblMiscarriageInd, False)
        Me.extbase.SetRequired(Me.lblMiscarriageInd, False)
        Me.ttpLabels.SetToolTip(Me.lblMiscarriageInd, "Miscarriage")
        Me.extbase.SetNeverResize(Me.lblDOB, False)
        Me.extbase.SetRequired(Me.lblDOB, False)
        Me.extbase.SetNeverResize(Me.lblDOBData, False)
        Me.extbase.SetRequired(Me.lblDOBData, False)
        Me.extbase.SetNeverResize(Me.lblGAA, False)
        Me.extbase.SetRequired(Me.lblGAA, False)
        Me.extbase.SetNeverResize(Me.lblGAAData, False)
        Me.extbase.SetRequired(Me.lblGAAData, False)
        Me.extbase.SetNeverResize(Me.lblWeeksGest, False)
        Me.extbase.SetRequired(Me.lblWeeksGest, False)
        Me.extbase.SetNeverResize(Me.lblWeeksGestData, False)
        Me.extbase.SetRequired(Me.lblWeeksGestData, False)
        Me.extbase.SetNeverResize(Me.lblWICStatus, False)
        Me.extbase.SetRequired(Me.lblWICStatus, False)
        Me.extbase.SetNeverResize(Me.lblWICStatusData, False)
        Me.extbase.SetRequired(Me.lblWICStatusData, False)
        Me.extbase.SetNeverResize(Me.lblCertEnd, False)
        Me.extbase.SetRequired(Me.lblCertEnd, False)
        Me.extbase.SetNeverResize(Me.lblCertEndData, False)
        Me.extbase.SetRequired(Me.lblCertEndData, False)
        Me.extbase.SetNeverResize(Me.lblLastFB, False)
        Me.extbase.SetRequired(Me.lblLastFB, False)
        Me.extbase.SetNeverResize(Me.lblLastFBData, False)
        Me.extbase.SetRequired(Me.lblLastFBData, False)
        Me.extbase.SetNeverResize(Me.lblEDD, False)
        Me.extbase.SetRequired(Me.lblEDD, False)
        Me.extbase.SetNeverResize(Me.lblAgeData, False)
        Me.extbase.SetRequired(Me.lblAgeData, False)
        Me.extbase.SetNeverResize(Me.lblEDDData, False)
        Me.extbase.SetRequired(Me.lblEDDData, False)
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Certification Dates"
        '
        'lblmodifiedDate
        '
        Me.extbase.SetNeverResize(Me.lblmodifiedDate, False)
        Me.extbase.SetRequired(Me.lblmodifiedDate, False)
        '
        'lblModifiedUser
        '
        Me.extbase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extbase.SetRequired(Me.lblModifiedUser, False)
        '
        'txtFocus
        '
        Me.extbase.SetCanBeNegative(Me.txtFocus, False)
        Me.extbase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extbase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.String)
        '
        'btnCertify
        '
        Me.btnCertify.Location = New System.Drawing.Point(19, 134)
        Me.btnCertify.Name = "btnCertify"
        Me.btnCertify.Size = New System.Drawing.Size(75, 23)
        Me.btnCertify.TabIndex = 6
        Me.btnCertify.Text = "Certif&y"
        Me.btnCertify.UseVisualStyleBackColor = True
        '
        'bsAllCertification
        '
        Me.bsAllCertification.DataMember = "SortedCertificationList"
        Me.bsAllCertification.DataSource = Me.bsParticipant
        '
        'btnSummary
        '
        Me.btnSummary.Location = New System.Drawing.Point(19, 159)
        Me.btnSummary.Name = "btnSummary"
        Me.btnSummary.Size = New System.Drawing.Size(75, 23)
        Me.btnSummary.TabIndex = 7
        Me.btnSummary.Text = "S&ummary"
        Me.btnSummary.UseVisualStyleBackColor = True
        '
        'btnFulfillProv
        '
        Me.btnFulfillProv.Location = New System.Drawing.Point(19, 185)
        Me.btnFulfillProv.Name = "btnFulfillProv"
        Me.btnFulfillProv.Size = New System.Drawing.Size(75, 23)
        Me.btnFulfillProv.TabIndex = 9
        Me.btnFulfillProv.Text = "Fu&lfill Prov"
        Me.btnFulfillProv.UseVisualStyleBackColor = True
        '
        'btnModifyEndDate
        '
        Me.btnModifyEndDate.Location = New System.Drawing.Point(19, 210)
        Me.btnModifyEndDate.Name = "btnModifyEndDate"
        Me.btnModifyEndDate.Size = New System.Drawing.Size(75, 34)
        Me.btnModifyEndDate.TabIndex = 10
        Me.btnModifyEndDate.Text = "&Modify Cert End Date"
        Me.btnModifyEndDate.UseVisualStyleBackColor = True
        '
        'lblInitialCertDate
        '
        Me.lblInitialCertDate.AutoSize = True
        Me.lblInitialCertDate.Location = New System.Drawing.Point(516, 133)
        Me.lblInitialCertDate.Name = "lblInitialCertDate"
        Me.extbase.SetNeverResize(Me.lblInitialCertDate, False)
        Me.extbase.SetRequired(Me.lblInitialCertDate, False)
        Me.lblInitialCertDate.Size = New System.Drawing.Size(124, 13)
        Me.lblInitialCertDate.TabIndex = 8
        Me.lblInitialCertDate.Text = "Initial Certification Date:"
        Me.lblInitialCertDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInitialCertDate.UseMnemonic = False
        '
        'lblInitialCertDateData
        '
        Me.lblInitialCertDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsParticipant, "InitialCertificationStartDate", True))
        Me.lblInitialCertDateData.Location = New System.Drawing.Point(647, 132)
        Me.lblInitialCertDateData.Name = "lblInitialCertDateData"
        Me.extbase.SetNeverResize(Me.lblInitialCertDateData, False)
        Me.extbase.SetRequired(Me.lblInitialCertDateData, False)
        Me.lblInitialCertDateData.Size = New System.Drawing.Size(103, 14)
        Me.lblInitialCertDateData.TabIndex = 9
        Me.lblInitialCertDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblInitialCertDateData.UseMnemonic = False
        '
        'lblCertEndDateData
        '
        Me.lblCertEndDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsAllCertification, "CertificationEndDt", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, "", "MM/dd/yyyy"))
        Me.lblCertEndDateData.Location = New System.Drawing.Point(324, 134)
        Me.lblCertEndDateData.Name = "lblCertEndDateData"
        Me.extbase.SetNeverResize(Me.lblCertEndDateData, False)
        Me.extbase.SetRequired(Me.lblCertEndDateData, False)
        Me.lblCertEndDateData.Size = New System.Drawing.Size(103, 13)
        Me.lblCertEndDateData.TabIndex = 11
        Me.lblCertEndDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCertEndDateData.UseMnemonic = False
        '
        'lblCertificationEndDate
        '
        Me.lblCertificationEndDate.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblCertificationEndDate.AutoSize = True
        Me.lblCertificationEndDate.Location = New System.Drawing.Point(202, 134)
        Me.lblCertificationEndDate.Name = "lblCertificationEndDate"
        Me.extbase.SetNeverResize(Me.lblCertificationEndDate, False)
        Me.extbase.SetRequired(Me.lblCertificationEndDate, False)
        Me.lblCertificationEndDate.Size = New System.Drawing.Size(116, 13)
        Me.lblCertificationEndDate.TabIndex = 10
        Me.lblCertificationEndDate.Text = "Certification End Date:"
        Me.lblCertificationEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCertificationEndDate.UseMnemonic = False
        '
        'lblModifiedCED
        '
        Me.lblModifiedCED.AutoSize = True
        Me.lblModifiedCED.Location = New System.Drawing.Point(566, 159)
        Me.lblModifiedCED.Name = "lblModifiedCED"
        Me.extbase.SetNeverResize(Me.lblModifiedCED, False)
        Me.extbase.SetRequired(Me.lblModifiedCED, False)
        Me.lblModifiedCED.Size = New System.Drawing.Size(74, 13)
        Me.lblModifiedCED.TabIndex = 12
        Me.lblModifiedCED.Text = "Modified CED:"
        Me.lblModifiedCED.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblModifiedCED.UseMnemonic = False
        '
        'lblApplicationTypeData
        '
        Me.lblApplicationTypeData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsAllCertification, "ApplicationType", True))
        Me.lblApplicationTypeData.Location = New System.Drawing.Point(324, 159)
        Me.lblApplicationTypeData.Name = "lblApplicationTypeData"
        Me.extbase.SetNeverResize(Me.lblApplicationTypeData, False)
        Me.extbase.SetRequired(Me.lblApplicationTypeData, False)
        Me.lblApplicationTypeData.Size = New System.Drawing.Size(103, 13)
        Me.lblApplicationTypeData.TabIndex = 15
        Me.lblApplicationTypeData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblApplicationTypeData.UseMnemonic = False
        '
        'lblApplicationType
        '
        Me.lblApplicationType.AutoSize = True
        Me.lblApplicationType.Location = New System.Drawing.Point(228, 159)
        Me.lblApplicationType.Name = "lblApplicationType"
        Me.extbase.SetNeverResize(Me.lblApplicationType, False)
        Me.extbase.SetRequired(Me.lblApplicationType, False)
        Me.lblApplicationType.Size = New System.Drawing.Size(90, 13)
        Me.lblApplicationType.TabIndex = 14
        Me.lblApplicationType.Text = "Application Type:"
        Me.lblApplicationType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblApplicationType.UseMnemonic = False
        '
        'lblEligEndDateData
        '
        Me.lblEligEndDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsAllCertification, "CategoricalEligibilityEndDtstring", True))
        Me.lblEligEndDateData.Location = New System.Drawing.Point(324, 184)
        Me.lblEligEndDateData.Name = "lblEligEndDateData"
        Me.extbase.SetNeverResize(Me.lblEligEndDateData, False)
        Me.extbase.SetRequired(Me.lblEligEndDateData, False)
        Me.lblEligEndDateData.Size = New System.Drawing.Size(103, 13)
        Me.lblEligEndDateData.TabIndex = 17
        Me.lblEligEndDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEligEndDateData.UseMnemonic = False
        '
        'lblEligEndDate
        '
        Me.lblEligEndDate.AutoSize = True
        Me.lblEligEndDate.Location = New System.Drawing.Point(187, 184)
        Me.lblEligEndDate.Name = "lblEligEndDate"
        Me.extbase.SetNeverResize(Me.lblEligEndDate, False)
        Me.extbase.SetRequired(Me.lblEligEndDate, False)
        Me.lblEligEndDate.Size = New System.Drawing.Size(131, 13)
        Me.lblEligEndDate.TabIndex = 16
        Me.lblEligEndDate.Text = "Categorical Elig End Date:"
        Me.lblEligEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEligEndDate.UseMnemonic = False
        '
        'lblNavTermination
        '
        Me.lblNavTermination.Name = "lblNavTermination"
        Me.lblNavTermination.Size = New System.Drawing.Size(23, 23)
        '
        'cboNavTermDate
        '
        Me.cboNavTermDate.Name = "cboNavTermDate"
        Me.cboNavTermDate.Size = New System.Drawing.Size(120, 23)
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Current position"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(36, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(48, 22)
        Me.BindingNavigatorAddNewItem.Text = "New"
        '
        'BindingNavigatorEditItem
        '
        Me.BindingNavigatorEditItem.Image = CType(resources.GetObject("BindingNavigatorEditItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorEditItem.Name = "BindingNavigatorEditItem"
        Me.BindingNavigatorEditItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorEditItem.Size = New System.Drawing.Size(45, 22)
        Me.BindingNavigatorEditItem.Text = "Edi&t"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.extbase.SetNeverResize(Me.Label1, False)
        Me.extbase.SetRequired(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 410
        Me.Label1.Text = "Label1"
        Me.Label1.UseMnemonic = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.extbase.SetNeverResize(Me.Label2, False)
        Me.extbase.SetRequired(Me.Label2, False)
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 411
        Me.Label2.Text = "Label2"
        Me.Label2.UseMnemonic = False
        '
        'grpTermination
        '
        Me.grpTermination.Controls.Add(Me.cboTerminationReason)
        Me.grpTermination.Controls.Add(Me.navTermination)
        Me.grpTermination.Controls.Add(Me.lblTerminationstaffmemberdata)
        Me.grpTermination.Controls.Add(Me.grpReinstate)
        Me.grpTermination.Controls.Add(Me.lblTerminationStaffMember)
        Me.grpTermination.Controls.Add(Me.lblTerminationReason)
        Me.grpTermination.Controls.Add(Me.dtmTerminationEffectiveDate)
        Me.grpTermination.Controls.Add(Me.lblTerminationEffectiveDate)
        Me.grpTermination.Controls.Add(Me.btnReinstate)
        Me.grpTermination.ForeColor = System.Drawing.Color.Blue
        Me.grpTermination.Location = New System.Drawing.Point(122, 202)
        Me.grpTermination.Name = "grpTermination"
        Me.grpTermination.Size = New System.Drawing.Size(651, 229)
        Me.grpTermination.TabIndex = 412
        Me.grpTermination.TabStop = False
        Me.grpTermination.Text = "Termination"
        '
        'cboTerminationReason
        '
        Me.cboTerminationReason.AllowNull = False
        Me.cboTerminationReason.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsCertTerm, "CertTermReasonCd", True))
        Me.cboTerminationReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTerminationReason.FormattingEnabled = True
        Me.cboTerminationReason.Location = New System.Drawing.Point(290, 51)
        Me.cboTerminationReason.MyActiveList = Nothing
        Me.cboTerminationReason.MyList = Nothing
        Me.cboTerminationReason.Name = "cboTerminationReason"
        Me.cboTerminationReason.ReadOnly = False
        Me.cboTerminationReason.Size = New System.Drawing.Size(287, 21)
        Me.cboTerminationReason.TabIndex = 1
        Me.cboTerminationReason.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'bsCertTerm
        '
        Me.bsCertTerm.AllowNew = True
        Me.bsCertTerm.DataSource = Me.bsAllCertification
        Me.bsCertTerm.DataMember = "cCertificationTerminationList"
        '
        'navTermination
        '
        Me.navTermination.AnyError = False
        Me.navTermination.BindingSource = Nothing
        Me.navTermination.CurrentlyAdding = False
        Me.navTermination.CurrentlyEditing = False
        Me.navTermination.DateValue = New Date(CType(0, Long))
        Me.navTermination.DisplayMember = ""
        Me.navTermination.ForeColor = System.Drawing.SystemColors.ControlText
        Me.navTermination.Location = New System.Drawing.Point(0, 13)
        Me.navTermination.MychildNavigator = Nothing
        Me.navTermination.MyParentNavigator = Nothing
        Me.navTermination.Name = "navTermination"
        Me.navTermination.NavigatorAddIsEnabled = True
        Me.navTermination.NavigatorAddIsUsed = True
        Me.navTermination.NavigatorDeleteIsEnabled = True
        Me.navTermination.NavigatorDeleteIsUsed = True
        Me.navTermination.NavigatorEditIsEnabled = True
        Me.navTermination.NavigatorEditIsUsed = True
        Me.navTermination.NavigatorLabelText = "Record Date"
        Me.navTermination.PenEnabled = False
        Me.navTermination.PenVisible = False
        Me.navTermination.Size = New System.Drawing.Size(647, 25)
        Me.navTermination.TabIndex = 29
        Me.navTermination.TabStop = False
        Me.navTermination.UseDateTimeOffset = False
        Me.navTermination.ValueMember = ""
        '
        'lblTerminationstaffmemberdata
        '
        Me.lblTerminationstaffmemberdata.AutoEllipsis = True
        Me.lblTerminationstaffmemberdata.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertTerm, "InsertStaff", True))
        Me.lblTerminationstaffmemberdata.ForeColor = System.Drawing.Color.Black
        Me.lblTerminationstaffmemberdata.Location = New System.Drawing.Point(293, 108)
        Me.lblTerminationstaffmemberdata.MinimumSize = New System.Drawing.Size(100, 13)
        Me.lblTerminationstaffmemberdata.Name = "lblTerminationstaffmemberdata"
        Me.extbase.SetNeverResize(Me.lblTerminationstaffmemberdata, False)
        Me.extbase.SetRequired(Me.lblTerminationstaffmemberdata, False)
        Me.lblTerminationstaffmemberdata.Size = New System.Drawing.Size(345, 13)
        Me.lblTerminationstaffmemberdata.TabIndex = 28
        Me.lblTerminationstaffmemberdata.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTerminationstaffmemberdata.UseMnemonic = False
        '
        'grpReinstate
        '
        Me.grpReinstate.Controls.Add(Me.dtmReinstateDate)
        Me.grpReinstate.Controls.Add(Me.lblReinstateStaffMemberData)
        Me.grpReinstate.Controls.Add(Me.lblReinstateStaffMember)
        Me.grpReinstate.Controls.Add(Me.cboReinstateReason)
        Me.grpReinstate.Controls.Add(Me.lblReinstateReason)
        Me.grpReinstate.Controls.Add(Me.lblReinstateDate)
        Me.grpReinstate.ForeColor = System.Drawing.Color.Blue
        Me.grpReinstate.Location = New System.Drawing.Point(187, 131)
        Me.grpReinstate.Name = "grpReinstate"
        Me.grpReinstate.Size = New System.Drawing.Size(451, 91)
        Me.grpReinstate.TabIndex = 27
        Me.grpReinstate.TabStop = False
        Me.grpReinstate.Text = "Reinstate"
        '
        'dtmReinstateDate
        '
        Me.dtmReinstateDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.DateTimeOffset
        Me.dtmReinstateDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmReinstateDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmReinstateDate.CanBeNull = True
        Me.dtmReinstateDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmReinstateDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableOffset", Me.bsCertTerm, "ReinstateDt", True))
        Me.dtmReinstateDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmReinstateDate.DateOnly = New Date(CType(0, Long))
        Me.dtmReinstateDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Date_and_Time
        Me.dtmReinstateDate.IncompleteDate = False
        Me.dtmReinstateDate.Location = New System.Drawing.Point(103, 17)
        Me.dtmReinstateDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmReinstateDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmReinstateDate.Name = "dtmReinstateDate"
        Me.dtmReinstateDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmReinstateDate.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-06:00:00"))
        Me.dtmReinstateDate.ReadOnly = False
        Me.dtmReinstateDate.Size = New System.Drawing.Size(100, 20)
        Me.dtmReinstateDate.SuppressValidation = True
        Me.dtmReinstateDate.TabIndex = 4
        Me.dtmReinstateDate.UseTime = True
        Me.dtmReinstateDate.UseUTC = False
        Me.dtmReinstateDate.UsingShortDate = False
        Me.dtmReinstateDate.Value = New Date(CType(0, Long))
        '
        'lblReinstateStaffMemberData
        '
        Me.lblReinstateStaffMemberData.AutoEllipsis = True
        Me.lblReinstateStaffMemberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertTerm, "ReinstateInsertStaff", True))
        Me.lblReinstateStaffMemberData.ForeColor = System.Drawing.Color.Black
        Me.lblReinstateStaffMemberData.Location = New System.Drawing.Point(106, 72)
        Me.lblReinstateStaffMemberData.Name = "lblReinstateStaffMemberData"
        Me.extbase.SetNeverResize(Me.lblReinstateStaffMemberData, False)
        Me.extbase.SetRequired(Me.lblReinstateStaffMemberData, False)
        Me.lblReinstateStaffMemberData.Size = New System.Drawing.Size(339, 13)
        Me.lblReinstateStaffMemberData.TabIndex = 13
        Me.lblReinstateStaffMemberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblReinstateStaffMemberData.UseMnemonic = False
        '
        'lblReinstateStaffMember
        '
        Me.lblReinstateStaffMember.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReinstateStaffMember.Location = New System.Drawing.Point(23, 72)
        Me.lblReinstateStaffMember.Name = "lblReinstateStaffMember"
        Me.extbase.SetNeverResize(Me.lblReinstateStaffMember, False)
        Me.extbase.SetRequired(Me.lblReinstateStaffMember, False)
        Me.lblReinstateStaffMember.Size = New System.Drawing.Size(76, 13)
        Me.lblReinstateStaffMember.TabIndex = 12
        Me.lblReinstateStaffMember.Text = "Staff Member:"
        Me.lblReinstateStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReinstateStaffMember.UseMnemonic = False
        '
        'cboReinstateReason
        '
        Me.cboReinstateReason.AllowNull = False
        Me.cboReinstateReason.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsCertTerm, "ReinstateReasonCd", True))
        Me.cboReinstateReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReinstateReason.FormattingEnabled = True
        Me.cboReinstateReason.Location = New System.Drawing.Point(103, 43)
        Me.cboReinstateReason.MyActiveList = Nothing
        Me.cboReinstateReason.MyList = Nothing
        Me.cboReinstateReason.Name = "cboReinstateReason"
        Me.cboReinstateReason.ReadOnly = False
        Me.cboReinstateReason.Size = New System.Drawing.Size(194, 21)
        Me.cboReinstateReason.TabIndex = 5
        Me.cboReinstateReason.Type = TALMEBEX.Infrastructure.Control.AcceptedType.String
        '
        'lblReinstateReason
        '
        Me.lblReinstateReason.ForeColor = System.Drawing.Color.Red
        Me.lblReinstateReason.Location = New System.Drawing.Point(23, 46)
        Me.lblReinstateReason.Name = "lblReinstateReason"
        Me.extbase.SetNeverResize(Me.lblReinstateReason, False)
        Me.extbase.SetRequired(Me.lblReinstateReason, True)
        Me.lblReinstateReason.Size = New System.Drawing.Size(76, 13)
        Me.lblReinstateReason.TabIndex = 10
        Me.lblReinstateReason.Text = "*Reason"
        Me.lblReinstateReason.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReinstateReason.UseMnemonic = False
        '
        'lblReinstateDate
        '
        Me.lblReinstateDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReinstateDate.Location = New System.Drawing.Point(23, 22)
        Me.lblReinstateDate.Name = "lblReinstateDate"
        Me.extbase.SetNeverResize(Me.lblReinstateDate, False)
        Me.extbase.SetRequired(Me.lblReinstateDate, False)
        Me.lblReinstateDate.Size = New System.Drawing.Size(76, 13)
        Me.lblReinstateDate.TabIndex = 8
        Me.lblReinstateDate.Text = "Date"
        Me.lblReinstateDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReinstateDate.UseMnemonic = False
        '
        'lblTerminationStaffMember
        '
        Me.lblTerminationStaffMember.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTerminationStaffMember.Location = New System.Drawing.Point(164, 108)
        Me.lblTerminationStaffMember.Name = "lblTerminationStaffMember"
        Me.extbase.SetNeverResize(Me.lblTerminationStaffMember, False)
        Me.extbase.SetRequired(Me.lblTerminationStaffMember, False)
        Me.lblTerminationStaffMember.Size = New System.Drawing.Size(123, 13)
        Me.lblTerminationStaffMember.TabIndex = 25
        Me.lblTerminationStaffMember.Text = "Staff Member:"
        Me.lblTerminationStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTerminationStaffMember.UseMnemonic = False
        '
        'lblTerminationReason
        '
        Me.lblTerminationReason.ForeColor = System.Drawing.Color.Red
        Me.lblTerminationReason.Location = New System.Drawing.Point(164, 54)
        Me.lblTerminationReason.Name = "lblTerminationReason"
        Me.extbase.SetNeverResize(Me.lblTerminationReason, False)
        Me.extbase.SetRequired(Me.lblTerminationReason, True)
        Me.lblTerminationReason.Size = New System.Drawing.Size(123, 13)
        Me.lblTerminationReason.TabIndex = 23
        Me.lblTerminationReason.Text = "*Termination Reason"
        Me.lblTerminationReason.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTerminationReason.UseMnemonic = False
        '
        'dtmTerminationEffectiveDate
        '
        Me.dtmTerminationEffectiveDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.DateTimeOffset
        Me.dtmTerminationEffectiveDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmTerminationEffectiveDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmTerminationEffectiveDate.CanBeNull = False
        Me.dtmTerminationEffectiveDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmTerminationEffectiveDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Offset", Me.bsCertTerm, "EffectiveDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmTerminationEffectiveDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmTerminationEffectiveDate.DateOnly = New Date(2007, 12, 4, 0, 0, 0, 0)
        Me.dtmTerminationEffectiveDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Date_Only
        Me.dtmTerminationEffectiveDate.IncompleteDate = False
        Me.dtmTerminationEffectiveDate.Location = New System.Drawing.Point(290, 78)
        Me.dtmTerminationEffectiveDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmTerminationEffectiveDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmTerminationEffectiveDate.Name = "dtmTerminationEffectiveDate"
        Me.dtmTerminationEffectiveDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmTerminationEffectiveDate.Offset = New System.DateTimeOffset(2007, 12, 4, 17, 52, 18, 0, System.TimeSpan.Parse("-06:00:00"))
        Me.dtmTerminationEffectiveDate.ReadOnly = False
        Me.dtmTerminationEffectiveDate.Size = New System.Drawing.Size(100, 20)
        Me.dtmTerminationEffectiveDate.SuppressValidation = False
        Me.dtmTerminationEffectiveDate.TabIndex = 2
        Me.dtmTerminationEffectiveDate.UseTime = True
        Me.dtmTerminationEffectiveDate.UseUTC = False
        Me.dtmTerminationEffectiveDate.UsingShortDate = False
        Me.dtmTerminationEffectiveDate.Value = New Date(2007, 12, 4, 17, 52, 18, 0)
        '
        'lblTerminationEffectiveDate
        '
        Me.lblTerminationEffectiveDate.ForeColor = System.Drawing.Color.Red
        Me.lblTerminationEffectiveDate.Location = New System.Drawing.Point(164, 82)
        Me.lblTerminationEffectiveDate.Name = "lblTerminationEffectiveDate"
        Me.extbase.SetNeverResize(Me.lblTerminationEffectiveDate, False)
        Me.extbase.SetRequired(Me.lblTerminationEffectiveDate, True)
        Me.lblTerminationEffectiveDate.Size = New System.Drawing.Size(123, 13)
        Me.lblTerminationEffectiveDate.TabIndex = 21
        Me.lblTerminationEffectiveDate.Text = "*Effective Date"
        Me.lblTerminationEffectiveDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTerminationEffectiveDate.UseMnemonic = False
        '
        'btnReinstate
        '
        Me.btnReinstate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReinstate.Location = New System.Drawing.Point(95, 143)
        Me.btnReinstate.Name = "btnReinstate"
        Me.btnReinstate.Size = New System.Drawing.Size(75, 23)
        Me.btnReinstate.TabIndex = 3
        Me.btnReinstate.Text = "Reinstate"
        Me.btnReinstate.UseVisualStyleBackColor = True
        '
        'lblCertCategoryData
        '
        Me.lblCertCategoryData.Location = New System.Drawing.Point(647, 183)
        Me.lblCertCategoryData.Name = "lblCertCategoryData"
        Me.extbase.SetNeverResize(Me.lblCertCategoryData, False)
        Me.extbase.SetRequired(Me.lblCertCategoryData, False)
        Me.lblCertCategoryData.Size = New System.Drawing.Size(103, 14)
        Me.lblCertCategoryData.TabIndex = 414
        Me.lblCertCategoryData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCertCategoryData.UseMnemonic = False
        '
        'lblCertCategory
        '
        Me.lblCertCategory.AutoSize = True
        Me.lblCertCategory.Location = New System.Drawing.Point(523, 184)
        Me.lblCertCategory.Name = "lblCertCategory"
        Me.extbase.SetNeverResize(Me.lblCertCategory, False)
        Me.extbase.SetRequired(Me.lblCertCategory, False)
        Me.lblCertCategory.Size = New System.Drawing.Size(117, 13)
        Me.lblCertCategory.TabIndex = 413
        Me.lblCertCategory.Text = "Certification Category:"
        Me.lblCertCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCertCategory.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'dtmModifiedCertEndDate
        '
        Me.dtmModifiedCertEndDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.DateTimeOffset
        Me.dtmModifiedCertEndDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmModifiedCertEndDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmModifiedCertEndDate.CanBeNull = False
        Me.dtmModifiedCertEndDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmModifiedCertEndDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Offset", Me.bsAllCertification, "ModifyCertificationEndDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmModifiedCertEndDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmModifiedCertEndDate.DateOnly = New Date(2009, 1, 29, 0, 0, 0, 0)
        Me.dtmModifiedCertEndDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Date_Only
        Me.dtmModifiedCertEndDate.IncompleteDate = False
        Me.dtmModifiedCertEndDate.Location = New System.Drawing.Point(647, 153)
        Me.dtmModifiedCertEndDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmModifiedCertEndDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmModifiedCertEndDate.Name = "dtmModifiedCertEndDate"
        Me.dtmModifiedCertEndDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmModifiedCertEndDate.Offset = New System.DateTimeOffset(2009, 1, 29, 17, 52, 18, 0, System.TimeSpan.Parse("-06:00:00"))
        Me.dtmModifiedCertEndDate.ReadOnly = False
        Me.dtmModifiedCertEndDate.Size = New System.Drawing.Size(100, 20)
        Me.dtmModifiedCertEndDate.SuppressValidation = False
        Me.dtmModifiedCertEndDate.TabIndex = 0
        Me.dtmModifiedCertEndDate.UseTime = False
        Me.dtmModifiedCertEndDate.UseUTC = False
        Me.dtmModifiedCertEndDate.UsingShortDate = False
        Me.dtmModifiedCertEndDate.Value = New Date(2009, 1, 29, 17, 52, 18, 0)
        '
        'Certification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblCertCategoryData)
        Me.Controls.Add(Me.lblCertCategory)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblEligEndDateData)
        Me.Controls.Add(Me.lblEligEndDate)
        Me.Controls.Add(Me.lblApplicationTypeData)
        Me.Controls.Add(Me.lblApplicationType)
        Me.Controls.Add(Me.lblCertEndDateData)
        Me.Controls.Add(Me.lblCertificationEndDate)
        Me.Controls.Add(Me.lblInitialCertDateData)
        Me.Controls.Add(Me.btnCertify)
        Me.Controls.Add(Me.grpTermination)
        Me.Controls.Add(Me.btnSummary)
        Me.Controls.Add(Me.lblInitialCertDate)
        Me.Controls.Add(Me.dtmModifiedCertEndDate)
        Me.Controls.Add(Me.btnFulfillProv)
        Me.Controls.Add(Me.btnModifyEndDate)
        Me.Controls.Add(Me.lblModifiedCED)
        Me.HeaderText = "Certification"
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Certification_Termination_Panels/Certification_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Certification"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.lblModifiedCED, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.btnModifyEndDate, 0)
        Me.Controls.SetChildIndex(Me.btnFulfillProv, 0)
        Me.Controls.SetChildIndex(Me.dtmModifiedCertEndDate, 0)
        Me.Controls.SetChildIndex(Me.lblInitialCertDate, 0)
        Me.Controls.SetChildIndex(Me.btnSummary, 0)
        Me.Controls.SetChildIndex(Me.grpTermination, 0)
        Me.Controls.SetChildIndex(Me.btnCertify, 0)
        Me.Controls.SetChildIndex(Me.lblInitialCertDateData, 0)
        Me.Controls.SetChildIndex(Me.lblCertificationEndDate, 0)
        Me.Controls.SetChildIndex(Me.lblCertEndDateData, 0)
        Me.Controls.SetChildIndex(Me.lblApplicationType, 0)
        Me.Controls.SetChildIndex(Me.lblApplicationTypeData, 0)
        Me.Controls.SetChildIndex(Me.lblEligEndDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblEligEndDateData, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.pnlHeader, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblCertCategory, 0)
        Me.Controls.SetChildIndex(Me.lblCertCategoryData, 0)
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader.ResumeLayout(False)
        CType(Me.bsAllCertification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTermination.ResumeLayout(False)
        CType(Me.bsCertTerm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReinstate.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region


End Class
