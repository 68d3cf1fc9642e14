' Registration and licensing exceptions that all derive from FPRegistrationException, itself a
' SystemException, so one Catch on the base type handles any of them.
Namespace Exceptions
Public Class FPRegistrationException : Inherits SystemException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
Public Class TrialException : Inherits FPRegistrationException
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Unlike the other overloads, this one ignores caller text: the message is always this fixed
    ''' question and only the inner exception varies.
    ''' </summary>
    Public Sub New(ByVal ex As Exception)
        MyBase.New("You are using a trial version of this product. Would you like to license your copy now?", ex)
    End Sub
End Class
Public Class TrialExpiredException : Inherits FPRegistrationException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub
    Public Sub New(ByVal ex As Exception)
        MyBase.New("This copy of the program IS NOT LEGAL! You have no right to start the program any more! Do you want to register the product?", ex)
    End Sub
End Class

''' <summary>
''' Follows the TrialExpiredException pattern: a String overload for custom text and an Exception
''' overload with a fixed message.
''' </summary>
Public Class DongleOutException : Inherits FPRegistrationException
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub
    Public Sub New(ByVal ex As Exception)
        MyBase.New("Dongle out!", ex)
    End Sub

End Class
End Namespace
