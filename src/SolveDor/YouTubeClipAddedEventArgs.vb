Namespace Encode_It
''' <summary>
''' Holds the details of one clip. Each field is set once in the constructor and is then exposed
''' only through read-only properties, so the values never change after construction.
''' </summary>
Public Class YouTubeClipAddedEventArgs
    Private iTitle As String
    Private iDescription As String
    Private iCategory As YouTube.Uploader.Category
    Private iTag As String
    Private iFilename As String
    Private iFullPath As String
    Private iUsername As String

    ''' <summary>
    ''' No argument is validated, so a Nothing value passes straight through to its property. For
    ''' filename, GetFileNameWithoutExtension returns Nothing, so both Filename and FullPath end up
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal Title As String, ByVal Description As String, ByVal Category As YouTube.Uploader.Category, ByVal Tag As String, ByVal filename As String, ByVal username As String)
        iTitle = Title
        iDescription = Description
        iCategory = Category
        iTag = Tag
        ' For example, "C:\clips\show.mp4" gives "show". FullPath keeps the path as passed.
        iFilename = System.IO.Path.GetFileNameWithoutExtension(filename)
        iFullPath = filename
        iUsername = username
    End Sub

    Public ReadOnly Property Title() As String
        Get
            Return iTitle
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return iDescription
        End Get
    End Property

    Public ReadOnly Property Category() As YouTube.Uploader.Category
        Get
            Return iCategory
        End Get
    End Property

    ''' <summary>
    ''' Returns the Tag given to the constructor.
    ''' </summary>
    Public ReadOnly Property Keywords() As String
        Get
            Return iTag
        End Get
    End Property

    ''' <summary>
    ''' Returns the base name with no folder and no extension, so it cannot locate the file; use
    ''' FullPath for that.
    ''' </summary>
    Public ReadOnly Property Filename() As String
        Get
            Return iFilename
        End Get
    End Property

    ''' <summary>
    ''' Returns the filename argument exactly as passed, whether it was relative or absolute.
    ''' </summary>
    Public ReadOnly Property FullPath() As String
        Get
            Return iFullPath
        End Get
    End Property

    Public ReadOnly Property Username() As String
        Get
            Return iUsername
        End Get
    End Property
End Class
End Namespace
