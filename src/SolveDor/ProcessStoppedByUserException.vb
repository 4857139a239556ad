Namespace Encode_It
''' <summary>
''' The exception that is thrown when a process is stopped by the user. 
''' </summary>
Friend Class ProcessStoppedByUserException
    Inherits Exception

    ''' <summary>
    ''' Initializes a new instance of the ProcessStoppedByUserException class. 
    ''' </summary>
    Friend Sub New()
        ' This derives directly from Exception, so any catch of Exception also catches a user
        ' stop. Put a specific catch for it first where a stop needs its own handling.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the ProcessStoppedByUserException class
    ''' with a specified error message. 
    ''' </summary>
    ''' <param name="Message">The message that describes the error.</param>
    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the ProcessStoppedByUserException class with a 
    ''' specified error message and a reference to the inner exception that 
    ''' is the cause of this exception. 
    ''' </summary>
    ''' <param name="Message">The message that describes the error.</param>
    ''' <param name="Inner">
    ''' The exception that is the cause of the current exception. 
    ''' If <paramref name="Inner">Inner</paramref> is a not null reference, 
    ''' then the current exception is raised in a catch block that
    ''' handles the inner exception.
    ''' </param>
    Friend Sub New(ByVal message As String, ByVal inner As Exception)
        ' Passing the caught exception as inner keeps its message and stack trace reachable
        ' through InnerException.
        MyBase.New(message, inner)
    End Sub
End Class
End Namespace
