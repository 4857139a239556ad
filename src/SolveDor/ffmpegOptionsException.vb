Namespace Encode_It
''' <summary>
''' The exception that is thrown when a ffmpeg option error occurs.
''' </summary>
Friend Class ffmpegOptionsException
    Inherits Exception

    ''' <summary>
    ''' Initializes a new instance of the ffmpegOptionsException class. 
    ''' </summary>
    Friend Sub New()
        ' This derives directly from Exception, so a general Exception catch swallows option
        ' errors. Put a specific catch for it first to report them separately.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the ffmpegOptionsException class
    ''' with a specified error message. 
    ''' </summary>
    ''' <param name="Message">The message that describes the error.</param>
    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the ffmpegOptionsException class with a 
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
        ' Passing the caught exception as inner keeps the original failure reachable through
        ' InnerException.
        MyBase.New(message, inner)
    End Sub
End Class
End Namespace
