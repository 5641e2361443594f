Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.SignatureCaptureController.Interface.View
Imports TALMEBEX.SystemParameterController.Interface
Imports TALMEBEX.UIOutputImageController.Interface
Imports TALMEBEX.CodeController.Interface
Imports TALMEBEX.ErrorMessageControllers.Interface
Imports TALMEBEX.CertificationAlgorithmController.Interface


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.Microsoft.Practices.CompositeUI.SmartParts.SmartPartAttribute()> _
Partial Public Class Certification
    Inherits TALMEBEX.ClinicServicesDataModule.BaseClass_ParticipantHeader_Navigator_Form
    Implements ICertification

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing True), because on the
        ' finalizer path managed objects may already be finalized; the Nothing check covers a form
        ' whose designer code never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's disposal runs in both the explicit and the finalizer path, and only
        ' after this class has released its own container, so base cleanup always comes last.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets methods in this partial class attach to their events
    ''' through Handles clauses; assigning a new instance to one of these fields moves those
    ''' handlers to that instance.
    ''' </summary>
    Friend WithEvents btnCertify As System.Windows.Forms.Button
    Friend WithEvents btnSummary As System.Windows.Forms.Button
    Friend WithEvents btnFulfillProv As System.Windows.Forms.Button
    Friend WithEvents btnModifyEndDate As System.Windows.Forms.Button
    Friend WithEvents lblInitialCertDate As System.Windows.Forms.Label
    Friend WithEvents lblInitialCertDateData As System.Windows.Forms.Label
    Friend WithEvents lblCertEndDateData As System.Windows.Forms.Label
    Friend WithEvents lblCertificationEndDate As System.Windows.Forms.Label
    Friend WithEvents lblModifiedCED As System.Windows.Forms.Label
    Friend WithEvents dtmModifiedCertEndDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblApplicationTypeData As System.Windows.Forms.Label
    Friend WithEvents lblApplicationType As System.Windows.Forms.Label
    Friend WithEvents lblEligEndDateData As System.Windows.Forms.Label
    Friend WithEvents lblEligEndDate As System.Windows.Forms.Label
    ''' <summary>
    ''' These tool-strip items (buttons, a count label, a position text box and separators) are only
    ''' declared here; nothing in this file places them on a strip or binds them to a source.
    ''' </summary>
    Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpTermination As System.Windows.Forms.GroupBox
    Friend WithEvents grpReinstate As System.Windows.Forms.GroupBox
    Friend WithEvents lblReinstateStaffMember As System.Windows.Forms.Label
    Friend WithEvents cboReinstateReason As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblReinstateReason As System.Windows.Forms.Label
    Friend WithEvents lblReinstateDate As System.Windows.Forms.Label
    Friend WithEvents btnReinstate As System.Windows.Forms.Button
    Friend WithEvents lblTerminationStaffMember As System.Windows.Forms.Label
    Friend WithEvents lblTerminationReason As System.Windows.Forms.Label
    Friend WithEvents dtmTerminationEffectiveDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblTerminationEffectiveDate As System.Windows.Forms.Label
    Friend WithEvents lblTerminationstaffmemberdata As System.Windows.Forms.Label
    Friend WithEvents lblReinstateStaffMemberData As System.Windows.Forms.Label
    Friend WithEvents extbase As TALMEBEX.Infrastructure.Control.WICExtender
    ''' <summary>
    ''' Each BindingSource keeps its own Position and current item, so moving through one of these
    ''' two sources does not move the other.
    ''' </summary>
    Friend WithEvents bsCertTerm As System.Windows.Forms.BindingSource
    Friend WithEvents dtmReinstateDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents bsAllCertification As System.Windows.Forms.BindingSource
    Friend WithEvents navTermination As TALMEBEX.Infrastructure.Control.NavigatorUserControl
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents cboTerminationReason As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblCertCategoryData As System.Windows.Forms.Label
    Friend WithEvents lblCertCategory As System.Windows.Forms.Label

    ''' <summary>
    ''' DateTime fields hold DateTime.MinValue (1/1/0001 00:00) until they are assigned, so code
    ''' that reads one early gets that date rather than Nothing or an error.
    ''' </summary>
    Private _certEndDate As DateTime
    Private _certTermEffDt As DateTime
    Private _certTermReinstate As DateTime
    Private _globalCertEndDate As DateTime
    Private _globalModifyEndDate As DateTime
    Private _globalReinstateDate As DateTime
    ''' <summary>
    ''' _presenter is Nothing until it is assigned, so any member that calls through it before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Private _presenter As CertificationPresenter
    ''' <summary>
    ''' Integer fields start at 0, which is also the first index of a zero-based list, so an unset
    ''' value looks the same as a real first position.
    ''' </summary>
    Private _itemIndex As Integer
    Private _curr As Integer
    ''' <summary>
    ''' String fields start as Nothing, so a method call on one of them before assignment, such as
    ''' Trim or Length, throws a NullReferenceException.
    ''' </summary>
    Private _applicationType As String
    Private _lastModifiedControlName As String
    ''' <summary>
    ''' Booleans start as False, so this flag reads as not set until code assigns True.
    ''' </summary>
    Private _provisionallyCertified As Boolean

End Class
