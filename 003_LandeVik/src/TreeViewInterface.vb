''' <summary>
''' Extends the WinForms TreeView with three stored strings for a database user name, password and
''' host name, kept only as settable properties. It also nests its own smaller TreeNode subclass
''' holding just an ID, an image path and image coordinates.
''' </summary>
Public Class TreeViewInterface
    Inherits TreeView

    ''' <summary>
    ''' Plain backing fields; setting them opens no connection here, and CDataServices builds its
    ''' connection string from the CUSTOMER_ values instead.
    ''' </summary>
    Private mDbUserName As String
    Private mDbPassword As String
    Private mDbHostName As String

    Public Property DbUserName As String
        Get
            Return mDbUserName
        End Get
        Set(value As String)
            mDbUserName = value
        End Set
    End Property

    Public Property DbPassword As String
        Get
            Return mDbPassword
        End Get
        Set(value As String)
            mDbPassword = value
        End Set
    End Property

    Public Property DbHostName As String
        Get
            Return mDbHostName
        End Get
        Set(value As String)
            mDbHostName = value
        End Set
    End Property

    ''' <summary>
    ''' A separate, smaller type from LandeVik.TreeNoteInterface. Inside this class the name
    ''' resolves to this nested one, which has no ItemType or Active.
    ''' </summary>
    Public Class TreeNoteInterface
        Inherits TreeNode

        Private mID As Long
        Private mImagePath As String
        Private mImageCordX As Integer
        Private mImageCordY As Integer

        ''' <summary>
        ''' A Long, as in the top-level TreeNoteInterface.
        ''' </summary>
        Public Property ID As Long
            Get
                Return mID
            End Get
            Set(value As Long)
                mID = value
            End Set
        End Property

        ''' <summary>
        ''' ImageParh reads and writes mImagePath, the counterpart of ImagePath on the top-level
        ''' TreeNoteInterface.
        ''' </summary>
        Public Property ImageParh As String
            Get
                Return mImagePath
            End Get
            Set(value As String)
                mImagePath = value
            End Set
        End Property

        Public Property ImageCordX As Integer
            Get
                Return mImageCordX
            End Get
            Set(value As Integer)
                mImageCordX = value
            End Set
        End Property

        Public Property ImageCordY As Integer
            Get
                Return mImageCordY
            End Get
            Set(value As Integer)
                mImageCordY = value
            End Set
        End Property

    End Class

End Class
