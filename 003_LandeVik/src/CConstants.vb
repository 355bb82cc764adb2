''' <summary>
''' Exposes fixed values as read-only properties: two caption strings and integer image indexes for
''' tree nodes, with separate selected-state indexes for branch, leaf and root. MsgCaption is read
''' through g_myAppConsts as the title of each MsgBox error dialog in CDataServices.
''' </summary>
Public Class CConstants

    Public ReadOnly Property AppName As String
        Get
            Return "DALTETEC BASE"
        End Get
    End Property

    Public ReadOnly Property ImageIndexZone As Integer
        Get
            Return 11
        End Get
    End Property

    Public ReadOnly Property ImageIndexGroup As Integer
        Get
            Return 2
        End Get
    End Property

    Public ReadOnly Property ImageIndexParkeringPlace As Integer
        Get
            Return 10
        End Get
    End Property

    Public ReadOnly Property ImageIndexClient As Integer
        Get
            Return 5
        End Get
    End Property

    Public ReadOnly Property ImageIndexBranch As Integer
        Get
            Return 4
        End Get
    End Property

    ''' <summary>
    ''' Returns the same index as ImageIndexZone, so zone and network nodes show the same image.
    ''' </summary>
    Public ReadOnly Property ImageIndexNetwork As Integer
        Get
            Return 11
        End Get
    End Property

    Public ReadOnly Property ImageIndexLeaf As Integer
        Get
            Return 3
        End Get
    End Property

    Public ReadOnly Property ImageIndexRoot As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property MsgCaption As String
        Get
            Return "DALTETEC BASE"
        End Get
    End Property

    Public ReadOnly Property SelectedImageIndexBranch As Integer
        Get
            Return 1
        End Get
    End Property

    ''' <summary>
    ''' Equal to ImageIndexLeaf, so a leaf keeps its image when selected, while a branch switches
    ''' from 4 to 1.
    ''' </summary>
    Public ReadOnly Property SelectedImageIndexLeaf As Integer
        Get
            Return 3
        End Get
    End Property

    Public ReadOnly Property SelectedImageIndexRoot As Integer
        Get
            Return 0
        End Get
    End Property

End Class
