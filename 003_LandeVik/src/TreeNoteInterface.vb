''' <summary>
''' Extends the WinForms TreeNode so a node can carry an ID, image path and coordinates, icon path,
''' device ID, short name, type code, comment, active flag and two dates alongside its display text.
''' Every property is a plain get/set wrapper over a private field except ItemTypeSQL, which derives
''' a type code for SQL from ItemType.
''' </summary>
Public Class TreeNoteInterface
    Inherits TreeNode

    ''' <summary>
    ''' Backing fields with no validation; nothing here ties them to each other or to the node's
    ''' Text.
    ''' </summary>
    Private mID As Long
    Private mImagePath As String
    Private mImageCordX As Integer
    Private mImageCordY As Integer

    Private mIconPath As String
    Private mDevice_ID As Long
    Private mShortName As String
    Private mItemType As String
    Private mComment As String
    Private mActive As Boolean
    ''' <summary>
    ''' Initialised to Nothing, which for a Date is Date.MinValue, so an unset date reads as that
    ''' value rather than as null.
    ''' </summary>
    Private mCreateDate As Date = Nothing
    Private mUpdateTimeStamp As Date = Nothing

    Public Property ID As Long
        Get
            Return mID
        End Get
        Set(value As Long)
            mID = value
        End Set
    End Property

    Public Property ImagePath As String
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

    Public Property IconPath As String
        Get
            Return mIconPath
        End Get
        Set(value As String)
            mIconPath = value
        End Set
    End Property

    Public Property Device_ID As Long
        Get
            Return mDevice_ID
        End Get
        Set(value As Long)
            mDevice_ID = value
        End Set
    End Property

    Public Property ShortName As String
        Get
            Return mShortName
        End Get
        Set(value As String)
            mShortName = value
        End Set
    End Property


    Public Property ItemType As String
        Get
            Return mItemType
        End Get
        Set(value As String)
            mItemType = value
        End Set
    End Property

    ''' <summary>
    ''' Maps the single code ST609 to MP104 and returns every other value, including Nothing or an
    ''' empty string, unchanged; for example "ST609" yields "MP104" and "MP104" stays "MP104".
    ''' </summary>
    Public ReadOnly Property ItemTypeSQL As String
        Get
            If String.IsNullOrEmpty(mItemType) Then
                Return mItemType
            ElseIf mItemType = "ST609" Then
                Return "MP104"
            Else
                Return mItemType
            End If


        End Get
    End Property

    Public Property Comment As String
        Get
            Return mComment
        End Get
        Set(value As String)
            mComment = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Boolean; when concatenated into SQL it becomes True or False, which CDataServices
    ''' turns into 1 or 0.
    ''' </summary>
    Public Property Active As Boolean
        Get
            Return mActive
        End Get
        Set(value As Boolean)
            mActive = value
        End Set
    End Property

    Public Property CreateDate As Date
        Get
            Return mCreateDate
        End Get
        Set(value As Date)
            mCreateDate = value
        End Set
    End Property

    Public Property UpdateTimeStamp As Date
        Get
            Return mUpdateTimeStamp
        End Get
        Set(value As Date)
            mUpdateTimeStamp = value
        End Set
    End Property

End Class
