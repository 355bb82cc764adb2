' Wraps a TreeViewItems object so that wherever ToString is used it shows by its sName, while the
' wrapped object and its ID stay reachable.
Imports Sydalor.Util.DataLayer

Public Class TreeViewItemsEX

  Private mTreeViewItems As TreeViewItems

  Public ReadOnly Property TreeViewItems As TreeViewItems
    Get
      Return Me.mTreeViewItems
    End Get

  End Property
  ''' <summary>
  ''' Reads ID from the wrapped object, so the constructor argument must not be Nothing.
  ''' </summary>
  Public ReadOnly Property TreeViewItems_ID As Int64
    Get
      Return Me.mTreeViewItems.ID
    End Get

  End Property
  Public Sub New(pTreeViewItems As TreeViewItems)
    Me.mTreeViewItems = pTreeViewItems
  End Sub

  Public Overrides Function toString() As String
    Return Me.mTreeViewItems.sName
  End Function

End Class
