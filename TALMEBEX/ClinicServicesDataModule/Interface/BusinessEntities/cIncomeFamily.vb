Imports Newtonsoft.Json
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An economic unit of the family; its members point to it with cFamilyMember.IncF_ID.
    ''' </summary>
    Public Class cIncomeFamily
        Inherits BaseEntity

        Public Property Description As String
        Public Property cIncomeDetermList As New ClientList(Of cIncomeDeterm)

        ''' <summary>
        ''' The latest determination recorded by today.
        ''' </summary>
        <JsonIgnore>
        Public ReadOnly Property CurrentIncomeDeterm As cIncomeDeterm
            Get
                Return Newest(cIncomeDetermList, Function(d) d.RecordedDt, Function(d) StartedBy(d.RecordedDt, Date.Today))
            End Get
        End Property

    End Class

End Namespace
