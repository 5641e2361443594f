' Sets up a certification form that chains three record navigators and hands its data work to a
' presenter. The constructor hides add, edit and delete on the base navigator, shows them on the
' termination navigator, and links the navigators in the order primary, base, termination. OnLoad
' records the current participant's active status, asks the presenter to prepare the view while
' the mouse is locked, and then opens the form read-only. OnLoad depends on the presenter having
' already been injected through Presenter, which also registers this form as the presenter's view.
Imports TALMEBEX.ClinicServicesDataModule.BusinessModule
Imports TALMEBEX.ClinicServicesDataModule
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Interface
Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.ClinicServicesDataModule.MaintenanceModule
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports System.Drawing.Imaging
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports Microsoft.Practices.EnterpriseLibrary.Validation.PropertyProxyValidators
Imports Control = TALMEBEX.Infrastructure.Control

Partial Public Class Certification
    Inherits BaseClass_ParticipantHeader_Navigator_Form
    Implements ICertification

#Region " Windows Form Designer generated code "

    Public WithEvents lblNavTermination As System.Windows.Forms.ToolStripLabel
    Protected Friend WithEvents cboNavTermDate As System.Windows.Forms.ToolStripComboBox
    Protected WithEvents BindingNavigatorEditItem As System.Windows.Forms.ToolStripButton

#End Region

    Private lstOfSigPartNames As New List(Of String)
    Private _editClicked As Boolean = False
    Private _intialise As Boolean = False
    Private _reinstate As Boolean = False
    ''' <summary>
    ''' Holds the participant's active status as captured at load, and stays False when there is no
    ''' current participant.
    ''' </summary>
    Private _oldActiveStatus As Boolean = False
    Private _validationResult As Boolean = True
    Private _readOnlySecurity As Boolean = False
    Private _certCategoryData As String = String.Empty


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        baseNavigatorUserControl.BindingNavigatorDeleteItem.Visible = False
        baseNavigatorUserControl.BindingNavigatorAddNewItem.Visible = False
        baseNavigatorUserControl.BindingNavigatorEditItem.Visible = False
        ' Record add, edit and delete are offered only through the termination navigator.
        navTermination.BindingNavigatorDeleteItem.Visible = True
        navTermination.BindingNavigatorAddNewItem.Visible = True
        navTermination.BindingNavigatorEditItem.Visible = True
        ' Links the navigators through their MychildNavigator properties: primary to base, then
        ' base to termination.
        bngPrimary.MychildNavigator = baseNavigatorUserControl
        baseNavigatorUserControl.MychildNavigator = navTermination

        'Setting  top level property for certification  form to false
        'This is done to avoid exceptions in methods like 'ControlAdded' and others which use Topevelcontrol property of form.
        TopLevel = False

    End Sub

    Private Property WICStatusWithCertificationTermEffectiveDate() As Dictionary(Of Guid, DateTimeOffset)
    Private _closing As Boolean = False

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        Try


            If CurrentParticipant IsNot Nothing Then
                _oldActiveStatus = CurrentParticipant.IsActiveStatus
            End If
            ' MouseUnLock is in Finally so the mouse is released even if OnViewReady or
            ' MakeReadOnly throws.
            _presenter.MouseLock()
            _presenter.OnViewReady()
            MakeReadOnly(True)
            ' This field stays locked and out of the tab order in addition to the general
            ' read-only state set above.
            dtmModifiedCertEndDate.ReadOnly = True
            dtmModifiedCertEndDate.TabStop = False
        Finally
            _presenter.MouseUnLock()
        End Try
    End Sub

    ''' <summary>
    ''' CreateNew makes ObjectBuilder build a new presenter and pass it through this setter when the
    ''' view is built.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As CertificationPresenter
        Set(ByVal value As CertificationPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property


End Class
