Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    Public Class cFamilyAddress
        Inherits BaseEntity

        ''' <summary>
        ''' PHYS for the physical address, MAIL for the mailing address.
        ''' </summary>
        Public Property AddressTypeCd As String
        Public Property EffectiveDt As DateTimeOffset
        Public Property StreetAddrLine1 As String
        Public Property City As String
        Public Property CountyNm As String
        Public Property State As String
        Public Property ZipCode As String

    End Class

End Namespace
