' Implements IBFPCService with an empty class that adds no state or behavior.
Imports TALMEBEX.BFPCController.Interface.Services

Namespace BFPCController.Services
    Public Class BFPCService
        Implements IBFPCService
    End Class
End Namespace
