Option Strict On
Imports Telbebex.FPServer.Declarations

Namespace FPServer
Public MustInherit Class FPBase

    ' FPDriver need to be initilizeted with a custom for the specific device object !!!
    Protected m_FPDriver() As IFPBaseOperations = New IFPBaseOperations(11) {}
    ''' <summary>
    ''' Returns Nothing until a derived class fills the slot; slot 11 has no TDeviceType member.
    ''' </summary>
    Default Public ReadOnly Property FPOperationsDriver(ByVal Index As TDeviceType) As IFPBaseOperations
        Get
            Return m_FPDriver(Index)
        End Get
    End Property

End Class
End Namespace
