Partial Class CertificationSummary
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.pnlCertificationSummary = New System.Windows.Forms.Panel()
        Me.grpFoodPackage = New System.Windows.Forms.GroupBox()
        Me.lblFoodPackageData = New System.Windows.Forms.Label()
        Me.bsCertificationSnapshot = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblFoodPackage = New System.Windows.Forms.Label()
        Me.grpVoter = New System.Windows.Forms.GroupBox()
        Me.lblVoterRegisteredTodayData = New System.Windows.Forms.Label()
        Me.lblVoterRegisteredToday = New System.Windows.Forms.Label()
        Me.lblVoterRegisteredAlreadyData = New System.Windows.Forms.Label()
        Me.lblVoterRegisteredAlready = New System.Windows.Forms.Label()
        Me.lblVoterRecordDateData = New System.Windows.Forms.Label()
        Me.lblVoterRecordDate = New System.Windows.Forms.Label()
        Me.grpPregnancy = New System.Windows.Forms.GroupBox()
        Me.lblPregnancyWeightGainedData = New System.Windows.Forms.Label()
        Me.lblPregnancyWeightGained = New System.Windows.Forms.Label()
        Me.lblPregnancyADDData = New System.Windows.Forms.Label()
        Me.lblPregnancyADD = New System.Windows.Forms.Label()
        Me.lblPrePregnancyWeightData = New System.Windows.Forms.Label()
        Me.lblPrePregnancyWeight = New System.Windows.Forms.Label()
        Me.lblPregnancyLMPData = New System.Windows.Forms.Label()
        Me.lblPregnancyLMP = New System.Windows.Forms.Label()
        Me.lblPregnancyEDDData = New System.Windows.Forms.Label()
        Me.lblPregnancyEDD = New System.Windows.Forms.Label()
        Me.lblPregnancyEffectiveDateData = New System.Windows.Forms.Label()
        Me.lblPregnancyEffectiveDate = New System.Windows.Forms.Label()
        Me.grpRisks = New System.Windows.Forms.GroupBox()
        Me.lblRiskPriorityData = New System.Windows.Forms.Label()
        Me.lblRiskPriority = New System.Windows.Forms.Label()
        Me.lblHighRiskData = New System.Windows.Forms.Label()
        Me.lblHighRisk = New System.Windows.Forms.Label()
        Me.lblRiskData = New System.Windows.Forms.Label()
        Me.lblRisks = New System.Windows.Forms.Label()
        Me.lblRiskRecordDateData = New System.Windows.Forms.Label()
        Me.lblRiskRecordDate = New System.Windows.Forms.Label()
        Me.grpBirthMeasurements = New System.Windows.Forms.GroupBox()
        Me.lblBirthWeightData = New System.Windows.Forms.Label()
        Me.lblBirthWeight = New System.Windows.Forms.Label()
        Me.lblBirthLengthData = New System.Windows.Forms.Label()
        Me.lblBirthLength = New System.Windows.Forms.Label()
        Me.grpBreastfeeding = New System.Windows.Forms.GroupBox()
        Me.lblBFDescriptionData = New System.Windows.Forms.Label()
        Me.lblBFDescription = New System.Windows.Forms.Label()
        Me.lblCurrentlyBreastfedData = New System.Windows.Forms.Label()
        Me.lblCurrentlyBreastfed = New System.Windows.Forms.Label()
        Me.lblEverBreastfedData = New System.Windows.Forms.Label()
        Me.lblEverBreastfed = New System.Windows.Forms.Label()
        Me.lblWICReportDateData = New System.Windows.Forms.Label()
        Me.lblWICReportDate = New System.Windows.Forms.Label()
        Me.grpAnthropometric = New System.Windows.Forms.GroupBox()
        Me.lblAnthropometricStaffmemberData = New System.Windows.Forms.Label()
        Me.lblAnthropometricStaffMember = New System.Windows.Forms.Label()
        Me.lblWeightData = New System.Windows.Forms.Label()
        Me.lblWeight = New System.Windows.Forms.Label()
        Me.lblHeightData = New System.Windows.Forms.Label()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblMeasurementDateData = New System.Windows.Forms.Label()
        Me.lblMeasurementDate = New System.Windows.Forms.Label()
        Me.lblAnthropometricRecordDateData = New System.Windows.Forms.Label()
        Me.lblAnthropometricRecordDate = New System.Windows.Forms.Label()
        Me.grpBloodwork = New System.Windows.Forms.GroupBox()
        Me.lblHematocritData = New System.Windows.Forms.Label()
        Me.lblHematocrit = New System.Windows.Forms.Label()
        Me.lblBloodWorkStaffMemberData = New System.Windows.Forms.Label()
        Me.lblBloodWorkStaffMember = New System.Windows.Forms.Label()
        Me.lblNoTestData = New System.Windows.Forms.Label()
        Me.lblNoTest = New System.Windows.Forms.Label()
        Me.lblHemoglobinData = New System.Windows.Forms.Label()
        Me.lblHemoglobin = New System.Windows.Forms.Label()
        Me.lblBloodWorkDateData = New System.Windows.Forms.Label()
        Me.lblBloodWorkDate = New System.Windows.Forms.Label()
        Me.lblBloodWorkRecordDateData = New System.Windows.Forms.Label()
        Me.lblBloodWorkRecordDate = New System.Windows.Forms.Label()
        Me.grpAdjunctEligibility = New System.Windows.Forms.GroupBox()
        Me.lblAdjunctEligStaffMemberData = New System.Windows.Forms.Label()
        Me.lblAdjunctEligStaffMember = New System.Windows.Forms.Label()
        Me.lblAdjunctEligProofData = New System.Windows.Forms.Label()
        Me.lblAdjunctEligProof = New System.Windows.Forms.Label()
        Me.lblTANFData = New System.Windows.Forms.Label()
        Me.lblTANF = New System.Windows.Forms.Label()
        Me.lblFoodStampsData = New System.Windows.Forms.Label()
        Me.lblFoodStamps = New System.Windows.Forms.Label()
        Me.lblMedicalAssistanceIDData = New System.Windows.Forms.Label()
        Me.lblMedicalAssistanceID = New System.Windows.Forms.Label()
        Me.lblMedicalAssistanceData = New System.Windows.Forms.Label()
        Me.lblMedicalAssistance = New System.Windows.Forms.Label()
        Me.grpIncome = New System.Windows.Forms.GroupBox()
        Me.lblIncomeStaffMemberData = New System.Windows.Forms.Label()
        Me.lblIncomeStaffMember = New System.Windows.Forms.Label()
        Me.lblIncomeProofData = New System.Windows.Forms.Label()
        Me.lblIncomeProof = New System.Windows.Forms.Label()
        Me.lblHouseholdSizeNumberData = New System.Windows.Forms.Label()
        Me.lblHouseholdSizeNumber = New System.Windows.Forms.Label()
        Me.lblYearlyTotalIncomeData = New System.Windows.Forms.Label()
        Me.lblYearlyTotalIncome = New System.Windows.Forms.Label()
        Me.lblIncomeRecordDateData = New System.Windows.Forms.Label()
        Me.lblIncomeRecordDate = New System.Windows.Forms.Label()
        Me.lblEconomicUnitData = New System.Windows.Forms.Label()
        Me.lblEconomicUnit = New System.Windows.Forms.Label()
        Me.grpAddress = New System.Windows.Forms.GroupBox()
        Me.lblStateData = New System.Windows.Forms.Label()
        Me.lblResidencyDateData = New System.Windows.Forms.Label()
        Me.lblResidencyDate = New System.Windows.Forms.Label()
        Me.lblResidencyProofData = New System.Windows.Forms.Label()
        Me.lblZipCodeData = New System.Windows.Forms.Label()
        Me.lblResidencyProof = New System.Windows.Forms.Label()
        Me.lblZipCode = New System.Windows.Forms.Label()
        Me.lblCounty = New System.Windows.Forms.Label()
        Me.lblCountyData = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.lblCityData = New System.Windows.Forms.Label()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.lblAddressLine1Data = New System.Windows.Forms.Label()
        Me.lblAddressLine1 = New System.Windows.Forms.Label()
        Me.lblAddressEffectiveDateData = New System.Windows.Forms.Label()
        Me.lblAddressEffectiveDate = New System.Windows.Forms.Label()
        Me.grpIdentity = New System.Windows.Forms.GroupBox()
        Me.lblIdentityStaffMemberData = New System.Windows.Forms.Label()
        Me.lblIdentityStaffMember = New System.Windows.Forms.Label()
        Me.lblPhysicallyPresentData = New System.Windows.Forms.Label()
        Me.lblPhysicallyPresent = New System.Windows.Forms.Label()
        Me.lblIdentityProofData = New System.Windows.Forms.Label()
        Me.lblIdentityProof = New System.Windows.Forms.Label()
        Me.lblIdentityRecordDateData = New System.Windows.Forms.Label()
        Me.lblIdentityRecordDate = New System.Windows.Forms.Label()
        Me.grpCertification = New System.Windows.Forms.GroupBox()
        Me.lblCertCategoryData = New System.Windows.Forms.Label()
        Me.lblCertCategory = New System.Windows.Forms.Label()
        Me.lblMissingProofData = New System.Windows.Forms.Label()
        Me.lblMissingProof = New System.Windows.Forms.Label()
        Me.lblProvisionalCertData = New System.Windows.Forms.Label()
        Me.lblProvisionalCert = New System.Windows.Forms.Label()
        Me.lblCertStaffMemberData = New System.Windows.Forms.Label()
        Me.lblCertStaffMember = New System.Windows.Forms.Label()
        Me.lblCatEligEndDateData = New System.Windows.Forms.Label()
        Me.lblCatEligEndDate = New System.Windows.Forms.Label()
        Me.lblCertificationEndDateData = New System.Windows.Forms.Label()
        Me.lblCertificationEndDate = New System.Windows.Forms.Label()
        Me.lblCertificationStartDateData = New System.Windows.Forms.Label()
        Me.lblCertificationStartDate = New System.Windows.Forms.Label()
        Me.grpApplication = New System.Windows.Forms.GroupBox()
        Me.lblVOCLastCertEndDateData = New System.Windows.Forms.Label()
        Me.lblVOCLastCertEndDate = New System.Windows.Forms.Label()
        Me.lblVOCLastCertBeginDateData = New System.Windows.Forms.Label()
        Me.lblVOCLastCertBeginDate = New System.Windows.Forms.Label()
        Me.lblApplicationDateData = New System.Windows.Forms.Label()
        Me.lblApplicationDate = New System.Windows.Forms.Label()
        Me.lblApplicationTypeData = New System.Windows.Forms.Label()
        Me.lblApplicationType = New System.Windows.Forms.Label()
        Me.grpParticipant = New System.Windows.Forms.GroupBox()
        Me.lblEndorserNameData = New System.Windows.Forms.Label()
        Me.lblEndorserName = New System.Windows.Forms.Label()
        Me.lblFBIssuanceData = New System.Windows.Forms.Label()
        Me.lblFBIssuance = New System.Windows.Forms.Label()
        Me.lblParticipantCategoryData = New System.Windows.Forms.Label()
        Me.lblParticipantCategory = New System.Windows.Forms.Label()
        Me.lblSexData = New System.Windows.Forms.Label()
        Me.lblSex = New System.Windows.Forms.Label()
        Me.lblHispanicData = New System.Windows.Forms.Label()
        Me.lblHispanic = New System.Windows.Forms.Label()
        Me.lblRacesData = New System.Windows.Forms.Label()
        Me.lblRaces = New System.Windows.Forms.Label()
        Me.lblCurrentGAAData = New System.Windows.Forms.Label()
        Me.lblCurrentGAA = New System.Windows.Forms.Label()
        Me.lblCurrentAgeData = New System.Windows.Forms.Label()
        Me.lblCurrentAge = New System.Windows.Forms.Label()
        Me.lblBirthDateData = New System.Windows.Forms.Label()
        Me.lblBirthDate = New System.Windows.Forms.Label()
        Me.lblPersonIDData = New System.Windows.Forms.Label()
        Me.lblPersonID = New System.Windows.Forms.Label()
        Me.lblParticipantNameData = New System.Windows.Forms.Label()
        Me.lblParticipantName = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me._printDocument = New System.Drawing.Printing.PrintDocument()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.pnlCertificationSummary.SuspendLayout()
        Me.grpFoodPackage.SuspendLayout()
        CType(Me.bsCertificationSnapshot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVoter.SuspendLayout()
        Me.grpPregnancy.SuspendLayout()
        Me.grpRisks.SuspendLayout()
        Me.grpBirthMeasurements.SuspendLayout()
        Me.grpBreastfeeding.SuspendLayout()
        Me.grpAnthropometric.SuspendLayout()
        Me.grpBloodwork.SuspendLayout()
        Me.grpAdjunctEligibility.SuspendLayout()
        Me.grpIncome.SuspendLayout()
        Me.grpAddress.SuspendLayout()
        Me.grpIdentity.SuspendLayout()
        Me.grpCertification.SuspendLayout()
        Me.grpApplication.SuspendLayout()
        Me.grpParticipant.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(422, 422)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(662, 422)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(3, 13)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(65, 23)
        Me.btnPrint.TabIndex = 6
        Me.btnPrint.Text = "&Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'pnlCertificationSummary
        '
        Me.pnlCertificationSummary.AutoScroll = True
        Me.pnlCertificationSummary.Controls.Add(Me.grpFoodPackage)
        Me.pnlCertificationSummary.Controls.Add(Me.grpVoter)
        Me.pnlCertificationSummary.Controls.Add(Me.grpPregnancy)
        Me.pnlCertificationSummary.Controls.Add(Me.grpRisks)
        Me.pnlCertificationSummary.Controls.Add(Me.grpBirthMeasurements)
        Me.pnlCertificationSummary.Controls.Add(Me.grpBreastfeeding)
        Me.pnlCertificationSummary.Controls.Add(Me.grpAnthropometric)
        Me.pnlCertificationSummary.Controls.Add(Me.grpBloodwork)
        Me.pnlCertificationSummary.Controls.Add(Me.grpAdjunctEligibility)
        Me.pnlCertificationSummary.Controls.Add(Me.grpIncome)
        Me.pnlCertificationSummary.Controls.Add(Me.grpAddress)
        Me.pnlCertificationSummary.Controls.Add(Me.grpIdentity)
        Me.pnlCertificationSummary.Controls.Add(Me.grpCertification)
        Me.pnlCertificationSummary.Controls.Add(Me.grpApplication)
        Me.pnlCertificationSummary.Controls.Add(Me.grpParticipant)
        Me.pnlCertificationSummary.Location = New System.Drawing.Point(74, 13)
        Me.pnlCertificationSummary.Name = "pnlCertificationSummary"
        Me.pnlCertificationSummary.Size = New System.Drawing.Size(664, 369)
        Me.pnlCertificationSummary.TabIndex = 7
        '
        'grpFoodPackage
        '
        Me.grpFoodPackage.Controls.Add(Me.lblFoodPackageData)
        Me.grpFoodPackage.Controls.Add(Me.lblFoodPackage)
        Me.grpFoodPackage.ForeColor = System.Drawing.Color.Black
        Me.grpFoodPackage.Location = New System.Drawing.Point(4, 954)
        Me.grpFoodPackage.Name = "grpFoodPackage"
        Me.grpFoodPackage.Size = New System.Drawing.Size(317, 41)
        Me.grpFoodPackage.TabIndex = 14
        Me.grpFoodPackage.TabStop = False
        Me.grpFoodPackage.Text = "Food Package"
        '
        'lblFoodPackageData
        '
        Me.lblFoodPackageData.AutoEllipsis = True
        Me.lblFoodPackageData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "ModelRxName", True))
        Me.lblFoodPackageData.Location = New System.Drawing.Point(90, 16)
        Me.lblFoodPackageData.Name = "lblFoodPackageData"
        Me.lblFoodPackageData.Size = New System.Drawing.Size(221, 13)
        Me.lblFoodPackageData.TabIndex = 2
        Me.lblFoodPackageData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFoodPackageData.UseMnemonic = False
        '
        'bsCertificationSnapshot
        '
        Me.bsCertificationSnapshot.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cCertificationSnapshot)
        '
        'lblFoodPackage
        '
        Me.lblFoodPackage.Location = New System.Drawing.Point(9, 16)
        Me.lblFoodPackage.Name = "lblFoodPackage"
        Me.lblFoodPackage.Size = New System.Drawing.Size(84, 14)
        Me.lblFoodPackage.TabIndex = 1
        Me.lblFoodPackage.Text = "Food Package:"
        Me.lblFoodPackage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFoodPackage.UseMnemonic = False
        '
        'grpVoter
        '
        Me.grpVoter.Controls.Add(Me.lblVoterRegisteredTodayData)
        Me.grpVoter.Controls.Add(Me.lblVoterRegisteredToday)
        Me.grpVoter.Controls.Add(Me.lblVoterRegisteredAlreadyData)
        Me.grpVoter.Controls.Add(Me.lblVoterRegisteredAlready)
        Me.grpVoter.Controls.Add(Me.lblVoterRecordDateData)
        Me.grpVoter.Controls.Add(Me.lblVoterRecordDate)
        Me.grpVoter.ForeColor = System.Drawing.Color.Black
        Me.grpVoter.Location = New System.Drawing.Point(327, 975)
        Me.grpVoter.Name = "grpVoter"
        Me.grpVoter.Size = New System.Drawing.Size(308, 81)
        Me.grpVoter.TabIndex = 13
        Me.grpVoter.TabStop = False
        Me.grpVoter.Text = "Voter Registration"
        '
        'lblVoterRegisteredTodayData
        '
        Me.lblVoterRegisteredTodayData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "formval", True))
        Me.lblVoterRegisteredTodayData.Location = New System.Drawing.Point(146, 60)
        Me.lblVoterRegisteredTodayData.Name = "lblVoterRegisteredTodayData"
        Me.lblVoterRegisteredTodayData.Size = New System.Drawing.Size(156, 13)
        Me.lblVoterRegisteredTodayData.TabIndex = 16
        Me.lblVoterRegisteredTodayData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVoterRegisteredTodayData.UseMnemonic = False
        '
        'lblVoterRegisteredToday
        '
        Me.lblVoterRegisteredToday.Location = New System.Drawing.Point(6, 60)
        Me.lblVoterRegisteredToday.Name = "lblVoterRegisteredToday"
        Me.lblVoterRegisteredToday.Size = New System.Drawing.Size(134, 13)
        Me.lblVoterRegisteredToday.TabIndex = 15
        Me.lblVoterRegisteredToday.Text = "Registered Today:"
        Me.lblVoterRegisteredToday.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVoterRegisteredToday.UseMnemonic = False
        '
        'lblVoterRegisteredAlreadyData
        '
        Me.lblVoterRegisteredAlreadyData.AllowDrop = True
        Me.lblVoterRegisteredAlreadyData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "RegAlval", True))
        Me.lblVoterRegisteredAlreadyData.Location = New System.Drawing.Point(146, 38)
        Me.lblVoterRegisteredAlreadyData.Name = "lblVoterRegisteredAlreadyData"
        Me.lblVoterRegisteredAlreadyData.Size = New System.Drawing.Size(156, 13)
        Me.lblVoterRegisteredAlreadyData.TabIndex = 14
        Me.lblVoterRegisteredAlreadyData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVoterRegisteredAlreadyData.UseMnemonic = False
        '
        'lblVoterRegisteredAlready
        '
        Me.lblVoterRegisteredAlready.Location = New System.Drawing.Point(9, 38)
        Me.lblVoterRegisteredAlready.Name = "lblVoterRegisteredAlready"
        Me.lblVoterRegisteredAlready.Size = New System.Drawing.Size(131, 13)
        Me.lblVoterRegisteredAlready.TabIndex = 13
        Me.lblVoterRegisteredAlready.Text = "Registered Already:"
        Me.lblVoterRegisteredAlready.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVoterRegisteredAlready.UseMnemonic = False
        '
        'lblVoterRecordDateData
        '
        Me.lblVoterRecordDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "MVRecDt", True))
        Me.lblVoterRecordDateData.Location = New System.Drawing.Point(146, 16)
        Me.lblVoterRecordDateData.Name = "lblVoterRecordDateData"
        Me.lblVoterRecordDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblVoterRecordDateData.TabIndex = 12
        Me.lblVoterRecordDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVoterRecordDateData.UseMnemonic = False
        '
        'lblVoterRecordDate
        '
        Me.lblVoterRecordDate.Location = New System.Drawing.Point(9, 16)
        Me.lblVoterRecordDate.Name = "lblVoterRecordDate"
        Me.lblVoterRecordDate.Size = New System.Drawing.Size(131, 13)
        Me.lblVoterRecordDate.TabIndex = 11
        Me.lblVoterRecordDate.Text = "Record Date:"
        Me.lblVoterRecordDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVoterRecordDate.UseMnemonic = False
        '
        'grpPregnancy
        '
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyWeightGainedData)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyWeightGained)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyADDData)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyADD)
        Me.grpPregnancy.Controls.Add(Me.lblPrePregnancyWeightData)
        Me.grpPregnancy.Controls.Add(Me.lblPrePregnancyWeight)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyLMPData)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyLMP)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyEDDData)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyEDD)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyEffectiveDateData)
        Me.grpPregnancy.Controls.Add(Me.lblPregnancyEffectiveDate)
        Me.grpPregnancy.ForeColor = System.Drawing.Color.Black
        Me.grpPregnancy.Location = New System.Drawing.Point(4, 799)
        Me.grpPregnancy.Name = "grpPregnancy"
        Me.grpPregnancy.Size = New System.Drawing.Size(317, 149)
        Me.grpPregnancy.TabIndex = 12
        Me.grpPregnancy.TabStop = False
        Me.grpPregnancy.Text = "Pregnancy"
        '
        'lblPregnancyWeightGainedData
        '
        Me.lblPregnancyWeightGainedData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "WeightGain", True))
        Me.lblPregnancyWeightGainedData.Location = New System.Drawing.Point(155, 126)
        Me.lblPregnancyWeightGainedData.Name = "lblPregnancyWeightGainedData"
        Me.lblPregnancyWeightGainedData.Size = New System.Drawing.Size(154, 13)
        Me.lblPregnancyWeightGainedData.TabIndex = 12
        Me.lblPregnancyWeightGainedData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPregnancyWeightGainedData.UseMnemonic = False
        '
        'lblPregnancyWeightGained
        '
        Me.lblPregnancyWeightGained.AutoEllipsis = True
        Me.lblPregnancyWeightGained.Location = New System.Drawing.Point(6, 126)
        Me.lblPregnancyWeightGained.Name = "lblPregnancyWeightGained"
        Me.lblPregnancyWeightGained.Size = New System.Drawing.Size(143, 13)
        Me.lblPregnancyWeightGained.TabIndex = 11
        Me.lblPregnancyWeightGained.Text = "Weight Gained (pounds):"
        Me.lblPregnancyWeightGained.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPregnancyWeightGained.UseMnemonic = False
        '
        'lblPregnancyADDData
        '
        Me.lblPregnancyADDData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "ADD", True))
        Me.lblPregnancyADDData.Location = New System.Drawing.Point(155, 104)
        Me.lblPregnancyADDData.Name = "lblPregnancyADDData"
        Me.lblPregnancyADDData.Size = New System.Drawing.Size(154, 13)
        Me.lblPregnancyADDData.TabIndex = 10
        Me.lblPregnancyADDData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPregnancyADDData.UseMnemonic = False
        '
        'lblPregnancyADD
        '
        Me.lblPregnancyADD.Location = New System.Drawing.Point(6, 104)
        Me.lblPregnancyADD.Name = "lblPregnancyADD"
        Me.lblPregnancyADD.Size = New System.Drawing.Size(143, 13)
        Me.lblPregnancyADD.TabIndex = 9
        Me.lblPregnancyADD.Text = "ADD:"
        Me.lblPregnancyADD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPregnancyADD.UseMnemonic = False
        '
        'lblPrePregnancyWeightData
        '
        Me.lblPrePregnancyWeightData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "PrePregnancyWeight", True))
        Me.lblPrePregnancyWeightData.Location = New System.Drawing.Point(155, 82)
        Me.lblPrePregnancyWeightData.Name = "lblPrePregnancyWeightData"
        Me.lblPrePregnancyWeightData.Size = New System.Drawing.Size(154, 13)
        Me.lblPrePregnancyWeightData.TabIndex = 8
        Me.lblPrePregnancyWeightData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPrePregnancyWeightData.UseMnemonic = False
        '
        'lblPrePregnancyWeight
        '
        Me.lblPrePregnancyWeight.Location = New System.Drawing.Point(6, 82)
        Me.lblPrePregnancyWeight.Name = "lblPrePregnancyWeight"
        Me.lblPrePregnancyWeight.Size = New System.Drawing.Size(143, 13)
        Me.lblPrePregnancyWeight.TabIndex = 7
        Me.lblPrePregnancyWeight.Text = "Pre-Preg Weight (pounds):"
        Me.lblPrePregnancyWeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPrePregnancyWeight.UseMnemonic = False
        '
        'lblPregnancyLMPData
        '
        Me.lblPregnancyLMPData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "LMPStr", True))
        Me.lblPregnancyLMPData.Location = New System.Drawing.Point(155, 60)
        Me.lblPregnancyLMPData.Name = "lblPregnancyLMPData"
        Me.lblPregnancyLMPData.Size = New System.Drawing.Size(154, 13)
        Me.lblPregnancyLMPData.TabIndex = 6
        Me.lblPregnancyLMPData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPregnancyLMPData.UseMnemonic = False
        '
        'lblPregnancyLMP
        '
        Me.lblPregnancyLMP.CausesValidation = False
        Me.lblPregnancyLMP.Location = New System.Drawing.Point(6, 60)
        Me.lblPregnancyLMP.Name = "lblPregnancyLMP"
        Me.lblPregnancyLMP.Size = New System.Drawing.Size(143, 13)
        Me.lblPregnancyLMP.TabIndex = 5
        Me.lblPregnancyLMP.Text = "LMP:"
        Me.lblPregnancyLMP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPregnancyLMP.UseMnemonic = False
        '
        'lblPregnancyEDDData
        '
        Me.lblPregnancyEDDData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "EDDStr", True))
        Me.lblPregnancyEDDData.Location = New System.Drawing.Point(155, 38)
        Me.lblPregnancyEDDData.Name = "lblPregnancyEDDData"
        Me.lblPregnancyEDDData.Size = New System.Drawing.Size(154, 13)
        Me.lblPregnancyEDDData.TabIndex = 4
        Me.lblPregnancyEDDData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPregnancyEDDData.UseMnemonic = False
        '
        'lblPregnancyEDD
        '
        Me.lblPregnancyEDD.Location = New System.Drawing.Point(9, 38)
        Me.lblPregnancyEDD.Name = "lblPregnancyEDD"
        Me.lblPregnancyEDD.Size = New System.Drawing.Size(140, 13)
        Me.lblPregnancyEDD.TabIndex = 3
        Me.lblPregnancyEDD.Text = "EDD:"
        Me.lblPregnancyEDD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPregnancyEDD.UseMnemonic = False
        '
        'lblPregnancyEffectiveDateData
        '
        Me.lblPregnancyEffectiveDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "PregEffDt", True))
        Me.lblPregnancyEffectiveDateData.Location = New System.Drawing.Point(155, 18)
        Me.lblPregnancyEffectiveDateData.Name = "lblPregnancyEffectiveDateData"
        Me.lblPregnancyEffectiveDateData.Size = New System.Drawing.Size(154, 13)
        Me.lblPregnancyEffectiveDateData.TabIndex = 2
        Me.lblPregnancyEffectiveDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPregnancyEffectiveDateData.UseMnemonic = False
        '
        'lblPregnancyEffectiveDate
        '
        Me.lblPregnancyEffectiveDate.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblPregnancyEffectiveDate.Location = New System.Drawing.Point(6, 16)
        Me.lblPregnancyEffectiveDate.Name = "lblPregnancyEffectiveDate"
        Me.lblPregnancyEffectiveDate.Size = New System.Drawing.Size(143, 16)
        Me.lblPregnancyEffectiveDate.TabIndex = 1
        Me.lblPregnancyEffectiveDate.Text = "Effective Date:"
        Me.lblPregnancyEffectiveDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPregnancyEffectiveDate.UseMnemonic = False
        '
        'grpRisks
        '
        Me.grpRisks.Controls.Add(Me.lblRiskPriorityData)
        Me.grpRisks.Controls.Add(Me.lblRiskPriority)
        Me.grpRisks.Controls.Add(Me.lblHighRiskData)
        Me.grpRisks.Controls.Add(Me.lblHighRisk)
        Me.grpRisks.Controls.Add(Me.lblRiskData)
        Me.grpRisks.Controls.Add(Me.lblRisks)
        Me.grpRisks.Controls.Add(Me.lblRiskRecordDateData)
        Me.grpRisks.Controls.Add(Me.lblRiskRecordDate)
        Me.grpRisks.ForeColor = System.Drawing.Color.Black
        Me.grpRisks.Location = New System.Drawing.Point(327, 843)
        Me.grpRisks.Name = "grpRisks"
        Me.grpRisks.Size = New System.Drawing.Size(308, 126)
        Me.grpRisks.TabIndex = 11
        Me.grpRisks.TabStop = False
        Me.grpRisks.Text = "Risks"
        '
        'lblRiskPriorityData
        '
        Me.lblRiskPriorityData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Priority", True))
        Me.lblRiskPriorityData.Location = New System.Drawing.Point(161, 104)
        Me.lblRiskPriorityData.Name = "lblRiskPriorityData"
        Me.lblRiskPriorityData.Size = New System.Drawing.Size(141, 13)
        Me.lblRiskPriorityData.TabIndex = 22
        Me.lblRiskPriorityData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRiskPriorityData.UseMnemonic = False
        '
        'lblRiskPriority
        '
        Me.lblRiskPriority.Location = New System.Drawing.Point(21, 104)
        Me.lblRiskPriority.Name = "lblRiskPriority"
        Me.lblRiskPriority.Size = New System.Drawing.Size(135, 13)
        Me.lblRiskPriority.TabIndex = 21
        Me.lblRiskPriority.Text = "Priority:"
        Me.lblRiskPriority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRiskPriority.UseMnemonic = False
        '
        'lblHighRiskData
        '
        Me.lblHighRiskData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Highriskval", True))
        Me.lblHighRiskData.Location = New System.Drawing.Point(161, 82)
        Me.lblHighRiskData.Name = "lblHighRiskData"
        Me.lblHighRiskData.Size = New System.Drawing.Size(141, 13)
        Me.lblHighRiskData.TabIndex = 18
        Me.lblHighRiskData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHighRiskData.UseMnemonic = False
        '
        'lblHighRisk
        '
        Me.lblHighRisk.Location = New System.Drawing.Point(9, 82)
        Me.lblHighRisk.Name = "lblHighRisk"
        Me.lblHighRisk.Size = New System.Drawing.Size(147, 13)
        Me.lblHighRisk.TabIndex = 17
        Me.lblHighRisk.Text = "High Risk:"
        Me.lblHighRisk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHighRisk.UseMnemonic = False
        '
        'lblRiskData
        '
        Me.lblRiskData.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblRiskData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Risktrim", True))
        Me.lblRiskData.Location = New System.Drawing.Point(161, 38)
        Me.lblRiskData.Name = "lblRiskData"
        Me.lblRiskData.Size = New System.Drawing.Size(141, 33)
        Me.lblRiskData.TabIndex = 14
        Me.lblRiskData.UseMnemonic = False
        '
        'lblRisks
        '
        Me.lblRisks.Location = New System.Drawing.Point(9, 38)
        Me.lblRisks.Name = "lblRisks"
        Me.lblRisks.Size = New System.Drawing.Size(147, 13)
        Me.lblRisks.TabIndex = 13
        Me.lblRisks.Text = "Risks:"
        Me.lblRisks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRisks.UseMnemonic = False
        '
        'lblRiskRecordDateData
        '
        Me.lblRiskRecordDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "RiskRecdt", True))
        Me.lblRiskRecordDateData.Location = New System.Drawing.Point(161, 16)
        Me.lblRiskRecordDateData.Name = "lblRiskRecordDateData"
        Me.lblRiskRecordDateData.Size = New System.Drawing.Size(141, 13)
        Me.lblRiskRecordDateData.TabIndex = 12
        Me.lblRiskRecordDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRiskRecordDateData.UseMnemonic = False
        '
        'lblRiskRecordDate
        '
        Me.lblRiskRecordDate.Location = New System.Drawing.Point(6, 16)
        Me.lblRiskRecordDate.Name = "lblRiskRecordDate"
        Me.lblRiskRecordDate.Size = New System.Drawing.Size(150, 13)
        Me.lblRiskRecordDate.TabIndex = 11
        Me.lblRiskRecordDate.Text = "Record Date:"
        Me.lblRiskRecordDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRiskRecordDate.UseMnemonic = False
        '
        'grpBirthMeasurements
        '
        Me.grpBirthMeasurements.Controls.Add(Me.lblBirthWeightData)
        Me.grpBirthMeasurements.Controls.Add(Me.lblBirthWeight)
        Me.grpBirthMeasurements.Controls.Add(Me.lblBirthLengthData)
        Me.grpBirthMeasurements.Controls.Add(Me.lblBirthLength)
        Me.grpBirthMeasurements.ForeColor = System.Drawing.Color.Black
        Me.grpBirthMeasurements.Location = New System.Drawing.Point(327, 777)
        Me.grpBirthMeasurements.Name = "grpBirthMeasurements"
        Me.grpBirthMeasurements.Size = New System.Drawing.Size(308, 59)
        Me.grpBirthMeasurements.TabIndex = 10
        Me.grpBirthMeasurements.TabStop = False
        Me.grpBirthMeasurements.Text = "Birth Measurements"
        '
        'lblBirthWeightData
        '
        Me.lblBirthWeightData.AllowDrop = True
        Me.lblBirthWeightData.Location = New System.Drawing.Point(167, 34)
        Me.lblBirthWeightData.Name = "lblBirthWeightData"
        Me.lblBirthWeightData.Size = New System.Drawing.Size(135, 17)
        Me.lblBirthWeightData.TabIndex = 14
        Me.lblBirthWeightData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBirthWeightData.UseMnemonic = False
        '
        'lblBirthWeight
        '
        Me.lblBirthWeight.Location = New System.Drawing.Point(6, 38)
        Me.lblBirthWeight.Name = "lblBirthWeight"
        Me.lblBirthWeight.Size = New System.Drawing.Size(161, 13)
        Me.lblBirthWeight.TabIndex = 13
        Me.lblBirthWeight.Text = "Birth Weight (pounds/ounces):"
        Me.lblBirthWeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBirthWeight.UseMnemonic = False
        '
        'lblBirthLengthData
        '
        Me.lblBirthLengthData.Location = New System.Drawing.Point(167, 16)
        Me.lblBirthLengthData.Name = "lblBirthLengthData"
        Me.lblBirthLengthData.Size = New System.Drawing.Size(136, 13)
        Me.lblBirthLengthData.TabIndex = 12
        Me.lblBirthLengthData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBirthLengthData.UseMnemonic = False
        '
        'lblBirthLength
        '
        Me.lblBirthLength.Location = New System.Drawing.Point(21, 16)
        Me.lblBirthLength.Name = "lblBirthLength"
        Me.lblBirthLength.Size = New System.Drawing.Size(146, 13)
        Me.lblBirthLength.TabIndex = 11
        Me.lblBirthLength.Text = "Birth Length (inches):"
        Me.lblBirthLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBirthLength.UseMnemonic = False
        '
        'grpBreastfeeding
        '
        Me.grpBreastfeeding.Controls.Add(Me.lblBFDescriptionData)
        Me.grpBreastfeeding.Controls.Add(Me.lblBFDescription)
        Me.grpBreastfeeding.Controls.Add(Me.lblCurrentlyBreastfedData)
        Me.grpBreastfeeding.Controls.Add(Me.lblCurrentlyBreastfed)
        Me.grpBreastfeeding.Controls.Add(Me.lblEverBreastfedData)
        Me.grpBreastfeeding.Controls.Add(Me.lblEverBreastfed)
        Me.grpBreastfeeding.Controls.Add(Me.lblWICReportDateData)
        Me.grpBreastfeeding.Controls.Add(Me.lblWICReportDate)
        Me.grpBreastfeeding.ForeColor = System.Drawing.Color.Black
        Me.grpBreastfeeding.Location = New System.Drawing.Point(4, 688)
        Me.grpBreastfeeding.Name = "grpBreastfeeding"
        Me.grpBreastfeeding.Size = New System.Drawing.Size(317, 105)
        Me.grpBreastfeeding.TabIndex = 9
        Me.grpBreastfeeding.TabStop = False
        Me.grpBreastfeeding.Text = "Breastfeeding"
        '
        'lblBFDescriptionData
        '
        Me.lblBFDescriptionData.AutoEllipsis = True
        Me.lblBFDescriptionData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "BFAction", True))
        Me.lblBFDescriptionData.Location = New System.Drawing.Point(133, 82)
        Me.lblBFDescriptionData.Name = "lblBFDescriptionData"
        Me.lblBFDescriptionData.Size = New System.Drawing.Size(177, 13)
        Me.lblBFDescriptionData.TabIndex = 8
        Me.lblBFDescriptionData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBFDescriptionData.UseMnemonic = False
        '
        'lblBFDescription
        '
        Me.lblBFDescription.Location = New System.Drawing.Point(26, 82)
        Me.lblBFDescription.Name = "lblBFDescription"
        Me.lblBFDescription.Size = New System.Drawing.Size(102, 13)
        Me.lblBFDescription.TabIndex = 7
        Me.lblBFDescription.Text = "BF Description:"
        Me.lblBFDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBFDescription.UseMnemonic = False
        '
        'lblCurrentlyBreastfedData
        '
        Me.lblCurrentlyBreastfedData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Bfnowval", True))
        Me.lblCurrentlyBreastfedData.Location = New System.Drawing.Point(133, 60)
        Me.lblCurrentlyBreastfedData.Name = "lblCurrentlyBreastfedData"
        Me.lblCurrentlyBreastfedData.Size = New System.Drawing.Size(177, 13)
        Me.lblCurrentlyBreastfedData.TabIndex = 6
        Me.lblCurrentlyBreastfedData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCurrentlyBreastfedData.UseMnemonic = False
        '
        'lblCurrentlyBreastfed
        '
        Me.lblCurrentlyBreastfed.Location = New System.Drawing.Point(20, 60)
        Me.lblCurrentlyBreastfed.Name = "lblCurrentlyBreastfed"
        Me.lblCurrentlyBreastfed.Size = New System.Drawing.Size(108, 13)
        Me.lblCurrentlyBreastfed.TabIndex = 5
        Me.lblCurrentlyBreastfed.Text = "Currently Breastfed:"
        Me.lblCurrentlyBreastfed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCurrentlyBreastfed.UseMnemonic = False
        '
        'lblEverBreastfedData
        '
        Me.lblEverBreastfedData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "BfPrevval", True))
        Me.lblEverBreastfedData.Location = New System.Drawing.Point(133, 38)
        Me.lblEverBreastfedData.Name = "lblEverBreastfedData"
        Me.lblEverBreastfedData.Size = New System.Drawing.Size(177, 13)
        Me.lblEverBreastfedData.TabIndex = 4
        Me.lblEverBreastfedData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEverBreastfedData.UseMnemonic = False
        '
        'lblEverBreastfed
        '
        Me.lblEverBreastfed.Location = New System.Drawing.Point(17, 38)
        Me.lblEverBreastfed.Name = "lblEverBreastfed"
        Me.lblEverBreastfed.Size = New System.Drawing.Size(111, 13)
        Me.lblEverBreastfed.TabIndex = 3
        Me.lblEverBreastfed.Text = "Ever Breastfed:"
        Me.lblEverBreastfed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEverBreastfed.UseMnemonic = False
        '
        'lblWICReportDateData
        '
        Me.lblWICReportDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "BFRecDt", True))
        Me.lblWICReportDateData.Location = New System.Drawing.Point(133, 18)
        Me.lblWICReportDateData.Name = "lblWICReportDateData"
        Me.lblWICReportDateData.Size = New System.Drawing.Size(177, 13)
        Me.lblWICReportDateData.TabIndex = 2
        Me.lblWICReportDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWICReportDateData.UseMnemonic = False
        '
        'lblWICReportDate
        '
        Me.lblWICReportDate.Location = New System.Drawing.Point(6, 16)
        Me.lblWICReportDate.Name = "lblWICReportDate"
        Me.lblWICReportDate.Size = New System.Drawing.Size(122, 16)
        Me.lblWICReportDate.TabIndex = 1
        Me.lblWICReportDate.Text = "Reported to WIC Date:"
        Me.lblWICReportDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblWICReportDate.UseMnemonic = False
        '
        'grpAnthropometric
        '
        Me.grpAnthropometric.Controls.Add(Me.lblAnthropometricStaffmemberData)
        Me.grpAnthropometric.Controls.Add(Me.lblAnthropometricStaffMember)
        Me.grpAnthropometric.Controls.Add(Me.lblWeightData)
        Me.grpAnthropometric.Controls.Add(Me.lblWeight)
        Me.grpAnthropometric.Controls.Add(Me.lblHeightData)
        Me.grpAnthropometric.Controls.Add(Me.lblHeight)
        Me.grpAnthropometric.Controls.Add(Me.lblMeasurementDateData)
        Me.grpAnthropometric.Controls.Add(Me.lblMeasurementDate)
        Me.grpAnthropometric.Controls.Add(Me.lblAnthropometricRecordDateData)
        Me.grpAnthropometric.Controls.Add(Me.lblAnthropometricRecordDate)
        Me.grpAnthropometric.ForeColor = System.Drawing.Color.Black
        Me.grpAnthropometric.Location = New System.Drawing.Point(327, 645)
        Me.grpAnthropometric.Name = "grpAnthropometric"
        Me.grpAnthropometric.Size = New System.Drawing.Size(308, 124)
        Me.grpAnthropometric.TabIndex = 8
        Me.grpAnthropometric.TabStop = False
        Me.grpAnthropometric.Text = "Anthropometric"
        '
        'lblAnthropometricStaffmemberData
        '
        Me.lblAnthropometricStaffmemberData.AutoEllipsis = True
        Me.lblAnthropometricStaffmemberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Anthrostaffname", True))
        Me.lblAnthropometricStaffmemberData.Location = New System.Drawing.Point(161, 104)
        Me.lblAnthropometricStaffmemberData.Name = "lblAnthropometricStaffmemberData"
        Me.lblAnthropometricStaffmemberData.Size = New System.Drawing.Size(141, 13)
        Me.lblAnthropometricStaffmemberData.TabIndex = 22
        Me.lblAnthropometricStaffmemberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAnthropometricStaffmemberData.UseMnemonic = False
        '
        'lblAnthropometricStaffMember
        '
        Me.lblAnthropometricStaffMember.Location = New System.Drawing.Point(21, 104)
        Me.lblAnthropometricStaffMember.Name = "lblAnthropometricStaffMember"
        Me.lblAnthropometricStaffMember.Size = New System.Drawing.Size(135, 13)
        Me.lblAnthropometricStaffMember.TabIndex = 21
        Me.lblAnthropometricStaffMember.Text = "Staff Member:"
        Me.lblAnthropometricStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnthropometricStaffMember.UseMnemonic = False
        '
        'lblWeightData
        '
        Me.lblWeightData.Location = New System.Drawing.Point(161, 82)
        Me.lblWeightData.Name = "lblWeightData"
        Me.lblWeightData.Size = New System.Drawing.Size(141, 13)
        Me.lblWeightData.TabIndex = 18
        Me.lblWeightData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWeightData.UseMnemonic = False
        '
        'lblWeight
        '
        Me.lblWeight.Location = New System.Drawing.Point(9, 82)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.Size = New System.Drawing.Size(147, 13)
        Me.lblWeight.TabIndex = 17
        Me.lblWeight.Text = "Weight (pounds/ounces):"
        Me.lblWeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblWeight.UseMnemonic = False
        '
        'lblHeightData
        '
        Me.lblHeightData.Location = New System.Drawing.Point(161, 60)
        Me.lblHeightData.Name = "lblHeightData"
        Me.lblHeightData.Size = New System.Drawing.Size(141, 13)
        Me.lblHeightData.TabIndex = 16
        Me.lblHeightData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHeightData.UseMnemonic = False
        '
        'lblHeight
        '
        Me.lblHeight.Location = New System.Drawing.Point(9, 60)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(147, 13)
        Me.lblHeight.TabIndex = 15
        Me.lblHeight.Text = "Height (inches):"
        Me.lblHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHeight.UseMnemonic = False
        '
        'lblMeasurementDateData
        '
        Me.lblMeasurementDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "AnthroColdt", True))
        Me.lblMeasurementDateData.Location = New System.Drawing.Point(161, 38)
        Me.lblMeasurementDateData.Name = "lblMeasurementDateData"
        Me.lblMeasurementDateData.Size = New System.Drawing.Size(141, 13)
        Me.lblMeasurementDateData.TabIndex = 14
        Me.lblMeasurementDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMeasurementDateData.UseMnemonic = False
        '
        'lblMeasurementDate
        '
        Me.lblMeasurementDate.Location = New System.Drawing.Point(9, 38)
        Me.lblMeasurementDate.Name = "lblMeasurementDate"
        Me.lblMeasurementDate.Size = New System.Drawing.Size(147, 13)
        Me.lblMeasurementDate.TabIndex = 13
        Me.lblMeasurementDate.Text = "Measurement Date:"
        Me.lblMeasurementDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMeasurementDate.UseMnemonic = False
        '
        'lblAnthropometricRecordDateData
        '
        Me.lblAnthropometricRecordDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "AnthroRecdt", True))
        Me.lblAnthropometricRecordDateData.Location = New System.Drawing.Point(161, 16)
        Me.lblAnthropometricRecordDateData.Name = "lblAnthropometricRecordDateData"
        Me.lblAnthropometricRecordDateData.Size = New System.Drawing.Size(141, 13)
        Me.lblAnthropometricRecordDateData.TabIndex = 12
        Me.lblAnthropometricRecordDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAnthropometricRecordDateData.UseMnemonic = False
        '
        'lblAnthropometricRecordDate
        '
        Me.lblAnthropometricRecordDate.Location = New System.Drawing.Point(6, 16)
        Me.lblAnthropometricRecordDate.Name = "lblAnthropometricRecordDate"
        Me.lblAnthropometricRecordDate.Size = New System.Drawing.Size(150, 13)
        Me.lblAnthropometricRecordDate.TabIndex = 11
        Me.lblAnthropometricRecordDate.Text = "Record Date:"
        Me.lblAnthropometricRecordDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnthropometricRecordDate.UseMnemonic = False
        '
        'grpBloodwork
        '
        Me.grpBloodwork.Controls.Add(Me.lblHematocritData)
        Me.grpBloodwork.Controls.Add(Me.lblHematocrit)
        Me.grpBloodwork.Controls.Add(Me.lblBloodWorkStaffMemberData)
        Me.grpBloodwork.Controls.Add(Me.lblBloodWorkStaffMember)
        Me.grpBloodwork.Controls.Add(Me.lblNoTestData)
        Me.grpBloodwork.Controls.Add(Me.lblNoTest)
        Me.grpBloodwork.Controls.Add(Me.lblHemoglobinData)
        Me.grpBloodwork.Controls.Add(Me.lblHemoglobin)
        Me.grpBloodwork.Controls.Add(Me.lblBloodWorkDateData)
        Me.grpBloodwork.Controls.Add(Me.lblBloodWorkDate)
        Me.grpBloodwork.Controls.Add(Me.lblBloodWorkRecordDateData)
        Me.grpBloodwork.Controls.Add(Me.lblBloodWorkRecordDate)
        Me.grpBloodwork.ForeColor = System.Drawing.Color.Black
        Me.grpBloodwork.Location = New System.Drawing.Point(4, 534)
        Me.grpBloodwork.Name = "grpBloodwork"
        Me.grpBloodwork.Size = New System.Drawing.Size(317, 148)
        Me.grpBloodwork.TabIndex = 7
        Me.grpBloodwork.TabStop = False
        Me.grpBloodwork.Text = "Blood Work"
        '
        'lblHematocritData
        '
        Me.lblHematocritData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Hematocrit", True))
        Me.lblHematocritData.Location = New System.Drawing.Point(140, 82)
        Me.lblHematocritData.Name = "lblHematocritData"
        Me.lblHematocritData.Size = New System.Drawing.Size(170, 13)
        Me.lblHematocritData.TabIndex = 14
        Me.lblHematocritData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHematocritData.UseMnemonic = False
        '
        'lblHematocrit
        '
        Me.lblHematocrit.Location = New System.Drawing.Point(7, 82)
        Me.lblHematocrit.Name = "lblHematocrit"
        Me.lblHematocrit.Size = New System.Drawing.Size(129, 13)
        Me.lblHematocrit.TabIndex = 13
        Me.lblHematocrit.Text = "Hematocrit:"
        Me.lblHematocrit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHematocrit.UseMnemonic = False
        '
        'lblBloodWorkStaffMemberData
        '
        Me.lblBloodWorkStaffMemberData.AutoEllipsis = True
        Me.lblBloodWorkStaffMemberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "BWstaffname", True))
        Me.lblBloodWorkStaffMemberData.Location = New System.Drawing.Point(139, 124)
        Me.lblBloodWorkStaffMemberData.Name = "lblBloodWorkStaffMemberData"
        Me.lblBloodWorkStaffMemberData.Size = New System.Drawing.Size(170, 13)
        Me.lblBloodWorkStaffMemberData.TabIndex = 12
        Me.lblBloodWorkStaffMemberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBloodWorkStaffMemberData.UseMnemonic = False
        '
        'lblBloodWorkStaffMember
        '
        Me.lblBloodWorkStaffMember.AutoEllipsis = True
        Me.lblBloodWorkStaffMember.Location = New System.Drawing.Point(6, 124)
        Me.lblBloodWorkStaffMember.Name = "lblBloodWorkStaffMember"
        Me.lblBloodWorkStaffMember.Size = New System.Drawing.Size(129, 13)
        Me.lblBloodWorkStaffMember.TabIndex = 11
        Me.lblBloodWorkStaffMember.Text = "Staff Member:"
        Me.lblBloodWorkStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBloodWorkStaffMember.UseMnemonic = False
        '
        'lblNoTestData
        '
        Me.lblNoTestData.AutoEllipsis = True
        Me.lblNoTestData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "NoBloodTest", True))
        Me.lblNoTestData.Location = New System.Drawing.Point(139, 103)
        Me.lblNoTestData.Name = "lblNoTestData"
        Me.lblNoTestData.Size = New System.Drawing.Size(170, 13)
        Me.lblNoTestData.TabIndex = 10
        Me.lblNoTestData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNoTestData.UseMnemonic = False
        '
        'lblNoTest
        '
        Me.lblNoTest.Location = New System.Drawing.Point(6, 103)
        Me.lblNoTest.Name = "lblNoTest"
        Me.lblNoTest.Size = New System.Drawing.Size(129, 13)
        Me.lblNoTest.TabIndex = 9
        Me.lblNoTest.Text = "No Test Performed:"
        Me.lblNoTest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNoTest.UseMnemonic = False
        '
        'lblHemoglobinData
        '
        Me.lblHemoglobinData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Hemoglobin", True))
        Me.lblHemoglobinData.Location = New System.Drawing.Point(139, 61)
        Me.lblHemoglobinData.Name = "lblHemoglobinData"
        Me.lblHemoglobinData.Size = New System.Drawing.Size(170, 13)
        Me.lblHemoglobinData.TabIndex = 8
        Me.lblHemoglobinData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHemoglobinData.UseMnemonic = False
        '
        'lblHemoglobin
        '
        Me.lblHemoglobin.Location = New System.Drawing.Point(6, 61)
        Me.lblHemoglobin.Name = "lblHemoglobin"
        Me.lblHemoglobin.Size = New System.Drawing.Size(129, 13)
        Me.lblHemoglobin.TabIndex = 7
        Me.lblHemoglobin.Text = "Hemoglobin:"
        Me.lblHemoglobin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHemoglobin.UseMnemonic = False
        '
        'lblBloodWorkDateData
        '
        Me.lblBloodWorkDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "BWColDtString", True))
        Me.lblBloodWorkDateData.Location = New System.Drawing.Point(139, 40)
        Me.lblBloodWorkDateData.Name = "lblBloodWorkDateData"
        Me.lblBloodWorkDateData.Size = New System.Drawing.Size(170, 13)
        Me.lblBloodWorkDateData.TabIndex = 4
        Me.lblBloodWorkDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBloodWorkDateData.UseMnemonic = False
        '
        'lblBloodWorkDate
        '
        Me.lblBloodWorkDate.Location = New System.Drawing.Point(9, 40)
        Me.lblBloodWorkDate.Name = "lblBloodWorkDate"
        Me.lblBloodWorkDate.Size = New System.Drawing.Size(126, 13)
        Me.lblBloodWorkDate.TabIndex = 3
        Me.lblBloodWorkDate.Text = "Blood Work Date:"
        Me.lblBloodWorkDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBloodWorkDate.UseMnemonic = False
        '
        'lblBloodWorkRecordDateData
        '
        Me.lblBloodWorkRecordDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "BWRecDt", True))
        Me.lblBloodWorkRecordDateData.Location = New System.Drawing.Point(139, 18)
        Me.lblBloodWorkRecordDateData.Name = "lblBloodWorkRecordDateData"
        Me.lblBloodWorkRecordDateData.Size = New System.Drawing.Size(170, 13)
        Me.lblBloodWorkRecordDateData.TabIndex = 2
        Me.lblBloodWorkRecordDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBloodWorkRecordDateData.UseMnemonic = False
        '
        'lblBloodWorkRecordDate
        '
        Me.lblBloodWorkRecordDate.Location = New System.Drawing.Point(6, 16)
        Me.lblBloodWorkRecordDate.Name = "lblBloodWorkRecordDate"
        Me.lblBloodWorkRecordDate.Size = New System.Drawing.Size(129, 16)
        Me.lblBloodWorkRecordDate.TabIndex = 1
        Me.lblBloodWorkRecordDate.Text = "Record Date:"
        Me.lblBloodWorkRecordDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBloodWorkRecordDate.UseMnemonic = False
        '
        'grpAdjunctEligibility
        '
        Me.grpAdjunctEligibility.Controls.Add(Me.lblAdjunctEligStaffMemberData)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblAdjunctEligStaffMember)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblAdjunctEligProofData)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblAdjunctEligProof)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblTANFData)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblTANF)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblFoodStampsData)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblFoodStamps)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblMedicalAssistanceIDData)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblMedicalAssistanceID)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblMedicalAssistanceData)
        Me.grpAdjunctEligibility.Controls.Add(Me.lblMedicalAssistance)
        Me.grpAdjunctEligibility.ForeColor = System.Drawing.Color.Black
        Me.grpAdjunctEligibility.Location = New System.Drawing.Point(327, 478)
        Me.grpAdjunctEligibility.Name = "grpAdjunctEligibility"
        Me.grpAdjunctEligibility.Size = New System.Drawing.Size(308, 160)
        Me.grpAdjunctEligibility.TabIndex = 6
        Me.grpAdjunctEligibility.TabStop = False
        Me.grpAdjunctEligibility.Text = "Adjunct Eligibility"
        '
        'lblAdjunctEligStaffMemberData
        '
        Me.lblAdjunctEligStaffMemberData.AutoEllipsis = True
        Me.lblAdjunctEligStaffMemberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "AdjEligstaffname", True))
        Me.lblAdjunctEligStaffMemberData.Location = New System.Drawing.Point(162, 126)
        Me.lblAdjunctEligStaffMemberData.Name = "lblAdjunctEligStaffMemberData"
        Me.lblAdjunctEligStaffMemberData.Size = New System.Drawing.Size(141, 13)
        Me.lblAdjunctEligStaffMemberData.TabIndex = 22
        Me.lblAdjunctEligStaffMemberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdjunctEligStaffMemberData.UseMnemonic = False
        '
        'lblAdjunctEligStaffMember
        '
        Me.lblAdjunctEligStaffMember.Location = New System.Drawing.Point(21, 126)
        Me.lblAdjunctEligStaffMember.Name = "lblAdjunctEligStaffMember"
        Me.lblAdjunctEligStaffMember.Size = New System.Drawing.Size(135, 13)
        Me.lblAdjunctEligStaffMember.TabIndex = 21
        Me.lblAdjunctEligStaffMember.Text = "Staff Member:"
        Me.lblAdjunctEligStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAdjunctEligStaffMember.UseMnemonic = False
        '
        'lblAdjunctEligProofData
        '
        Me.lblAdjunctEligProofData.AutoEllipsis = True
        Me.lblAdjunctEligProofData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "AdjElig", True))
        Me.lblAdjunctEligProofData.Location = New System.Drawing.Point(162, 104)
        Me.lblAdjunctEligProofData.Name = "lblAdjunctEligProofData"
        Me.lblAdjunctEligProofData.Size = New System.Drawing.Size(141, 13)
        Me.lblAdjunctEligProofData.TabIndex = 20
        Me.lblAdjunctEligProofData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdjunctEligProofData.UseMnemonic = False
        '
        'lblAdjunctEligProof
        '
        Me.lblAdjunctEligProof.Location = New System.Drawing.Point(12, 104)
        Me.lblAdjunctEligProof.Name = "lblAdjunctEligProof"
        Me.lblAdjunctEligProof.Size = New System.Drawing.Size(144, 13)
        Me.lblAdjunctEligProof.TabIndex = 19
        Me.lblAdjunctEligProof.Text = "Proof of Adjunct Elig:"
        Me.lblAdjunctEligProof.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAdjunctEligProof.UseMnemonic = False
        '
        'lblTANFData
        '
        Me.lblTANFData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "TANval", True))
        Me.lblTANFData.Location = New System.Drawing.Point(162, 82)
        Me.lblTANFData.Name = "lblTANFData"
        Me.lblTANFData.Size = New System.Drawing.Size(141, 13)
        Me.lblTANFData.TabIndex = 18
        Me.lblTANFData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTANFData.UseMnemonic = False
        '
        'lblTANF
        '
        Me.lblTANF.Location = New System.Drawing.Point(9, 82)
        Me.lblTANF.Name = "lblTANF"
        Me.lblTANF.Size = New System.Drawing.Size(147, 13)
        Me.lblTANF.TabIndex = 17
        Me.lblTANF.Text = "TANF:"
        Me.lblTANF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTANF.UseMnemonic = False
        '
        'lblFoodStampsData
        '
        Me.lblFoodStampsData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "foodval", True))
        Me.lblFoodStampsData.Location = New System.Drawing.Point(162, 60)
        Me.lblFoodStampsData.Name = "lblFoodStampsData"
        Me.lblFoodStampsData.Size = New System.Drawing.Size(141, 13)
        Me.lblFoodStampsData.TabIndex = 16
        Me.lblFoodStampsData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFoodStampsData.UseMnemonic = False
        '
        'lblFoodStamps
        '
        Me.lblFoodStamps.Location = New System.Drawing.Point(9, 60)
        Me.lblFoodStamps.Name = "lblFoodStamps"
        Me.lblFoodStamps.Size = New System.Drawing.Size(147, 13)
        Me.lblFoodStamps.TabIndex = 15
        Me.lblFoodStamps.Text = "Food Stamps/FDPID:"
        Me.lblFoodStamps.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFoodStamps.UseMnemonic = False
        '
        'lblMedicalAssistanceIDData
        '
        Me.lblMedicalAssistanceIDData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "MedicalAssistanceID", True))
        Me.lblMedicalAssistanceIDData.Location = New System.Drawing.Point(162, 38)
        Me.lblMedicalAssistanceIDData.Name = "lblMedicalAssistanceIDData"
        Me.lblMedicalAssistanceIDData.Size = New System.Drawing.Size(141, 13)
        Me.lblMedicalAssistanceIDData.TabIndex = 14
        Me.lblMedicalAssistanceIDData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMedicalAssistanceIDData.UseMnemonic = False
        '
        'lblMedicalAssistanceID
        '
        Me.lblMedicalAssistanceID.Location = New System.Drawing.Point(9, 38)
        Me.lblMedicalAssistanceID.Name = "lblMedicalAssistanceID"
        Me.lblMedicalAssistanceID.Size = New System.Drawing.Size(147, 13)
        Me.lblMedicalAssistanceID.TabIndex = 13
        Me.lblMedicalAssistanceID.Text = "Medical Assistance ID:"
        Me.lblMedicalAssistanceID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMedicalAssistanceID.UseMnemonic = False
        '
        'lblMedicalAssistanceData
        '
        Me.lblMedicalAssistanceData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "MedicalAssisstanceval", True))
        Me.lblMedicalAssistanceData.Location = New System.Drawing.Point(162, 16)
        Me.lblMedicalAssistanceData.Name = "lblMedicalAssistanceData"
        Me.lblMedicalAssistanceData.Size = New System.Drawing.Size(141, 13)
        Me.lblMedicalAssistanceData.TabIndex = 12
        Me.lblMedicalAssistanceData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMedicalAssistanceData.UseMnemonic = False
        '
        'lblMedicalAssistance
        '
        Me.lblMedicalAssistance.Location = New System.Drawing.Point(6, 16)
        Me.lblMedicalAssistance.Name = "lblMedicalAssistance"
        Me.lblMedicalAssistance.Size = New System.Drawing.Size(150, 13)
        Me.lblMedicalAssistance.TabIndex = 11
        Me.lblMedicalAssistance.Text = "Medical Assistance (Title XIX):"
        Me.lblMedicalAssistance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMedicalAssistance.UseMnemonic = False
        '
        'grpIncome
        '
        Me.grpIncome.Controls.Add(Me.lblIncomeStaffMemberData)
        Me.grpIncome.Controls.Add(Me.lblIncomeStaffMember)
        Me.grpIncome.Controls.Add(Me.lblIncomeProofData)
        Me.grpIncome.Controls.Add(Me.lblIncomeProof)
        Me.grpIncome.Controls.Add(Me.lblHouseholdSizeNumberData)
        Me.grpIncome.Controls.Add(Me.lblHouseholdSizeNumber)
        Me.grpIncome.Controls.Add(Me.lblYearlyTotalIncomeData)
        Me.grpIncome.Controls.Add(Me.lblYearlyTotalIncome)
        Me.grpIncome.Controls.Add(Me.lblIncomeRecordDateData)
        Me.grpIncome.Controls.Add(Me.lblIncomeRecordDate)
        Me.grpIncome.Controls.Add(Me.lblEconomicUnitData)
        Me.grpIncome.Controls.Add(Me.lblEconomicUnit)
        Me.grpIncome.ForeColor = System.Drawing.Color.Black
        Me.grpIncome.Location = New System.Drawing.Point(4, 382)
        Me.grpIncome.Name = "grpIncome"
        Me.grpIncome.Size = New System.Drawing.Size(317, 147)
        Me.grpIncome.TabIndex = 5
        Me.grpIncome.TabStop = False
        Me.grpIncome.Text = "Income"
        '
        'lblIncomeStaffMemberData
        '
        Me.lblIncomeStaffMemberData.AutoEllipsis = True
        Me.lblIncomeStaffMemberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Incstaffname", True))
        Me.lblIncomeStaffMemberData.Location = New System.Drawing.Point(139, 123)
        Me.lblIncomeStaffMemberData.Name = "lblIncomeStaffMemberData"
        Me.lblIncomeStaffMemberData.Size = New System.Drawing.Size(170, 13)
        Me.lblIncomeStaffMemberData.TabIndex = 14
        Me.lblIncomeStaffMemberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIncomeStaffMemberData.UseMnemonic = False
        '
        'lblIncomeStaffMember
        '
        Me.lblIncomeStaffMember.Location = New System.Drawing.Point(9, 124)
        Me.lblIncomeStaffMember.Name = "lblIncomeStaffMember"
        Me.lblIncomeStaffMember.Size = New System.Drawing.Size(126, 13)
        Me.lblIncomeStaffMember.TabIndex = 13
        Me.lblIncomeStaffMember.Text = "Staff Member:"
        Me.lblIncomeStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblIncomeStaffMember.UseMnemonic = False
        '
        'lblIncomeProofData
        '
        Me.lblIncomeProofData.AutoEllipsis = True
        Me.lblIncomeProofData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "ProofIncCd", True))
        Me.lblIncomeProofData.Location = New System.Drawing.Point(139, 102)
        Me.lblIncomeProofData.Name = "lblIncomeProofData"
        Me.lblIncomeProofData.Size = New System.Drawing.Size(170, 13)
        Me.lblIncomeProofData.TabIndex = 10
        Me.lblIncomeProofData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIncomeProofData.UseMnemonic = False
        '
        'lblIncomeProof
        '
        Me.lblIncomeProof.Location = New System.Drawing.Point(6, 103)
        Me.lblIncomeProof.Name = "lblIncomeProof"
        Me.lblIncomeProof.Size = New System.Drawing.Size(129, 13)
        Me.lblIncomeProof.TabIndex = 9
        Me.lblIncomeProof.Text = "Proof of Income:"
        Me.lblIncomeProof.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblIncomeProof.UseMnemonic = False
        '
        'lblHouseholdSizeNumberData
        '
        Me.lblHouseholdSizeNumberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "HouseholdSizeNr", True))
        Me.lblHouseholdSizeNumberData.Location = New System.Drawing.Point(139, 81)
        Me.lblHouseholdSizeNumberData.Name = "lblHouseholdSizeNumberData"
        Me.lblHouseholdSizeNumberData.Size = New System.Drawing.Size(170, 13)
        Me.lblHouseholdSizeNumberData.TabIndex = 8
        Me.lblHouseholdSizeNumberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHouseholdSizeNumberData.UseMnemonic = False
        '
        'lblHouseholdSizeNumber
        '
        Me.lblHouseholdSizeNumber.Location = New System.Drawing.Point(6, 82)
        Me.lblHouseholdSizeNumber.Name = "lblHouseholdSizeNumber"
        Me.lblHouseholdSizeNumber.Size = New System.Drawing.Size(129, 13)
        Me.lblHouseholdSizeNumber.TabIndex = 7
        Me.lblHouseholdSizeNumber.Text = "Household Size Number:"
        Me.lblHouseholdSizeNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHouseholdSizeNumber.UseMnemonic = False
        '
        'lblYearlyTotalIncomeData
        '
        Me.lblYearlyTotalIncomeData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "TotalYearlyIncomeAmtString", True))
        Me.lblYearlyTotalIncomeData.Location = New System.Drawing.Point(139, 60)
        Me.lblYearlyTotalIncomeData.Name = "lblYearlyTotalIncomeData"
        Me.lblYearlyTotalIncomeData.Size = New System.Drawing.Size(170, 13)
        Me.lblYearlyTotalIncomeData.TabIndex = 6
        Me.lblYearlyTotalIncomeData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblYearlyTotalIncomeData.UseMnemonic = False
        '
        'lblYearlyTotalIncome
        '
        Me.lblYearlyTotalIncome.Location = New System.Drawing.Point(6, 61)
        Me.lblYearlyTotalIncome.Name = "lblYearlyTotalIncome"
        Me.lblYearlyTotalIncome.Size = New System.Drawing.Size(129, 13)
        Me.lblYearlyTotalIncome.TabIndex = 5
        Me.lblYearlyTotalIncome.Text = "Total Yearly Income:"
        Me.lblYearlyTotalIncome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblYearlyTotalIncome.UseMnemonic = False
        '
        'lblIncomeRecordDateData
        '
        Me.lblIncomeRecordDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "incdetermRecdtString", True))
        Me.lblIncomeRecordDateData.Location = New System.Drawing.Point(139, 39)
        Me.lblIncomeRecordDateData.Name = "lblIncomeRecordDateData"
        Me.lblIncomeRecordDateData.Size = New System.Drawing.Size(170, 13)
        Me.lblIncomeRecordDateData.TabIndex = 4
        Me.lblIncomeRecordDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIncomeRecordDateData.UseMnemonic = False
        '
        'lblIncomeRecordDate
        '
        Me.lblIncomeRecordDate.Location = New System.Drawing.Point(9, 40)
        Me.lblIncomeRecordDate.Name = "lblIncomeRecordDate"
        Me.lblIncomeRecordDate.Size = New System.Drawing.Size(126, 13)
        Me.lblIncomeRecordDate.TabIndex = 3
        Me.lblIncomeRecordDate.Text = "Record Date:"
        Me.lblIncomeRecordDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblIncomeRecordDate.UseMnemonic = False
        '
        'lblEconomicUnitData
        '
        Me.lblEconomicUnitData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "IncomeFamilyDesc", True))
        Me.lblEconomicUnitData.Location = New System.Drawing.Point(139, 18)
        Me.lblEconomicUnitData.Name = "lblEconomicUnitData"
        Me.lblEconomicUnitData.Size = New System.Drawing.Size(170, 13)
        Me.lblEconomicUnitData.TabIndex = 2
        Me.lblEconomicUnitData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEconomicUnitData.UseMnemonic = False
        '
        'lblEconomicUnit
        '
        Me.lblEconomicUnit.Location = New System.Drawing.Point(6, 16)
        Me.lblEconomicUnit.Name = "lblEconomicUnit"
        Me.lblEconomicUnit.Size = New System.Drawing.Size(129, 16)
        Me.lblEconomicUnit.TabIndex = 1
        Me.lblEconomicUnit.Text = "Economic Unit:"
        Me.lblEconomicUnit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEconomicUnit.UseMnemonic = False
        '
        'grpAddress
        '
        Me.grpAddress.Controls.Add(Me.lblStateData)
        Me.grpAddress.Controls.Add(Me.lblResidencyDateData)
        Me.grpAddress.Controls.Add(Me.lblResidencyDate)
        Me.grpAddress.Controls.Add(Me.lblResidencyProofData)
        Me.grpAddress.Controls.Add(Me.lblZipCodeData)
        Me.grpAddress.Controls.Add(Me.lblResidencyProof)
        Me.grpAddress.Controls.Add(Me.lblZipCode)
        Me.grpAddress.Controls.Add(Me.lblCounty)
        Me.grpAddress.Controls.Add(Me.lblCountyData)
        Me.grpAddress.Controls.Add(Me.lblState)
        Me.grpAddress.Controls.Add(Me.lblCityData)
        Me.grpAddress.Controls.Add(Me.lblCity)
        Me.grpAddress.Controls.Add(Me.lblAddressLine1Data)
        Me.grpAddress.Controls.Add(Me.lblAddressLine1)
        Me.grpAddress.Controls.Add(Me.lblAddressEffectiveDateData)
        Me.grpAddress.Controls.Add(Me.lblAddressEffectiveDate)
        Me.grpAddress.ForeColor = System.Drawing.Color.Black
        Me.grpAddress.Location = New System.Drawing.Point(327, 288)
        Me.grpAddress.Name = "grpAddress"
        Me.grpAddress.Size = New System.Drawing.Size(308, 184)
        Me.grpAddress.TabIndex = 4
        Me.grpAddress.TabStop = False
        Me.grpAddress.Text = "Residency / Address"
        '
        'lblStateData
        '
        Me.lblStateData.AutoSize = True
        Me.lblStateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "State", True))
        Me.lblStateData.Location = New System.Drawing.Point(145, 138)
        Me.lblStateData.MinimumSize = New System.Drawing.Size(156, 13)
        Me.lblStateData.Name = "lblStateData"
        Me.lblStateData.Size = New System.Drawing.Size(156, 13)
        Me.lblStateData.TabIndex = 25
        Me.lblStateData.UseMnemonic = False
        '
        'lblResidencyDateData
        '
        Me.lblResidencyDateData.AutoEllipsis = True
        Me.lblResidencyDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "ResidencyRecordedDate", True))
        Me.lblResidencyDateData.Location = New System.Drawing.Point(145, 21)
        Me.lblResidencyDateData.Name = "lblResidencyDateData"
        Me.lblResidencyDateData.Size = New System.Drawing.Size(158, 13)
        Me.lblResidencyDateData.TabIndex = 24
        Me.lblResidencyDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblResidencyDateData.UseMnemonic = False
        '
        'lblResidencyDate
        '
        Me.lblResidencyDate.Location = New System.Drawing.Point(2, 21)
        Me.lblResidencyDate.Name = "lblResidencyDate"
        Me.lblResidencyDate.Size = New System.Drawing.Size(138, 13)
        Me.lblResidencyDate.TabIndex = 23
        Me.lblResidencyDate.Text = "Residency Record Date:"
        Me.lblResidencyDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblResidencyDate.UseMnemonic = False
        '
        'lblResidencyProofData
        '
        Me.lblResidencyProofData.AutoEllipsis = True
        Me.lblResidencyProofData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "proofaddr", True))
        Me.lblResidencyProofData.Location = New System.Drawing.Point(145, 38)
        Me.lblResidencyProofData.Name = "lblResidencyProofData"
        Me.lblResidencyProofData.Size = New System.Drawing.Size(158, 13)
        Me.lblResidencyProofData.TabIndex = 12
        Me.lblResidencyProofData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblResidencyProofData.UseMnemonic = False
        '
        'lblZipCodeData
        '
        Me.lblZipCodeData.AutoSize = True
        Me.lblZipCodeData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "ZipCode", True))
        Me.lblZipCodeData.Location = New System.Drawing.Point(145, 156)
        Me.lblZipCodeData.MinimumSize = New System.Drawing.Size(156, 13)
        Me.lblZipCodeData.Name = "lblZipCodeData"
        Me.lblZipCodeData.Size = New System.Drawing.Size(156, 13)
        Me.lblZipCodeData.TabIndex = 21
        Me.lblZipCodeData.UseMnemonic = False
        '
        'lblResidencyProof
        '
        Me.lblResidencyProof.Location = New System.Drawing.Point(11, 38)
        Me.lblResidencyProof.Name = "lblResidencyProof"
        Me.lblResidencyProof.Size = New System.Drawing.Size(129, 13)
        Me.lblResidencyProof.TabIndex = 11
        Me.lblResidencyProof.Text = "Proof of Residency:"
        Me.lblResidencyProof.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblResidencyProof.UseMnemonic = False
        '
        'lblZipCode
        '
        Me.lblZipCode.AutoSize = True
        Me.lblZipCode.Location = New System.Drawing.Point(87, 156)
        Me.lblZipCode.Name = "lblZipCode"
        Me.lblZipCode.Size = New System.Drawing.Size(55, 13)
        Me.lblZipCode.TabIndex = 20
        Me.lblZipCode.Text = "ZIP Code:"
        Me.lblZipCode.UseMnemonic = False
        '
        'lblCounty
        '
        Me.lblCounty.AutoSize = True
        Me.lblCounty.Location = New System.Drawing.Point(94, 120)
        Me.lblCounty.Name = "lblCounty"
        Me.lblCounty.Size = New System.Drawing.Size(46, 13)
        Me.lblCounty.TabIndex = 19
        Me.lblCounty.Text = "County:"
        Me.lblCounty.UseMnemonic = False
        '
        'lblCountyData
        '
        Me.lblCountyData.AutoEllipsis = True
        Me.lblCountyData.AutoSize = True
        Me.lblCountyData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "CountyNm", True))
        Me.lblCountyData.Location = New System.Drawing.Point(145, 120)
        Me.lblCountyData.MinimumSize = New System.Drawing.Size(156, 13)
        Me.lblCountyData.Name = "lblCountyData"
        Me.lblCountyData.Size = New System.Drawing.Size(156, 13)
        Me.lblCountyData.TabIndex = 18
        Me.lblCountyData.UseMnemonic = False
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(103, 138)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(37, 13)
        Me.lblState.TabIndex = 17
        Me.lblState.Text = "State:"
        Me.lblState.UseMnemonic = False
        '
        'lblCityData
        '
        Me.lblCityData.AutoEllipsis = True
        Me.lblCityData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "City", True))
        Me.lblCityData.Location = New System.Drawing.Point(145, 102)
        Me.lblCityData.Name = "lblCityData"
        Me.lblCityData.Size = New System.Drawing.Size(156, 13)
        Me.lblCityData.TabIndex = 16
        Me.lblCityData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCityData.UseMnemonic = False
        '
        'lblCity
        '
        Me.lblCity.Location = New System.Drawing.Point(2, 102)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(138, 13)
        Me.lblCity.TabIndex = 15
        Me.lblCity.Text = "City:"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCity.UseMnemonic = False
        '
        'lblAddressLine1Data
        '
        Me.lblAddressLine1Data.AllowDrop = True
        Me.lblAddressLine1Data.AutoEllipsis = True
        Me.lblAddressLine1Data.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "StreetAddrLine1", True))
        Me.lblAddressLine1Data.Location = New System.Drawing.Point(145, 84)
        Me.lblAddressLine1Data.Name = "lblAddressLine1Data"
        Me.lblAddressLine1Data.Size = New System.Drawing.Size(156, 13)
        Me.lblAddressLine1Data.TabIndex = 14
        Me.lblAddressLine1Data.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAddressLine1Data.UseMnemonic = False
        '
        'lblAddressLine1
        '
        Me.lblAddressLine1.Location = New System.Drawing.Point(2, 84)
        Me.lblAddressLine1.Name = "lblAddressLine1"
        Me.lblAddressLine1.Size = New System.Drawing.Size(138, 13)
        Me.lblAddressLine1.TabIndex = 13
        Me.lblAddressLine1.Text = "Address Line 1:"
        Me.lblAddressLine1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAddressLine1.UseMnemonic = False
        '
        'lblAddressEffectiveDateData
        '
        Me.lblAddressEffectiveDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "AddressEffectiveDt", True))
        Me.lblAddressEffectiveDateData.Location = New System.Drawing.Point(145, 66)
        Me.lblAddressEffectiveDateData.Name = "lblAddressEffectiveDateData"
        Me.lblAddressEffectiveDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblAddressEffectiveDateData.TabIndex = 12
        Me.lblAddressEffectiveDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAddressEffectiveDateData.UseMnemonic = False
        '
        'lblAddressEffectiveDate
        '
        Me.lblAddressEffectiveDate.Location = New System.Drawing.Point(2, 66)
        Me.lblAddressEffectiveDate.Name = "lblAddressEffectiveDate"
        Me.lblAddressEffectiveDate.Size = New System.Drawing.Size(138, 13)
        Me.lblAddressEffectiveDate.TabIndex = 11
        Me.lblAddressEffectiveDate.Text = "Effective Date:"
        Me.lblAddressEffectiveDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAddressEffectiveDate.UseMnemonic = False
        '
        'grpIdentity
        '
        Me.grpIdentity.Controls.Add(Me.lblIdentityStaffMemberData)
        Me.grpIdentity.Controls.Add(Me.lblIdentityStaffMember)
        Me.grpIdentity.Controls.Add(Me.lblPhysicallyPresentData)
        Me.grpIdentity.Controls.Add(Me.lblPhysicallyPresent)
        Me.grpIdentity.Controls.Add(Me.lblIdentityProofData)
        Me.grpIdentity.Controls.Add(Me.lblIdentityProof)
        Me.grpIdentity.Controls.Add(Me.lblIdentityRecordDateData)
        Me.grpIdentity.Controls.Add(Me.lblIdentityRecordDate)
        Me.grpIdentity.ForeColor = System.Drawing.Color.Black
        Me.grpIdentity.Location = New System.Drawing.Point(3, 271)
        Me.grpIdentity.Name = "grpIdentity"
        Me.grpIdentity.Size = New System.Drawing.Size(317, 105)
        Me.grpIdentity.TabIndex = 3
        Me.grpIdentity.TabStop = False
        Me.grpIdentity.Text = "Identity"
        '
        'lblIdentityStaffMemberData
        '
        Me.lblIdentityStaffMemberData.AutoEllipsis = True
        Me.lblIdentityStaffMemberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Idstaffname", True))
        Me.lblIdentityStaffMemberData.Location = New System.Drawing.Point(133, 82)
        Me.lblIdentityStaffMemberData.Name = "lblIdentityStaffMemberData"
        Me.lblIdentityStaffMemberData.Size = New System.Drawing.Size(177, 13)
        Me.lblIdentityStaffMemberData.TabIndex = 8
        Me.lblIdentityStaffMemberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIdentityStaffMemberData.UseMnemonic = False
        '
        'lblIdentityStaffMember
        '
        Me.lblIdentityStaffMember.Location = New System.Drawing.Point(26, 82)
        Me.lblIdentityStaffMember.Name = "lblIdentityStaffMember"
        Me.lblIdentityStaffMember.Size = New System.Drawing.Size(102, 13)
        Me.lblIdentityStaffMember.TabIndex = 7
        Me.lblIdentityStaffMember.Text = "Staff Member:"
        Me.lblIdentityStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblIdentityStaffMember.UseMnemonic = False
        '
        'lblPhysicallyPresentData
        '
        Me.lblPhysicallyPresentData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Physicalseen", True))
        Me.lblPhysicallyPresentData.Location = New System.Drawing.Point(133, 60)
        Me.lblPhysicallyPresentData.Name = "lblPhysicallyPresentData"
        Me.lblPhysicallyPresentData.Size = New System.Drawing.Size(177, 13)
        Me.lblPhysicallyPresentData.TabIndex = 6
        Me.lblPhysicallyPresentData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPhysicallyPresentData.UseMnemonic = False
        '
        'lblPhysicallyPresent
        '
        Me.lblPhysicallyPresent.Location = New System.Drawing.Point(20, 60)
        Me.lblPhysicallyPresent.Name = "lblPhysicallyPresent"
        Me.lblPhysicallyPresent.Size = New System.Drawing.Size(108, 13)
        Me.lblPhysicallyPresent.TabIndex = 5
        Me.lblPhysicallyPresent.Text = "Physically Present:"
        Me.lblPhysicallyPresent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPhysicallyPresent.UseMnemonic = False
        '
        'lblIdentityProofData
        '
        Me.lblIdentityProofData.AutoEllipsis = True
        Me.lblIdentityProofData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "ProofIdCd", True))
        Me.lblIdentityProofData.Location = New System.Drawing.Point(133, 38)
        Me.lblIdentityProofData.Name = "lblIdentityProofData"
        Me.lblIdentityProofData.Size = New System.Drawing.Size(177, 13)
        Me.lblIdentityProofData.TabIndex = 4
        Me.lblIdentityProofData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIdentityProofData.UseMnemonic = False
        '
        'lblIdentityProof
        '
        Me.lblIdentityProof.Location = New System.Drawing.Point(17, 38)
        Me.lblIdentityProof.Name = "lblIdentityProof"
        Me.lblIdentityProof.Size = New System.Drawing.Size(111, 13)
        Me.lblIdentityProof.TabIndex = 3
        Me.lblIdentityProof.Text = "Proof of Identity:"
        Me.lblIdentityProof.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblIdentityProof.UseMnemonic = False
        '
        'lblIdentityRecordDateData
        '
        Me.lblIdentityRecordDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Eligrecdtdate", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "MM/dd/yyyy hh:mm tt"))
        Me.lblIdentityRecordDateData.Location = New System.Drawing.Point(133, 18)
        Me.lblIdentityRecordDateData.Name = "lblIdentityRecordDateData"
        Me.lblIdentityRecordDateData.Size = New System.Drawing.Size(177, 13)
        Me.lblIdentityRecordDateData.TabIndex = 2
        Me.lblIdentityRecordDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIdentityRecordDateData.UseMnemonic = False
        '
        'lblIdentityRecordDate
        '
        Me.lblIdentityRecordDate.Location = New System.Drawing.Point(20, 16)
        Me.lblIdentityRecordDate.Name = "lblIdentityRecordDate"
        Me.lblIdentityRecordDate.Size = New System.Drawing.Size(108, 16)
        Me.lblIdentityRecordDate.TabIndex = 1
        Me.lblIdentityRecordDate.Text = "Record Date:"
        Me.lblIdentityRecordDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblIdentityRecordDate.UseMnemonic = False
        '
        'grpCertification
        '
        Me.grpCertification.Controls.Add(Me.lblCertCategoryData)
        Me.grpCertification.Controls.Add(Me.lblCertCategory)
        Me.grpCertification.Controls.Add(Me.lblMissingProofData)
        Me.grpCertification.Controls.Add(Me.lblMissingProof)
        Me.grpCertification.Controls.Add(Me.lblProvisionalCertData)
        Me.grpCertification.Controls.Add(Me.lblProvisionalCert)
        Me.grpCertification.Controls.Add(Me.lblCertStaffMemberData)
        Me.grpCertification.Controls.Add(Me.lblCertStaffMember)
        Me.grpCertification.Controls.Add(Me.lblCatEligEndDateData)
        Me.grpCertification.Controls.Add(Me.lblCatEligEndDate)
        Me.grpCertification.Controls.Add(Me.lblCertificationEndDateData)
        Me.grpCertification.Controls.Add(Me.lblCertificationEndDate)
        Me.grpCertification.Controls.Add(Me.lblCertificationStartDateData)
        Me.grpCertification.Controls.Add(Me.lblCertificationStartDate)
        Me.grpCertification.ForeColor = System.Drawing.Color.Black
        Me.grpCertification.Location = New System.Drawing.Point(326, 115)
        Me.grpCertification.Name = "grpCertification"
        Me.grpCertification.Size = New System.Drawing.Size(308, 167)
        Me.grpCertification.TabIndex = 2
        Me.grpCertification.TabStop = False
        Me.grpCertification.Text = "Certification"
        '
        'lblCertCategoryData
        '
        Me.lblCertCategoryData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "CertificationCategory", True))
        Me.lblCertCategoryData.Location = New System.Drawing.Point(146, 58)
        Me.lblCertCategoryData.Name = "lblCertCategoryData"
        Me.lblCertCategoryData.Size = New System.Drawing.Size(156, 13)
        Me.lblCertCategoryData.TabIndex = 24
        Me.lblCertCategoryData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCertCategoryData.UseMnemonic = False
        '
        'lblCertCategory
        '
        Me.lblCertCategory.AutoSize = True
        Me.lblCertCategory.Location = New System.Drawing.Point(24, 58)
        Me.lblCertCategory.Name = "lblCertCategory"
        Me.lblCertCategory.Size = New System.Drawing.Size(117, 13)
        Me.lblCertCategory.TabIndex = 23
        Me.lblCertCategory.Text = "Certification Category:"
        Me.lblCertCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCertCategory.UseMnemonic = False
        '
        'lblMissingProofData
        '
        Me.lblMissingProofData.AutoEllipsis = True
        Me.lblMissingProofData.Location = New System.Drawing.Point(146, 145)
        Me.lblMissingProofData.Name = "lblMissingProofData"
        Me.lblMissingProofData.Size = New System.Drawing.Size(156, 13)
        Me.lblMissingProofData.TabIndex = 22
        Me.lblMissingProofData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMissingProofData.UseMnemonic = False
        '
        'lblMissingProof
        '
        Me.lblMissingProof.AutoSize = True
        Me.lblMissingProof.Location = New System.Drawing.Point(67, 145)
        Me.lblMissingProof.Name = "lblMissingProof"
        Me.lblMissingProof.Size = New System.Drawing.Size(74, 13)
        Me.lblMissingProof.TabIndex = 21
        Me.lblMissingProof.Text = "Missing Proof:"
        Me.lblMissingProof.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMissingProof.UseMnemonic = False
        '
        'lblProvisionalCertData
        '
        Me.lblProvisionalCertData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "ProvCertVal", True))
        Me.lblProvisionalCertData.Location = New System.Drawing.Point(146, 123)
        Me.lblProvisionalCertData.Name = "lblProvisionalCertData"
        Me.lblProvisionalCertData.Size = New System.Drawing.Size(156, 13)
        Me.lblProvisionalCertData.TabIndex = 20
        Me.lblProvisionalCertData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProvisionalCertData.UseMnemonic = False
        '
        'lblProvisionalCert
        '
        Me.lblProvisionalCert.AutoSize = True
        Me.lblProvisionalCert.Location = New System.Drawing.Point(55, 123)
        Me.lblProvisionalCert.Name = "lblProvisionalCert"
        Me.lblProvisionalCert.Size = New System.Drawing.Size(86, 13)
        Me.lblProvisionalCert.TabIndex = 19
        Me.lblProvisionalCert.Text = "Provisional Cert:"
        Me.lblProvisionalCert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblProvisionalCert.UseMnemonic = False
        '
        'lblCertStaffMemberData
        '
        Me.lblCertStaffMemberData.AutoEllipsis = True
        Me.lblCertStaffMemberData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Certstaffname", True))
        Me.lblCertStaffMemberData.Location = New System.Drawing.Point(146, 101)
        Me.lblCertStaffMemberData.Name = "lblCertStaffMemberData"
        Me.lblCertStaffMemberData.Size = New System.Drawing.Size(156, 13)
        Me.lblCertStaffMemberData.TabIndex = 18
        Me.lblCertStaffMemberData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCertStaffMemberData.UseMnemonic = False
        '
        'lblCertStaffMember
        '
        Me.lblCertStaffMember.AutoSize = True
        Me.lblCertStaffMember.Location = New System.Drawing.Point(65, 101)
        Me.lblCertStaffMember.Name = "lblCertStaffMember"
        Me.lblCertStaffMember.Size = New System.Drawing.Size(76, 13)
        Me.lblCertStaffMember.TabIndex = 17
        Me.lblCertStaffMember.Text = "Staff Member:"
        Me.lblCertStaffMember.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCertStaffMember.UseMnemonic = False
        '
        'lblCatEligEndDateData
        '
        Me.lblCatEligEndDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "CategoricalEligibilityEndDtDate", True))
        Me.lblCatEligEndDateData.Location = New System.Drawing.Point(146, 79)
        Me.lblCatEligEndDateData.Name = "lblCatEligEndDateData"
        Me.lblCatEligEndDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblCatEligEndDateData.TabIndex = 16
        Me.lblCatEligEndDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCatEligEndDateData.UseMnemonic = False
        '
        'lblCatEligEndDate
        '
        Me.lblCatEligEndDate.AutoSize = True
        Me.lblCatEligEndDate.Location = New System.Drawing.Point(47, 79)
        Me.lblCatEligEndDate.Name = "lblCatEligEndDate"
        Me.lblCatEligEndDate.Size = New System.Drawing.Size(94, 13)
        Me.lblCatEligEndDate.TabIndex = 15
        Me.lblCatEligEndDate.Text = "Cat Elig End Date:"
        Me.lblCatEligEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCatEligEndDate.UseMnemonic = False
        '
        'lblCertificationEndDateData
        '
        Me.lblCertificationEndDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "CertendDt", True))
        Me.lblCertificationEndDateData.Location = New System.Drawing.Point(146, 38)
        Me.lblCertificationEndDateData.Name = "lblCertificationEndDateData"
        Me.lblCertificationEndDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblCertificationEndDateData.TabIndex = 14
        Me.lblCertificationEndDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCertificationEndDateData.UseMnemonic = False
        '
        'lblCertificationEndDate
        '
        Me.lblCertificationEndDate.AutoSize = True
        Me.lblCertificationEndDate.Location = New System.Drawing.Point(25, 38)
        Me.lblCertificationEndDate.Name = "lblCertificationEndDate"
        Me.lblCertificationEndDate.Size = New System.Drawing.Size(116, 13)
        Me.lblCertificationEndDate.TabIndex = 13
        Me.lblCertificationEndDate.Text = "Certification End Date:"
        Me.lblCertificationEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCertificationEndDate.UseMnemonic = False
        '
        'lblCertificationStartDateData
        '
        Me.lblCertificationStartDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "CertstDt", True))
        Me.lblCertificationStartDateData.Location = New System.Drawing.Point(146, 16)
        Me.lblCertificationStartDateData.Name = "lblCertificationStartDateData"
        Me.lblCertificationStartDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblCertificationStartDateData.TabIndex = 12
        Me.lblCertificationStartDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCertificationStartDateData.UseMnemonic = False
        '
        'lblCertificationStartDate
        '
        Me.lblCertificationStartDate.AutoSize = True
        Me.lblCertificationStartDate.Location = New System.Drawing.Point(19, 16)
        Me.lblCertificationStartDate.Name = "lblCertificationStartDate"
        Me.lblCertificationStartDate.Size = New System.Drawing.Size(122, 13)
        Me.lblCertificationStartDate.TabIndex = 11
        Me.lblCertificationStartDate.Text = "Certification Start Date:"
        Me.lblCertificationStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCertificationStartDate.UseMnemonic = False
        '
        'grpApplication
        '
        Me.grpApplication.Controls.Add(Me.lblVOCLastCertEndDateData)
        Me.grpApplication.Controls.Add(Me.lblVOCLastCertEndDate)
        Me.grpApplication.Controls.Add(Me.lblVOCLastCertBeginDateData)
        Me.grpApplication.Controls.Add(Me.lblVOCLastCertBeginDate)
        Me.grpApplication.Controls.Add(Me.lblApplicationDateData)
        Me.grpApplication.Controls.Add(Me.lblApplicationDate)
        Me.grpApplication.Controls.Add(Me.lblApplicationTypeData)
        Me.grpApplication.Controls.Add(Me.lblApplicationType)
        Me.grpApplication.ForeColor = System.Drawing.Color.Black
        Me.grpApplication.Location = New System.Drawing.Point(327, 3)
        Me.grpApplication.Name = "grpApplication"
        Me.grpApplication.Size = New System.Drawing.Size(308, 106)
        Me.grpApplication.TabIndex = 1
        Me.grpApplication.TabStop = False
        Me.grpApplication.Text = "Application"
        '
        'lblVOCLastCertEndDateData
        '
        Me.lblVOCLastCertEndDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "VOCLastCertEndDate", True))
        Me.lblVOCLastCertEndDateData.Location = New System.Drawing.Point(146, 82)
        Me.lblVOCLastCertEndDateData.Name = "lblVOCLastCertEndDateData"
        Me.lblVOCLastCertEndDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblVOCLastCertEndDateData.TabIndex = 18
        Me.lblVOCLastCertEndDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVOCLastCertEndDateData.UseMnemonic = False
        '
        'lblVOCLastCertEndDate
        '
        Me.lblVOCLastCertEndDate.Location = New System.Drawing.Point(9, 82)
        Me.lblVOCLastCertEndDate.Name = "lblVOCLastCertEndDate"
        Me.lblVOCLastCertEndDate.Size = New System.Drawing.Size(131, 13)
        Me.lblVOCLastCertEndDate.TabIndex = 17
        Me.lblVOCLastCertEndDate.Text = "VOC Last Cert End Date:"
        Me.lblVOCLastCertEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVOCLastCertEndDate.UseMnemonic = False
        '
        'lblVOCLastCertBeginDateData
        '
        Me.lblVOCLastCertBeginDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "VOCLastCertBeginDt", True))
        Me.lblVOCLastCertBeginDateData.Location = New System.Drawing.Point(146, 60)
        Me.lblVOCLastCertBeginDateData.Name = "lblVOCLastCertBeginDateData"
        Me.lblVOCLastCertBeginDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblVOCLastCertBeginDateData.TabIndex = 16
        Me.lblVOCLastCertBeginDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVOCLastCertBeginDateData.UseMnemonic = False
        '
        'lblVOCLastCertBeginDate
        '
        Me.lblVOCLastCertBeginDate.Location = New System.Drawing.Point(6, 60)
        Me.lblVOCLastCertBeginDate.Name = "lblVOCLastCertBeginDate"
        Me.lblVOCLastCertBeginDate.Size = New System.Drawing.Size(134, 13)
        Me.lblVOCLastCertBeginDate.TabIndex = 15
        Me.lblVOCLastCertBeginDate.Text = "VOC Last Cert Begin Date:"
        Me.lblVOCLastCertBeginDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVOCLastCertBeginDate.UseMnemonic = False
        '
        'lblApplicationDateData
        '
        Me.lblApplicationDateData.AllowDrop = True
        Me.lblApplicationDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Appdt", True))
        Me.lblApplicationDateData.Location = New System.Drawing.Point(146, 38)
        Me.lblApplicationDateData.Name = "lblApplicationDateData"
        Me.lblApplicationDateData.Size = New System.Drawing.Size(156, 13)
        Me.lblApplicationDateData.TabIndex = 14
        Me.lblApplicationDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblApplicationDateData.UseMnemonic = False
        '
        'lblApplicationDate
        '
        Me.lblApplicationDate.Location = New System.Drawing.Point(9, 38)
        Me.lblApplicationDate.Name = "lblApplicationDate"
        Me.lblApplicationDate.Size = New System.Drawing.Size(131, 13)
        Me.lblApplicationDate.TabIndex = 13
        Me.lblApplicationDate.Text = "Application Date:"
        Me.lblApplicationDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblApplicationDate.UseMnemonic = False
        '
        'lblApplicationTypeData
        '
        Me.lblApplicationTypeData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "AppCd", True))
        Me.lblApplicationTypeData.Location = New System.Drawing.Point(146, 16)
        Me.lblApplicationTypeData.Name = "lblApplicationTypeData"
        Me.lblApplicationTypeData.Size = New System.Drawing.Size(156, 13)
        Me.lblApplicationTypeData.TabIndex = 12
        Me.lblApplicationTypeData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblApplicationTypeData.UseMnemonic = False
        '
        'lblApplicationType
        '
        Me.lblApplicationType.Location = New System.Drawing.Point(9, 16)
        Me.lblApplicationType.Name = "lblApplicationType"
        Me.lblApplicationType.Size = New System.Drawing.Size(131, 13)
        Me.lblApplicationType.TabIndex = 11
        Me.lblApplicationType.Text = "Application Type:"
        Me.lblApplicationType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblApplicationType.UseMnemonic = False
        '
        'grpParticipant
        '
        Me.grpParticipant.Controls.Add(Me.lblEndorserNameData)
        Me.grpParticipant.Controls.Add(Me.lblEndorserName)
        Me.grpParticipant.Controls.Add(Me.lblFBIssuanceData)
        Me.grpParticipant.Controls.Add(Me.lblFBIssuance)
        Me.grpParticipant.Controls.Add(Me.lblParticipantCategoryData)
        Me.grpParticipant.Controls.Add(Me.lblParticipantCategory)
        Me.grpParticipant.Controls.Add(Me.lblSexData)
        Me.grpParticipant.Controls.Add(Me.lblSex)
        Me.grpParticipant.Controls.Add(Me.lblHispanicData)
        Me.grpParticipant.Controls.Add(Me.lblHispanic)
        Me.grpParticipant.Controls.Add(Me.lblRacesData)
        Me.grpParticipant.Controls.Add(Me.lblRaces)
        Me.grpParticipant.Controls.Add(Me.lblCurrentGAAData)
        Me.grpParticipant.Controls.Add(Me.lblCurrentGAA)
        Me.grpParticipant.Controls.Add(Me.lblCurrentAgeData)
        Me.grpParticipant.Controls.Add(Me.lblCurrentAge)
        Me.grpParticipant.Controls.Add(Me.lblBirthDateData)
        Me.grpParticipant.Controls.Add(Me.lblBirthDate)
        Me.grpParticipant.Controls.Add(Me.lblPersonIDData)
        Me.grpParticipant.Controls.Add(Me.lblPersonID)
        Me.grpParticipant.Controls.Add(Me.lblParticipantNameData)
        Me.grpParticipant.Controls.Add(Me.lblParticipantName)
        Me.grpParticipant.ForeColor = System.Drawing.Color.Black
        Me.grpParticipant.Location = New System.Drawing.Point(3, 3)
        Me.grpParticipant.Name = "grpParticipant"
        Me.grpParticipant.Size = New System.Drawing.Size(317, 262)
        Me.grpParticipant.TabIndex = 0
        Me.grpParticipant.TabStop = False
        Me.grpParticipant.Text = "Participant"
        '
        'lblEndorserNameData
        '
        Me.lblEndorserNameData.AllowDrop = True
        Me.lblEndorserNameData.AutoEllipsis = True
        Me.lblEndorserNameData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "EndorserName", True))
        Me.lblEndorserNameData.Location = New System.Drawing.Point(119, 236)
        Me.lblEndorserNameData.Name = "lblEndorserNameData"
        Me.lblEndorserNameData.Size = New System.Drawing.Size(191, 13)
        Me.lblEndorserNameData.TabIndex = 22
        Me.lblEndorserNameData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEndorserNameData.UseMnemonic = False
        '
        'lblEndorserName
        '
        Me.lblEndorserName.Location = New System.Drawing.Point(7, 236)
        Me.lblEndorserName.Name = "lblEndorserName"
        Me.lblEndorserName.Size = New System.Drawing.Size(108, 13)
        Me.lblEndorserName.TabIndex = 21
        Me.lblEndorserName.Text = "Endorser Name :"
        Me.lblEndorserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEndorserName.UseMnemonic = False
        '
        'lblFBIssuanceData
        '
        Me.lblFBIssuanceData.AutoEllipsis = True
        Me.lblFBIssuanceData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "FIcd", True))
        Me.lblFBIssuanceData.Location = New System.Drawing.Point(119, 214)
        Me.lblFBIssuanceData.Name = "lblFBIssuanceData"
        Me.lblFBIssuanceData.Size = New System.Drawing.Size(191, 13)
        Me.lblFBIssuanceData.TabIndex = 20
        Me.lblFBIssuanceData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFBIssuanceData.UseMnemonic = False
        '
        'lblFBIssuance
        '
        Me.lblFBIssuance.Location = New System.Drawing.Point(7, 214)
        Me.lblFBIssuance.Name = "lblFBIssuance"
        Me.lblFBIssuance.Size = New System.Drawing.Size(108, 13)
        Me.lblFBIssuance.TabIndex = 19
        Me.lblFBIssuance.Text = "FB Issuance:"
        Me.lblFBIssuance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFBIssuance.UseMnemonic = False
        '
        'lblParticipantCategoryData
        '
        Me.lblParticipantCategoryData.AutoEllipsis = True
        Me.lblParticipantCategoryData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "category", True))
        Me.lblParticipantCategoryData.Location = New System.Drawing.Point(119, 192)
        Me.lblParticipantCategoryData.Name = "lblParticipantCategoryData"
        Me.lblParticipantCategoryData.Size = New System.Drawing.Size(191, 13)
        Me.lblParticipantCategoryData.TabIndex = 18
        Me.lblParticipantCategoryData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblParticipantCategoryData.UseMnemonic = False
        '
        'lblParticipantCategory
        '
        Me.lblParticipantCategory.Location = New System.Drawing.Point(7, 192)
        Me.lblParticipantCategory.Name = "lblParticipantCategory"
        Me.lblParticipantCategory.Size = New System.Drawing.Size(108, 13)
        Me.lblParticipantCategory.TabIndex = 17
        Me.lblParticipantCategory.Text = "Category:"
        Me.lblParticipantCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblParticipantCategory.UseMnemonic = False
        '
        'lblSexData
        '
        Me.lblSexData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Sex", True))
        Me.lblSexData.Location = New System.Drawing.Point(119, 170)
        Me.lblSexData.Name = "lblSexData"
        Me.lblSexData.Size = New System.Drawing.Size(191, 13)
        Me.lblSexData.TabIndex = 16
        Me.lblSexData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSexData.UseMnemonic = False
        '
        'lblSex
        '
        Me.lblSex.Location = New System.Drawing.Point(10, 170)
        Me.lblSex.Name = "lblSex"
        Me.lblSex.Size = New System.Drawing.Size(105, 13)
        Me.lblSex.TabIndex = 15
        Me.lblSex.Text = "Sex:"
        Me.lblSex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSex.UseMnemonic = False
        '
        'lblHispanicData
        '
        Me.lblHispanicData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "Hispval", True))
        Me.lblHispanicData.Location = New System.Drawing.Point(119, 148)
        Me.lblHispanicData.Name = "lblHispanicData"
        Me.lblHispanicData.Size = New System.Drawing.Size(191, 13)
        Me.lblHispanicData.TabIndex = 14
        Me.lblHispanicData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHispanicData.UseMnemonic = False
        '
        'lblHispanic
        '
        Me.lblHispanic.Location = New System.Drawing.Point(10, 148)
        Me.lblHispanic.Name = "lblHispanic"
        Me.lblHispanic.Size = New System.Drawing.Size(105, 13)
        Me.lblHispanic.TabIndex = 13
        Me.lblHispanic.Text = "Hispanic:"
        Me.lblHispanic.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHispanic.UseMnemonic = False
        '
        'lblRacesData
        '
        Me.lblRacesData.AutoEllipsis = True
        Me.lblRacesData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "RaceCode", True))
        Me.lblRacesData.Location = New System.Drawing.Point(119, 126)
        Me.lblRacesData.Name = "lblRacesData"
        Me.lblRacesData.Size = New System.Drawing.Size(191, 13)
        Me.lblRacesData.TabIndex = 12
        Me.lblRacesData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRacesData.UseMnemonic = False
        '
        'lblRaces
        '
        Me.lblRaces.Location = New System.Drawing.Point(10, 126)
        Me.lblRaces.Name = "lblRaces"
        Me.lblRaces.Size = New System.Drawing.Size(105, 13)
        Me.lblRaces.TabIndex = 11
        Me.lblRaces.Text = "Races:"
        Me.lblRaces.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRaces.UseMnemonic = False
        '
        'lblCurrentGAAData
        '
        Me.lblCurrentGAAData.Location = New System.Drawing.Point(119, 104)
        Me.lblCurrentGAAData.Name = "lblCurrentGAAData"
        Me.lblCurrentGAAData.Size = New System.Drawing.Size(191, 13)
        Me.lblCurrentGAAData.TabIndex = 10
        Me.lblCurrentGAAData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCurrentGAAData.UseMnemonic = False
        '
        'lblCurrentGAA
        '
        Me.lblCurrentGAA.Location = New System.Drawing.Point(13, 104)
        Me.lblCurrentGAA.Name = "lblCurrentGAA"
        Me.lblCurrentGAA.Size = New System.Drawing.Size(102, 13)
        Me.lblCurrentGAA.TabIndex = 9
        Me.lblCurrentGAA.Text = "CA:"
        Me.lblCurrentGAA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCurrentGAA.UseMnemonic = False
        '
        'lblCurrentAgeData
        '
        Me.lblCurrentAgeData.Location = New System.Drawing.Point(119, 82)
        Me.lblCurrentAgeData.Name = "lblCurrentAgeData"
        Me.lblCurrentAgeData.Size = New System.Drawing.Size(191, 13)
        Me.lblCurrentAgeData.TabIndex = 8
        Me.lblCurrentAgeData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCurrentAgeData.UseMnemonic = False
        '
        'lblCurrentAge
        '
        Me.lblCurrentAge.Location = New System.Drawing.Point(13, 82)
        Me.lblCurrentAge.Name = "lblCurrentAge"
        Me.lblCurrentAge.Size = New System.Drawing.Size(102, 13)
        Me.lblCurrentAge.TabIndex = 7
        Me.lblCurrentAge.Text = "Age:"
        Me.lblCurrentAge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCurrentAge.UseMnemonic = False
        '
        'lblBirthDateData
        '
        Me.lblBirthDateData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "BirthDtStr", True))
        Me.lblBirthDateData.Location = New System.Drawing.Point(119, 60)
        Me.lblBirthDateData.Name = "lblBirthDateData"
        Me.lblBirthDateData.Size = New System.Drawing.Size(191, 13)
        Me.lblBirthDateData.TabIndex = 6
        Me.lblBirthDateData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBirthDateData.UseMnemonic = False
        '
        'lblBirthDate
        '
        Me.lblBirthDate.Location = New System.Drawing.Point(7, 60)
        Me.lblBirthDate.Name = "lblBirthDate"
        Me.lblBirthDate.Size = New System.Drawing.Size(108, 13)
        Me.lblBirthDate.TabIndex = 5
        Me.lblBirthDate.Text = "Birth Date:"
        Me.lblBirthDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBirthDate.UseMnemonic = False
        '
        'lblPersonIDData
        '
        Me.lblPersonIDData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsCertificationSnapshot, "FFMemberID", True))
        Me.lblPersonIDData.Location = New System.Drawing.Point(119, 38)
        Me.lblPersonIDData.Name = "lblPersonIDData"
        Me.lblPersonIDData.Size = New System.Drawing.Size(191, 13)
        Me.lblPersonIDData.TabIndex = 4
        Me.lblPersonIDData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPersonIDData.UseMnemonic = False
        '
        'lblPersonID
        '
        Me.lblPersonID.Location = New System.Drawing.Point(4, 38)
        Me.lblPersonID.Name = "lblPersonID"
        Me.lblPersonID.Size = New System.Drawing.Size(111, 13)
        Me.lblPersonID.TabIndex = 3
        Me.lblPersonID.Text = "Person ID:"
        Me.lblPersonID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPersonID.UseMnemonic = False
        '
        'lblParticipantNameData
        '
        Me.lblParticipantNameData.AutoEllipsis = True
        Me.lblParticipantNameData.Location = New System.Drawing.Point(119, 18)
        Me.lblParticipantNameData.Name = "lblParticipantNameData"
        Me.lblParticipantNameData.Size = New System.Drawing.Size(191, 13)
        Me.lblParticipantNameData.TabIndex = 2
        Me.lblParticipantNameData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblParticipantNameData.UseMnemonic = False
        '
        'lblParticipantName
        '
        Me.lblParticipantName.Location = New System.Drawing.Point(7, 16)
        Me.lblParticipantName.Name = "lblParticipantName"
        Me.lblParticipantName.Size = New System.Drawing.Size(108, 16)
        Me.lblParticipantName.TabIndex = 1
        Me.lblParticipantName.Text = "Participant Name:"
        Me.lblParticipantName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblParticipantName.UseMnemonic = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(635, 383)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'CertificationSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(738, 443)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.pnlCertificationSummary)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Certification_Termination_Panels/Certification_Summary_" & _
                "Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CertificationSummary"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Certification Summary"
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.pnlCertificationSummary, 0)
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.pnlCertificationSummary.ResumeLayout(False)
        Me.grpFoodPackage.ResumeLayout(False)
        CType(Me.bsCertificationSnapshot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVoter.ResumeLayout(False)
        Me.grpPregnancy.ResumeLayout(False)
        Me.grpRisks.ResumeLayout(False)
        Me.grpBirthMeasurements.ResumeLayout(False)
        Me.grpBreastfeeding.ResumeLayout(False)
        Me.grpAnthropometric.ResumeLayout(False)
        Me.grpBloodwork.ResumeLayout(False)
        Me.grpAdjunctEligibility.ResumeLayout(False)
        Me.grpIncome.ResumeLayout(False)
        Me.grpAddress.ResumeLayout(False)
        Me.grpAddress.PerformLayout()
        Me.grpIdentity.ResumeLayout(False)
        Me.grpCertification.ResumeLayout(False)
        Me.grpCertification.PerformLayout()
        Me.grpApplication.ResumeLayout(False)
        Me.grpParticipant.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
