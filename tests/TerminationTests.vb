Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.Infrastructure.Control
Imports Xunit

''' <summary>
''' The termination area of the Certification screen as the user works it: terminating Sofia's certification, editing
''' and deleting the termination, and reinstating her, each saved through the shell to the data file.
''' </summary>
Public Class TerminationTests

#Region "The user's actions"
    Friend Shared Function Navigator(ByVal screen As CertificationScreen) As NavigatorUserControl
        Return screen.Find(Of NavigatorUserControl)("navTermination")
    End Function

    ''' <summary>
    ''' Asserting Enabled first makes a disabled button fail the test with its own text, rather than
    ''' letting PerformClick do nothing. DoEvents runs the handlers queued by the click before the
    ''' next step.
    ''' </summary>
    Friend Shared Sub Press(ByVal button As ToolStripButton)
        Assert.True(button.Enabled, button.Text & " is not enabled")
        button.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Focuses the control, lets change it, then tabs away (so its binding writes what was entered).</summary>
    Private Shared Sub Enter(ByVal screen As CertificationScreen, ByVal control As Control, ByVal change As Action)
        ' Focusing the control first and then moving focus to the view's txtFocus box makes the
        ' control lose focus, which is when its binding writes the entered value back. DoEvents
        ' then lets the focus-change handlers run before the caller moves on.
        control.Focus()
        change()
        DirectCast(CertificationScreen.GetField(screen.View, "txtFocus"), TextBox).Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>Picks the code from the list as the user does (SelectionChangeCommitted follows) and leaves the list.</summary>
    Friend Shared Sub Choose(ByVal screen As CertificationScreen, ByVal comboName As String, ByVal code As String)
        Dim combo As WICComboBox = screen.Find(Of WICComboBox)(comboName)
        Assert.False(combo.ReadOnly, comboName & " is read-only")
        Enter(screen, combo, Sub()
                                 ' The list items are matched on their trimmed AssignedCd. If no
                                 ' code matches, FindIndex gives -1 and the selection is cleared
                                 ' instead of an error being raised.
                                 combo.SelectedIndex = combo.Items.Cast(Of cCode)().ToList().FindIndex(Function(c) c.AssignedCd.Trim() = code)
                                 ' Setting SelectedIndex from code does not raise
                                 ' SelectionChangeCommitted, so the protected
                                 ' ComboBox.OnSelectionChangeCommitted is invoked by reflection.
                                 ' This runs the screen's handlers as a real pick by the user
                                 ' would.
                                 GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(combo, {EventArgs.Empty})
                             End Sub)
    End Sub

    ''' <summary>Types the date into the picker and leaves it.</summary>
    Friend Shared Sub EnterDate(ByVal screen As CertificationScreen, ByVal pickerName As String, ByVal value As Date)
        Dim picker As WICDateTimePicker = screen.Find(Of WICDateTimePicker)(pickerName)
        Assert.False(picker.ReadOnly, pickerName & " is read-only")
        ' The picker is cast so that the date is assigned through the DateTimePicker.Value
        ' property.
        Enter(screen, picker, Sub() DirectCast(picker, DateTimePicker).Value = value)
    End Sub

    ''' <summary>
    ''' New on the termination navigator, Yes to warning 10414 (benefits issued past the end), then the reason; the
    ''' dialogs that follow get the answers given.
    ''' </summary>
    Friend Shared Sub AddTermination(ByVal screen As CertificationScreen, ByVal reason As String, ByVal ParamArray answers As DialogResult())
        ' The dialog answers are registered before the click because the dialogs open while Press
        ' runs. The Yes for the warning comes first, followed by the given answers in the order
        ' they are expected.
        screen.WhenDialog(DialogResult.Yes)
        For Each answer As DialogResult In answers
            screen.WhenDialog(answer)
        Next
        Press(Navigator(screen).BindingNavigatorAddNewItem)
        Choose(screen, "cboTerminationReason", reason)
    End Sub
#End Region

