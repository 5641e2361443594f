' Declares a service contract with no members, which BFPCService implements.
Namespace BFPCController.Interface.Services
    Public Interface IBFPCService
    End Interface
End Namespace
