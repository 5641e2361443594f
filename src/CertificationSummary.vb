Imports TALMEBEX.Certification.Interface
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Infrastructure.Interface
Imports talmebex.Services.DataObject
Imports Framework.UI.Controls
Imports Framework.UI.Utility
Imports CertificationAlgorithmController.Interface
Imports ClinicServicesDataModule.Interface
Imports ClinicServicesDataModule
Imports CertificationAlgorithmController
Imports talmebex.Infrastructure

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<SmartPart()> _
Partial Public Class CertificationSummary
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements ICertificationSummaryPopUp

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblPrePregnancyWeightData As System.Windows.Forms.Label
    Friend WithEvents lblPrePregnancyWeight As System.Windows.Forms.Label
    Friend WithEvents lblPregnancyLMPData As System.Windows.Forms.Label
    Friend WithEvents lblPregnancyLMP As System.Windows.Forms.Label
    Friend WithEvents lblPregnancyEDDData As System.Windows.Forms.Label
    Friend WithEvents lblPregnancyEDD As System.Windows.Forms.Label
    Friend WithEvents lblPregnancyEffectiveDateData As System.Windows.Forms.Label
    Friend WithEvents lblPregnancyEffectiveDate As System.Windows.Forms.Label
    Friend WithEvents grpVoter As System.Windows.Forms.GroupBox
    Friend WithEvents lblVoterRegisteredTodayData As System.Windows.Forms.Label
    Friend WithEvents lblVoterRegisteredToday As System.Windows.Forms.Label
    Friend WithEvents lblVoterRegisteredAlreadyData As System.Windows.Forms.Label
    Friend WithEvents lblVoterRegisteredAlready As System.Windows.Forms.Label
    Friend WithEvents lblVoterRecordDateData As System.Windows.Forms.Label
    Friend WithEvents lblVoterRecordDate As System.Windows.Forms.Label
    Friend WithEvents grpFoodPackage As System.Windows.Forms.GroupBox
    Friend WithEvents lblFoodPackageData As System.Windows.Forms.Label
    Friend WithEvents lblFoodPackage As System.Windows.Forms.Label
    ''' <summary>
    ''' Also WithEvents, so any Handles clause on this BindingSource follows whichever instance the
    ''' field holds at the time.
    ''' </summary>
    Friend WithEvents bsCertificationSnapshot As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' PrintDocument raises PrintPage once per page and stops when a handler leaves HasMorePages
    ''' False. Any page or row position kept in fields of this class survives from one page to the
    ''' next, and also from one print run to the next unless it is reset.
    ''' </summary>
    Friend WithEvents _printDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblZipCodeData As System.Windows.Forms.Label
    Friend WithEvents lblZipCode As System.Windows.Forms.Label
    Friend WithEvents lblCounty As System.Windows.Forms.Label
    Friend WithEvents lblCountyData As System.Windows.Forms.Label
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblHematocritData As System.Windows.Forms.Label
    Friend WithEvents lblHematocrit As System.Windows.Forms.Label
    Friend WithEvents lblCertCategoryData As System.Windows.Forms.Label
    Friend WithEvents lblCertCategory As System.Windows.Forms.Label
    Friend WithEvents lblResidencyDate As System.Windows.Forms.Label
    Friend WithEvents lblResidencyDateData As System.Windows.Forms.Label
    Friend WithEvents lblStateData As System.Windows.Forms.Label

    ''' <summary>
    ''' This field holds Nothing until a presenter is assigned, so any member call through it before
    ''' then raises NullReferenceException.
    ''' </summary>
    Private _presenter As CertificationSummaryPopUpPresenter

    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private fields declared further
    ''' down.
    ''' </summary>
    Dim oStringFormat As StringFormat
    Dim oStringFormatComboBox As StringFormat
    Dim oButton As Button
    Dim oCheckbox As CheckBox
    Dim oComboBox As ComboBox

    ''' <summary>
    ''' These counters are Short, so they hold only -32768 to 32767. Under Visual Basic's default
    ''' overflow checking, a result such as 32767 + 1 stored back into one of them raises an
    ''' OverflowException rather than wrapping to -32768. Widen the type before letting any of them
    ''' count past that range.
    ''' </summary>
    Dim nTotalWidth As Short
    Dim nRowPos As Short
    ''' <summary>
    ''' A Boolean field starts as False until it is assigned.
    ''' </summary>
    Dim NewPage As Boolean
    Dim nPageNo As Short
    Dim nRowsPerPage As Integer
    ''' <summary>
    ''' These String fields start as Nothing, not as an empty string, until they are assigned.
    ''' </summary>
    Dim _age As String
    Dim _gaAge As String
    Dim _ageInMonths As Integer
    ''' <summary>
    ''' A Hashtable rejects a Nothing key with ArgumentNullException. Calling Add with a key already
    ''' present throws ArgumentException, while assigning through the indexer replaces the old value
    ''' silently. The field starts as Nothing, so any lookup before it is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private _hshPrinted As Hashtable
    Private _currfour As Integer

    ''' <summary>
    ''' Also a Short, so the same limit of 32767 and the same OverflowException apply. Integer
    ''' fields nearby such as tmpinf and totalPage reach 2147483647, so mixing them in one
    ''' expression widens to Integer, and storing the result back here narrows it again.
    ''' </summary>
    Private iVal As Short
    Dim tmpinf As Integer
    Private _currinfant As Integer
    Private valinf As Integer
    Private _currfive As Integer

End Class