#Region "What is shown and stored"
    Friend Shared Function MessageText(ByVal screen As CertificationScreen, ByVal number As Integer, ByVal ParamArray args As Object()) As String
        ' The expected text comes from the error-message service in the root work item, so
        ' assertions follow the message catalogue rather than a copied literal.
        Dim text As String = screen.RootWorkItem.Services.Get(Of IErrorMessageService)().GetErrorMessage(number).PublicErrorDc
        ' String.Format is applied only when arguments are given. For example, MessageText(screen,
        ' 10414, "Certification Termination") fills the message's placeholder with that phrase.
        Return If(args.Length = 0, text, String.Format(text, args))
    End Function

    ''' <summary>The messages in the shell's message area.</summary>
    Friend Shared Function Messages(ByVal screen As CertificationScreen) As String()
        ' The shell's Messages ListBox is read by reflection. Every item is cast to String, so a
        ' non-string item would throw.
        Return DirectCast(CertificationScreen.GetField(screen.Shell, "Messages"), ListBox).Items.Cast(Of String)().ToArray()
    End Function

    Friend Shared Function HeaderStatus(ByVal screen As CertificationScreen) As String
        ' The label text is trimmed so padding does not affect comparisons. The tests expect "T"
        ' after a termination and "A" after a reinstatement.
        Return DirectCast(CertificationScreen.GetField(screen.View, "lblWICStatusData"), Label).Text.Trim()
    End Function

    ''' <summary>The family member's participant record as the data file holds it.</summary>
    Friend Shared Function Saved(ByVal screen As CertificationScreen, ByVal firstName As String) As cParticipant
        ' The data file is read from disk on every call, so assertions check what Save wrote
        ' rather than what is in memory. Only the first entry under "Families" is used.
        Dim family As cBenefitFamily = JObject.Parse(File.ReadAllText(screen.DataFile))("Families")(0).ToObject(Of cBenefitFamily)()
        ' Single fails if no member, or more than one member, has this first name.
        Return family.cFamilyMemberList.Single(Function(m) m.FirstName = firstName).Participant
    End Function

    Private Shared Function Statuses(ByVal participant As cParticipant, ByVal wicStatus As String) As List(Of cParticipantStatus)
        ' The participant must have exactly one application. Statuses are filtered on their
        ' trimmed WICStatusCd and may come back as an empty list.
        Return participant.cApplicationList.Single().cParticipantStatusList.Where(Function(s) s.WICStatusCd.Trim() = wicStatus).ToList()
    End Function
