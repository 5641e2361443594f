Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cRiskHeader
        Inherits BaseEntity

        Public Property RecordedDt As DateTimeOffset
        ''' <summary>
        ''' The certification the risks were assessed for.
        ''' </summary>
        Public Property Cert_ID As Nullable(Of Guid)
        Public Property HighRiskIn As Boolean
        ''' <summary>
        ''' Starts empty for each header, so details can be added at once; HighRiskIn is stored, not
        ''' derived from this list.
        ''' </summary>
        Public Property cRiskDetList As New ClientList(Of cRiskDet)

    End Class

End Namespace
