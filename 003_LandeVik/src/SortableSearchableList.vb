Imports System.ComponentModel

''' <summary>
''' A BindingList that sorts by any IComparable property and searches by property name.
''' </summary>
Public Class SortableSearchableList(Of T)
	Inherits BindingList(Of T)

	Protected sortDirectionValue As ListSortDirection
	Protected sortPropertyValue As PropertyDescriptor

	Protected sortedList As ArrayList
	Protected unsortedItems As ArrayList

	Public Sub New()
		MyBase.New()
	End Sub

	Public Overloads Overrides Sub EndNew(ByVal itemIndex As Integer)
		' If a sort has been applied and an item is added to the list,
		' we have to re-apply the sort to maintain the sort order.
		If (sortPropertyValue IsNot Nothing) And (itemIndex > 0) And (itemIndex = Me.Count - 1) Then
			ApplySortCore(sortPropertyValue, sortDirectionValue)
		End If

		MyBase.EndNew(itemIndex)
	End Sub

	''' <summary>
	''' Only forgets the sort property, so EndNew stops re-sorting. The current order is left as it
	''' is.
	''' </summary>
	Public Sub ResetSort()
		sortPropertyValue = Nothing
	End Sub

#Region " Sorting "

	Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
		Get
			Return sortPropertyValue
		End Get
	End Property

	Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
		Get
			Return sortDirectionValue
		End Get
	End Property

	Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
		Get
			Return True
		End Get
	End Property

	Public Sub RemoveSort()
		RemoveSortCore()
	End Sub

	Public Sub ApplySort(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
		ApplySortCore(prop, direction)
	End Sub

	''' <summary>
	''' Sorts the property values, then for each position finds the item holding that value and
	''' swaps it into place. Throws NotSupportedException when the property type lacks IComparable.
	''' </summary>
	Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)

		sortedList = New ArrayList()

		' Check to see if the property type we are sorting by implements
		' the IComparable interface.

		If prop.PropertyType.GetInterface("IComparable") IsNot Nothing Then

			sortPropertyValue = prop
			sortDirectionValue = direction

			' Snapshot of the order before sorting, which RemoveSortCore uses to restore it.
			unsortedItems = New ArrayList(Me.Count)

			For Each item As Object In Me.Items

				sortedList.Add(prop.GetValue(item))
				unsortedItems.Add(item)

			Next

			sortedList.Sort()

			' Descending is the ascending result reversed.
			If direction = ListSortDirection.Descending Then sortedList.Reverse()

			Dim ii As Integer
			For ii = 0 To Me.Count - 1

				Dim position As Integer = Find(prop.Name, sortedList(ii))
				If sortedList(ii) Is Nothing Then
					' Find returns -1 for a Nothing key, so look for an unplaced item holding Nothing directly.
					For jj As Integer = ii To Me.Count - 1
						If prop.GetValue(Me(jj)) Is Nothing Then position = jj
					Next
				End If

				If position <> ii Then
					Dim tempItem As T = Me(ii)
					Me(ii) = Me(position)
					Me(position) = tempItem
				End If

			Next

			' Reset makes bound controls reload the whole list after the in-place swaps.
			OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

		Else
			Throw New NotSupportedException("Cannot sort by " & prop.Name & ". This" & prop.PropertyType.ToString() & " does not implement IComparable")
		End If
	End Sub

	Protected Overrides Sub RemoveSortCore()
		' Ensure we have an unsorted list

		If unsortedItems IsNot Nothing AndAlso sortPropertyValue IsNot Nothing Then

			Dim currentIndex As Integer = 0
			Dim newIndex As Integer

			Dim tempItem As Object

			While currentIndex < unsortedItems.Count

				' Finds where the item that stood at currentIndex before the sort is now, matched
				' by its sort-property value.
				newIndex = Find(SortPropertyCore.Name, unsortedItems(currentIndex).[GetType]().GetProperty(SortPropertyCore.Name).GetValue(unsortedItems(currentIndex), Nothing))

				' Ensure we got the item and that it is not already in the correct
				' location. If it is already correct, we have no need to touch it.
				If newIndex >= 0 And newIndex <> currentIndex Then
					tempItem = Me(currentIndex)
					Me(currentIndex) = Me(newIndex)
					Me(newIndex) = tempItem
					currentIndex += 1
				ElseIf newIndex = currentIndex Then
					' Object is in correct location, don't stress
					currentIndex += 1
				Else
					' Something has gone badly wrong
					unsortedItems.RemoveAt(currentIndex)
				End If
			End While

			OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))

			sortPropertyValue = Nothing

		End If
	End Sub

#End Region

#Region " Searching "

	Protected Overrides ReadOnly Property SupportsSearchingCore() As Boolean
		Get
			Return True
		End Get
	End Property

	''' <summary>
	''' Returns -1 for a Nothing key or no match. Otherwise it scans every item and returns the
	''' index of the last match.
	''' </summary>
	Protected Overrides Function FindCore(ByVal prop As PropertyDescriptor, ByVal key As Object) As Integer
		' Simple iterative search algorithm. 

		Dim propInfo As System.Reflection.PropertyInfo = GetType(T).GetProperty(prop.Name)

		Dim item As T

		Dim itemId As Integer = -1

		If key IsNot Nothing Then

			Dim i As Integer
			For i = 0 To Me.Count - 1
				item = Items(i)
				If Object.Equals(propInfo.GetValue(item, Nothing), key) Then
					itemId = i
				End If
			Next

			Return itemId

		Else
			Return itemId
		End If
	End Function

	''' <summary>
	''' The property name is matched ignoring case. An unknown name returns -1.
	''' </summary>
	Public Function Find(ByVal propertyName As String, ByVal key As Object) As Integer
		Dim prop As PropertyDescriptor = Nothing

		Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(T))

		prop = props.Find(propertyName, True)

		If prop Is Nothing Then
			Return -1
		Else
			Return FindCore(prop, key)
		End If

	End Function

#End Region

End Class