#End Region

    ''' <summary>Moving from Mateo's termination to Elena, who has none, leaves the termination's fields blank.</summary>
    <Fact>
    Public Sub AParticipantWithoutTerminationsShowsBlankTerminationFields()
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Mateo")
            Dim reason As WICComboBox = screen.Find(Of WICComboBox)("cboTerminationReason")
            Dim effective As WICDateTimePicker = screen.Find(Of WICDateTimePicker)("dtmTerminationEffectiveDate")
            ' The first participant must show a termination reason, so the blank fields afterwards
            ' prove the fields were cleared, not that they were never filled.
            Assert.NotEqual(-1, reason.SelectedIndex)
            screen.ShowParticipant("Elena")

            Assert.Equal(0, Navigator(screen).BindingSource.Count)
            Assert.Equal(-1, reason.SelectedIndex)
            ' A NullableOffset of Nothing means the picker holds no date.
            Assert.Null(effective.NullableOffset)
            Assert.Equal("", screen.Find(Of Label)("lblTerminationstaffmemberdata").Text)
        End Using
    End Sub

    <Fact>
    Public Sub TerminatingACertificationEndsTheApplicationWithStatusTAndIsSaved()
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Sofia")
            AddTermination(screen, "MOVE")
            EnterDate(screen, "dtmTerminationEffectiveDate", Date.Today)
            ' The header status switches to "T" as soon as the termination is entered, before
            ' anything is saved.
            Assert.Equal("T", HeaderStatus(screen))
            Assert.Empty(Messages(screen))
            screen.Save()

            ' The staff member label is filled in only once Save has run.
            Assert.Equal("Dana Reyes", screen.Find(Of Label)("lblTerminationstaffmemberdata").Text)
            ' Over the whole test exactly one dialog appears: the 10414 warning, formatted with
            ' "Certification Termination".
            Assert.Equal({MessageText(screen, 10414, "Certification Termination")}, screen.Dialogs)
            Dim sofia As cParticipant = Saved(screen, "Sofia")
            Dim term As cCertificationTermination = sofia.SortedCertificationList.Single().cCertificationTerminationList.Single()
            Assert.Equal("MOVE", term.CertTermReasonCd.Trim())
            Assert.Equal(Date.Today, term.EffectiveDt.Date)
            Dim status As cParticipantStatus = Statuses(sofia, "T").Single()
            ' The "T" status is tied to the termination by its recorded date, the termination's ID
            ' and the TERM change reason. The application's end date is set to the same effective
            ' date.
            Assert.Equal(term.EffectiveDt, status.RecordedDt)
            Assert.Equal(term.ID, status.CertTermID)
            Assert.Equal("TERM", status.ChangeReasonCd.Trim())
            Assert.Equal(term.EffectiveDt, sofia.cApplicationList.Single().ApplicationEndDt)
        End Using
    End Sub

    <Fact>
    Public Sub EditingATerminationChangesItsReasonDateAndStatusAndIsSaved()
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Sofia")
            AddTermination(screen, "MOVE")
            ' The termination is saved before editing, so the edit works on a stored record. No
            ' effective date is entered at this point.
            screen.Save()

            Press(Navigator(screen).BindingNavigatorEditItem)
            Choose(screen, "cboTerminationReason", "VOL")
            EnterDate(screen, "dtmTerminationEffectiveDate", Date.Today.AddDays(5))
            screen.Save()

            Dim sofia As cParticipant = Saved(screen, "Sofia")
            Dim term As cCertificationTermination = sofia.SortedCertificationList.Single().cCertificationTerminationList.Single()
            Assert.Equal("VOL", term.CertTermReasonCd.Trim())
            ' A future effective date takes effect at 04:00 that day.
            Assert.Equal(Date.Today.AddDays(5).AddHours(4), term.EffectiveDt.DateTime)
            ' After the edit, the status date and the application end date both follow the new
            ' effective date.
            Assert.Equal(term.EffectiveDt, Statuses(sofia, "T").Single().RecordedDt)
            Assert.Equal(term.EffectiveDt, sofia.cApplicationList.Single().ApplicationEndDt)
        End Using
    End Sub

    <Fact>
    Public Sub DeletingATerminationAfterConfirmationRemovesItsStatusAndIsSaved()
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Sofia")
            AddTermination(screen, "MOVE")
            screen.Save()
            Assert.Single(Statuses(Saved(screen, "Sofia"), "T"))

            ' The Yes is registered before the delete press, so it answers the confirmation that
            ' the delete raises.
            screen.WhenDialog(DialogResult.Yes)
            Press(Navigator(screen).BindingNavigatorDeleteItem)
            ' Last is used because the dialogs from adding the termination are still in the list.
            Assert.Equal("Delete this Certification Termination Record?", screen.Dialogs.Last())
            screen.Save()

            Dim sofia As cParticipant = Saved(screen, "Sofia")
            Assert.Empty(sofia.SortedCertificationList.Single().cCertificationTerminationList)
            Assert.Empty(Statuses(sofia, "T"))
            ' Deleting the termination also clears the application's end date that the termination
            ' had set.
            Assert.Null(sofia.cApplicationList.Single().ApplicationEndDt)
        End Using
    End Sub

    <Fact>
    Public Sub ReinstatingATerminationReactivatesTheParticipantAndIsSaved()
        Using screen As New CertificationScreen()
            screen.ShowParticipant("Sofia")
            AddTermination(screen, "MOVE")
            EnterDate(screen, "dtmTerminationEffectiveDate", Date.Today)
            screen.Save()

            Press(Navigator(screen).BindingNavigatorEditItem)
            ' Pressing Reinstate shows message 10427 in the shell. The message stays until both
            ' the reason and the date are entered.
            screen.Click("btnReinstate")
            Assert.Equal({MessageText(screen, 10427)}, Messages(screen))
            Choose(screen, "cboReinstateReason", "ERR")
            EnterDate(screen, "dtmReinstateDate", Date.Today)
            Assert.Empty(Messages(screen))
            ' Once both reinstatement fields are filled, the header status returns to "A" before
            ' saving.
            Assert.Equal("A", HeaderStatus(screen))
            screen.Save()

            Dim sofia As cParticipant = Saved(screen, "Sofia")
            Dim term As cCertificationTermination = sofia.SortedCertificationList.Single().cCertificationTerminationList.Single()
            Assert.Equal("ERR", term.ReinstateReasonCd.Trim())
            Assert.Equal(Date.Today, term.ReinstateDt.Value.Date)
            ' There can be several "A" statuses. The one wanted is the single status whose change
            ' reason is REIN, and the Nothing check skips statuses that have no reason.
            Dim reinstated As cParticipantStatus = Statuses(sofia, "A").Single(Function(s) s.ChangeReasonCd IsNot Nothing AndAlso s.ChangeReasonCd.Trim() = "REIN")
            Assert.Equal(Date.Today, reinstated.RecordedDt.Date)
            ' After reinstatement, the current status is "A" again and the application has no end
            ' date.
            Assert.Equal("A", sofia.CurrentWicStatusCd.Trim())
            Assert.Null(sofia.cApplicationList.Single().ApplicationEndDt)
        End Using
    End Sub
End Class
