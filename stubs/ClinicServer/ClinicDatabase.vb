' Stand-in for the clinic server's database: the reference data, the families and the certification snapshots of
' one JSON data file, read and written back with Newtonsoft.Json.
Imports System.IO
Imports Newtonsoft.Json
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.IncomeGuidelineController.Interface.BusinessEntities
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.UIOutputImageController.Interface.BusinessEntities

Namespace ClinicServer
    Public Class ClinicDatabase
        Private Shared _current As ClinicDatabase
        Private Shared ReadOnly Settings As New JsonSerializerSettings With {
            .ObjectCreationHandling = ObjectCreationHandling.Replace,
            .NullValueHandling = NullValueHandling.Ignore,
            .Formatting = Formatting.Indented}
        Private ReadOnly _lock As New Object

        Public Property SystemParameters As New List(Of cSystemParameter)
        Public Property CodeTypes As New List(Of cCodeType)
        Public Property ErrorMessages As New List(Of cErrorMessage)
        Public Property IncomeGuidelines As New List(Of cIncomeGuidelineRO)
        Public Property OutputImages As New List(Of cUIOutputImage)
        Public Property SignaturePadTexts As New List(Of SignaturePadDatasetEntity)
        Public Property Staff As New List(Of StaffMember)
        Public Property Families As New List(Of cBenefitFamily)
        Public Property CertificationSnapshots As New List(Of cCertificationSnapshot)

        ''' <summary>The file this database was opened from and is saved to.</summary>
        <JsonIgnore>
        Public Property FilePath As String

        ''' <summary>The database last opened; the sign-in stand-in reads it.</summary>
        Public Shared ReadOnly Property Current As ClinicDatabase
            Get
                Return _current
            End Get
        End Property

        Public Shared Function Open(ByVal path As String) As ClinicDatabase
            Dim fullPath As String = System.IO.Path.GetFullPath(path)
            Dim database As ClinicDatabase = JsonConvert.DeserializeObject(Of ClinicDatabase)(File.ReadAllText(fullPath), Settings)
            database.FilePath = fullPath
            _current = database
            Return database
        End Function

        ''' <summary>
        ''' Writes everything back to the file; the text is made in full before the file is touched.
        ''' </summary>
        Public Sub Save()
            SyncLock _lock
                Dim text As String = JsonConvert.SerializeObject(Me, Settings)
                File.WriteAllText(FilePath, text)
            End SyncLock
        End Sub

        ''' <summary>
        ''' A copy that shares nothing with the stored object: what a server sends is never what it keeps.
        ''' </summary>
        Public Shared Function Copy(Of T)(ByVal value As T) As T
            Return JsonConvert.DeserializeObject(Of T)(JsonConvert.SerializeObject(value, Settings), Settings)
        End Function

        Public Function GetFamily(ByVal familyId As Guid) As cBenefitFamily
            SyncLock _lock
                Dim family As cBenefitFamily = Families.FirstOrDefault(Function(f) f.ID = familyId)
                Return If(family Is Nothing, Nothing, Copy(family))
            End SyncLock
        End Function

        ''' <summary>"First Last" of the staff member; empty for an ID the data file does not know.</summary>
        Public Function StaffName(ByVal id As Guid) As String
            Dim member As StaffMember = Staff.FirstOrDefault(Function(s) s.ID = id)
            Return If(member Is Nothing, String.Empty, (member.FirstName & " " & member.LastName).Trim())
        End Function

        ''' <summary>
        ''' Stores a copy of the family in place of the one with its ID (or as a new one) and writes the file.
        ''' </summary>
        Public Sub PutFamily(ByVal family As cBenefitFamily)
            SyncLock _lock
                Put(Families, family, Function(f) f.ID)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Copies of the family member's snapshots, in the order they were stored.
        ''' </summary>
        Public Function GetSnapshots(ByVal familyMemberId As Guid) As List(Of cCertificationSnapshot)
            SyncLock _lock
                Return CertificationSnapshots.Where(Function(s) s.FMem_ID = familyMemberId).Select(Function(s) Copy(s)).ToList()
            End SyncLock
        End Function

        ''' <summary>
        ''' Stores a copy of the snapshot in place of the one with its ID (or as a new one) and writes the file.
        ''' </summary>
        Public Sub PutSnapshot(ByVal snapshot As cCertificationSnapshot)
            SyncLock _lock
                Put(CertificationSnapshots, snapshot, Function(s) s.ID)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Stores a copy of the record in place of the one with its ID (or as a new one) and writes the file.
        ''' </summary>
        Private Sub Put(Of T)(ByVal records As List(Of T), ByVal record As T, ByVal idOf As Func(Of T, Guid))
            Dim index As Integer = records.FindIndex(Function(r) idOf(r) = idOf(record))
            If index < 0 Then
                records.Add(Copy(record))
            Else
                records(index) = Copy(record)
            End If
            Save()
        End Sub
    End Class
End Namespace
