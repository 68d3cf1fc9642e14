Imports NSubstitute
Imports Telbebex.Exceptions
Imports Telbebex.FPServer
Imports Telbebex.FPServer.Declarations
Imports Xunit

Public Class FPServerTests

    ''' <summary>
    ''' Puts an NSubstitute fake in the fiscal slot, so the test can check that the default property
    ''' hands back that very object.
    ''' </summary>
    Private Class FiscalServer : Inherits FPBase
        Public ReadOnly Driver As IFPBaseOperations = Substitute.For(Of IFPBaseOperations)()
        Public Sub New()
            m_FPDriver(TDeviceType.FiscalDevices) = Driver
        End Sub
    End Class

    <Fact>
    Public Sub DefaultPropertyHandsOutTheDriverOfItsSlot()
        Dim server As New FiscalServer()
        Assert.Same(server.Driver, server(TDeviceType.FiscalDevices))
        ' An unfilled slot yields Nothing, and a device type past the slot array's bounds is
        ' expected to throw IndexOutOfRangeException.
        Assert.Null(server(TDeviceType.DisplayDevices))
        Assert.Throws(Of IndexOutOfRangeException)(Function() server(CType(12, TDeviceType)))
    End Sub

    ''' <summary>
    ''' Throws the given exception and catches it only as FPRegistrationException; an exception type
    ''' that did not derive from it would escape and fail the test.
    ''' </summary>
    Private Shared Function Caught(ByVal failure As Exception) As FPRegistrationException
        Try
            Throw failure
        Catch ex As FPRegistrationException
            Return ex
        End Try
    End Function

    <Fact>
    Public Sub OneCatchTakesEveryLicenceFailure()
        Dim inner As New Exception("inner")
        ' The trial exceptions are expected to use fixed messages while keeping the inner
        ' exception; DongleOutException keeps the text it is given.
        Dim trial = Caught(New TrialException(inner))
        Assert.Equal("You are using a trial version of this product. Would you like to license your copy now?", trial.Message)
        Assert.Same(inner, trial.InnerException)
        Dim expired = Caught(New TrialExpiredException(inner))
        Assert.Equal("This copy of the program IS NOT LEGAL! You have no right to start the program any more! Do you want to register the product?", expired.Message)
        Assert.Same(inner, expired.InnerException)
        Assert.Equal("some text", Caught(New DongleOutException("some text")).Message)
    End Sub

End Class
