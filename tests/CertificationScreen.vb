Imports System.IO
Imports System.Reflection
Imports Microsoft.Practices.CompositeUI
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Shell

''' <summary>
''' The program as the shell joins it, over a copy of the tests' data file: the root WorkItem with the services, the
''' main window, and the Certification screen of the file's family. Dialogs the code shows (message boxes and the
''' pop-ups) are answered in turn by the actions given to WhenDialog; any other dialog is recorded and cancelled.
''' </summary>
Public NotInheritable Class CertificationScreen
    Implements IDisposable

    Public ReadOnly DataFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".json")
    Public ReadOnly RootWorkItem As WorkItem
    Public ReadOnly Shell As ShellForm
    Public ReadOnly View As TALMEBEX.Certification.Certification
    ''' <summary>The text of each dialog shown, in order.</summary>
    Public ReadOnly Dialogs As New List(Of String)
    Private ReadOnly _answers As New Queue(Of Action(Of Form))
    Private ReadOnly _timer As New Timer With {.Interval = 50}
    Private _answering As Boolean

    ''' <summary>The program over a copy of the tests' data file or, with reopen, over that data file itself.</summary>
    Public Sub New(Optional ByVal dataFile As String = "ClinicData.json", Optional ByVal reopen As Boolean = False)
        If reopen Then
            Me.DataFile = dataFile
        Else
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestData", dataFile), Me.DataFile)
        End If
        RootWorkItem = ShellApplication.CreateRootWorkItem(Me.DataFile)
        Shell = New ShellForm(RootWorkItem)
        ShellApplication.LoadFamily(RootWorkItem, Guid.Empty)
        View = ShellApplication.ShowCertification(RootWorkItem)
        AddHandler _timer.Tick, AddressOf OnTick
        _timer.Start()
        Shell.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>The program over a copy of the tests' data file that edit changed first (dates stay as written).</summary>
    Public Shared Function WithData(ByVal edit As Action(Of JObject)) As CertificationScreen
        Dim data As JObject
        Using reader As New JsonTextReader(New StringReader(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TestData", "ClinicData.json")))) With {.DateParseHandling = DateParseHandling.None}
            data = JObject.Load(reader)
        End Using
        edit(data)
        Dim copy As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".json")
        File.WriteAllText(copy, data.ToString())
        Return New CertificationScreen(copy, True)
    End Function

    ''' <summary>Closes the program and starts it again over the same data file, which the new one then owns.</summary>
    Public Function Restart() As CertificationScreen
        _timer.Dispose()
        Shell.Dispose()
        Return New CertificationScreen(DataFile, True)
    End Function

    ''' <summary>Answers the next dialog: the action gets the dialog's window.</summary>
    Public Sub WhenDialog(ByVal answer As Action(Of Form))
        _answers.Enqueue(answer)
    End Sub

    ''' <summary>Answers the next message box with the given button.</summary>
    Public Sub WhenDialog(ByVal result As DialogResult)
        WhenDialog(Sub(dialog) dialog.DialogResult = result)
    End Sub

    Public ReadOnly Property Presenter As TALMEBEX.Certification.CertificationPresenter
        Get
            Return DirectCast(GetField(View, "_presenter"), TALMEBEX.Certification.CertificationPresenter)
        End Get
    End Property

    Public Function Find(Of T As Control)(ByVal name As String, Optional ByVal parent As Control = Nothing) As T
        Return DirectCast(If(parent, CType(View, Control)).Controls.Find(name, True).Single(), T)
    End Function

    Public Sub Click(ByVal name As String, Optional ByVal parent As Control = Nothing)
        Find(Of Button)(name, parent).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>A BindingSource (or other field) of the screen.</summary>
    Public Function Source(ByVal name As String) As BindingSource
        Return DirectCast(GetField(View, name), BindingSource)
    End Function

    ''' <summary>Moves the participant navigator to the family member with that first name.</summary>
    Public Function ShowParticipant(ByVal firstName As String) As cParticipant
        Dim participants As BindingSource = Source("bsParticipant")
        participants.Position = participants.Cast(Of cParticipant)().ToList().FindIndex(Function(p) p.FamilyMember.FirstName = firstName)
        Application.DoEvents()
        Return DirectCast(participants.Current, cParticipant)
    End Function

    ''' <summary>The shell's Save button, as the user presses it.</summary>
    Public Sub Save()
        Shell.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
        Application.DoEvents()
    End Sub

    Public Shared Function GetField(ByVal target As Object, ByVal name As String) As Object
        Dim type As Type = target.GetType()
        While type IsNot Nothing
            Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
            Dim field As FieldInfo = If(type.GetField(name, flags), type.GetField("_" & name, flags))
            If field IsNot Nothing Then Return field.GetValue(target)
            type = type.BaseType
        End While
        Throw New MissingFieldException(target.GetType().Name, name)
    End Function

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
        If _answering Then Return
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing Then Return
        _answering = True
        Try
            Dim text As Object = Nothing
            Try
                text = GetField(dialog, "msgbox_text")
            Catch ex As MissingFieldException
                text = dialog.Text
            End Try
            Dialogs.Add(CStr(text))
            If _answers.Count > 0 Then
                _answers.Dequeue()(dialog)
            Else
                dialog.DialogResult = DialogResult.Cancel
            End If
        Finally
            _answering = False
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        Shell.Dispose()
        File.Delete(DataFile)
    End Sub
End Class
