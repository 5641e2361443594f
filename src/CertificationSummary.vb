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

    ''' <summary>
    ''' Stays Nothing until a container is assigned; designer-generated classes use it to hold
    ''' non-visual components so they can be disposed together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents, so any Handles clause in the class binds to
    ''' whichever object the field holds; assigning a new control moves those handlers to it.
    ''' </summary>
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
    ''' Controls bound through this BindingSource show values from its Current item, so changing its
    ''' DataSource or position updates every bound control at once.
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
    ''' <summary>
    ''' A HelpProvider keeps help strings and keywords per control in its own tables, so a control's
    ''' help is set through this provider and not on the control.
    ''' </summary>
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblHematocritData As System.Windows.Forms.Label
    Friend WithEvents lblHematocrit As System.Windows.Forms.Label
    Friend WithEvents lblCertCategoryData As System.Windows.Forms.Label
    Friend WithEvents lblCertCategory As System.Windows.Forms.Label
    Friend WithEvents lblResidencyDate As System.Windows.Forms.Label
    Friend WithEvents lblResidencyDateData As System.Windows.Forms.Label
    Friend WithEvents lblStateData As System.Windows.Forms.Label

    ''' <summary>
    ''' Nothing until assigned, so any member that reads it before then gets a
    ''' NullReferenceException.
    ''' </summary>
    Private _presenter As CertificationSummaryPopUpPresenter

    ''' <summary>
    ''' At class level, Dim declares a Private field, the same as the fields declared with Private.
    ''' </summary>
    Dim oStringFormat As StringFormat
    Dim oStringFormatComboBox As StringFormat
    Dim oButton As Button
    Dim oCheckbox As CheckBox
    Dim oComboBox As ComboBox

    ''' <summary>
    ''' Short holds at most 32767, and Visual Basic checks integer overflow by default, so a width,
    ''' row position or page number beyond that raises an OverflowException instead of wrapping.
    ''' </summary>
    Dim nTotalWidth As Short
    Dim nRowPos As Short
    Dim NewPage As Boolean
    Dim nPageNo As Short
    Dim nRowsPerPage As Integer
    ''' <summary>
    ''' Both strings are Nothing until assigned, so code that calls their methods first must handle
    ''' that case.
    ''' </summary>
    Dim _age As String
    Dim _gaAge As String
    Dim _ageInMonths As Integer
    ''' <summary>
    ''' A Hashtable stores keys and values as Object and rejects a Nothing key; the field itself is
    ''' Nothing until a table is created.
    ''' </summary>
    Private _hshPrinted As Hashtable
    Private _currfour As Integer

    ''' <summary>
    ''' These Short and Integer fields start at zero and keep their last value between calls unless
    ''' something resets them.
    ''' </summary>
    Private iVal As Short
    Dim tmpinf As Integer
    Private _currinfant As Integer
    Private valinf As Integer
    Private _currfive As Integer

End Class
