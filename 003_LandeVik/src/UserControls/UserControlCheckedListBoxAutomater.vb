' Presents device records in a checked list box that the user can re-sort, check and query.
' FillCheckedListBoxAutomater builds a filter string, loads matching TreeViewItems, wraps each in
' a DevDisplay in devList, and hands off to ShowAutomater to fill the box. Each DevDisplay's
' isCheck flag is kept in step with the box by the ItemCheck handler, so check marks survive when
' ShowAutomater clears and re-adds items in a new order. Callers read results through the Get
' methods as SelectedDeviceID objects, and listen to Changed, Checked and UnChecked.
' OnlyOneSelection switches the box to a mode where picking a row clears all other checks.
Imports System.Text
Namespace UserControls
Public Class UserControlCheckedListBoxAutomater

    ''' <summary>
    ''' Read-only public view of one device; the protected parameterless constructor lets DevDisplay
    ''' set the protected fields itself.
    ''' </summary>
    Public Class SelectedDeviceID
        Protected mDevice_ID As Long
        Protected mDeviceName As String
        Public ReadOnly Property Device_ID As Long
            Get
                Return mDevice_ID
            End Get
        End Property
        Public ReadOnly Property DeviceName As String
            Get
                Return mDeviceName
            End Get
        End Property

        Public Sub New(ByVal pDevice_ID As Long, ByVal pDeviceName As String)
            mDevice_ID = pDevice_ID
            mDeviceName = pDeviceName
        End Sub

        Protected Sub New()

        End Sub
    End Class

    ''' <summary>
    ''' List entry that adds a sort key, the full path and a check flag; the comparer classes below
    ''' read the protected fields directly.
    ''' </summary>
    Private Class DevDisplay
        Inherits SelectedDeviceID
        Protected iSort As Integer
        Protected fullName As String
        ''' <summary>
        ''' Mirrors the box's check state so ShowAutomater can restore checks after re-adding items.
        ''' </summary>
        Public isCheck As Boolean = False

        ''' <summary>
        ''' Sets only the ID; the name stays unset.
        ''' </summary>
        Public Sub New(dId As Long)
            mDevice_ID = dId
        End Sub


        Public Class sortID
            Implements System.Collections.Generic.IComparer(Of DevDisplay)

            Public Function Compare(ByVal x As DevDisplay, ByVal y As DevDisplay) As Integer Implements System.Collections.Generic.IComparer(Of DevDisplay).Compare
                Return x.mDevice_ID - y.mDevice_ID
            End Function

        End Class

        Public Class sortName
            Implements System.Collections.Generic.IComparer(Of DevDisplay)

            Public Function Compare(ByVal x As DevDisplay, ByVal y As DevDisplay) As Integer Implements System.Collections.Generic.IComparer(Of DevDisplay).Compare
                Return String.Compare(x.mDeviceName, y.mDeviceName)
            End Function

        End Class

        Public Class sortMenu
            Implements System.Collections.Generic.IComparer(Of DevDisplay)

            Public Function Compare(ByVal x As DevDisplay, ByVal y As DevDisplay) As Integer Implements System.Collections.Generic.IComparer(Of DevDisplay).Compare
                Return String.Compare(x.fullName, y.fullName)
            End Function

        End Class

        Public Class sortIsort
            Implements System.Collections.Generic.IComparer(Of DevDisplay)

            Public Function Compare(ByVal x As DevDisplay, ByVal y As DevDisplay) As Integer Implements System.Collections.Generic.IComparer(Of DevDisplay).Compare
                Return x.iSort - y.iSort
            End Function

        End Class

        ''' <summary>
        ''' The display name prefixes sName with the second-to-last backslash segment of sFullName
        ''' when there are more than two segments, e.g. "A\B\C" gives "B " &amp; sName; with two or
        ''' fewer segments sName is used alone.
        ''' </summary>
        Public Sub New(t As Sydalor.Util.DataLayer.TreeViewItems)
            mDevice_ID = t.Device_ID

            Dim nom = t.sFullName.Split("\"c)
            If nom.Length > 2 Then
                mDeviceName = nom(nom.Length - 2) & " " & t.sName
            Else
                mDeviceName = t.sName
            End If

            iSort = t.iSort
            fullName = t.sFullName
        End Sub
    End Class

    ''' <summary>
    ''' Master list behind the box; ShowAutomater sorts it in place and refills the box from it.
    ''' </summary>
    Dim devList As New List(Of DevDisplay)

    Private mOnlyOneSelection As Boolean
    ''' <summary>
    ''' Setting True makes a click both select and check a row and hides Select all. The enabled
    ''' state of the first two context-menu entries is only updated on the next fill.
    ''' </summary>
    Property OnlyOneSelection As Boolean
        Get
            Return mOnlyOneSelection
        End Get
        Set(value As Boolean)
            mOnlyOneSelection = value
            If mOnlyOneSelection = True Then
                CheckedListBoxAutomater.SelectionMode = SelectionMode.One
                CheckedListBoxAutomater.CheckOnClick = True
                MenuItemSelectAll.Visible = False
            Else
                CheckedListBoxAutomater.CheckOnClick = True
                MenuItemSelectAll.Visible = True
            End If
        End Set
    End Property

    Dim mOnlyActive As Boolean
    Dim mALDevices_ID As List(Of Long)

    ''' <summary>
    ''' With pALDevices_ID {5, 12} the filter ends in "&lt;Device_ID variable name&gt; IN (5,12) ";
    ''' with Nothing or an empty list it ends in "Device_ID &lt;&gt; 0 ". Both are joined by "AND "
    ''' to the ItemType clause.
    ''' </summary>
    Public Sub FillCheckedListBoxAutomater(ByVal pOnlyActive As Boolean, Optional ByVal pALDevices_ID As List(Of Long) = Nothing)

        Dim s As New StringBuilder
        Dim where = ""

        If IsNothing(pALDevices_ID) = False AndAlso pALDevices_ID.Count > 0 Then

            For Each l In pALDevices_ID
                If where <> "" Then
                    where &= ","
                End If
                where &= CStr(l)
            Next

            where = Sydalor.Util.DataLayer.TreeViewItems.Variable.Device_ID.ToString() & " IN (" & where & ") "
        End If

        ' Kept so the refresh menu can reload with the same active flag and ID filter.
        mOnlyActive = pOnlyActive
        mALDevices_ID = pALDevices_ID

        With s
            .Append("(ItemType = 'MP104'OR ItemType = 'ST609')")

            If where <> "" Then
                .Append("AND ")
                .Append(where)
            Else
                .Append("AND ")
                .Append("Device_ID <> 0 ")
            End If

        End With


        ' Starts as an empty list, so if HentAlle throws, the box is refilled with nothing.
        Dim ts As List(Of Sydalor.Util.DataLayer.TreeViewItems) = New List(Of Sydalor.Util.DataLayer.TreeViewItems)
        Try
            ts = Sydalor.Util.DataLayer.TreeViewItems.HentAlle(pOnlyActive, s.ToString)
        Catch ex As Exception

        End Try

        ' A fresh list means every reloaded device starts unchecked; earlier checks are not
        ' carried over.
        devList = New List(Of DevDisplay)
        For Each t As Sydalor.Util.DataLayer.TreeViewItems In ts
            Dim d As DevDisplay = New DevDisplay(t)
            devList.Add(d)
        Next

        ' A fill always shows the default iSort order, whatever order the user last chose.
        ShowAutomater(OrderType.iSort)

        If mOnlyOneSelection = True Then
            ContextMenuCheckedListbox.MenuItems(0).Enabled = False
            ContextMenuCheckedListbox.MenuItems(1).Enabled = False
        Else
            ContextMenuCheckedListbox.MenuItems(0).Enabled = True
            ContextMenuCheckedListbox.MenuItems(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the DevDisplay objects in displayed order, typed as the base class.
    ''' </summary>
    Public Function GetSelectedAutomater() As List(Of SelectedDeviceID)
        Dim pALSD As New List(Of SelectedDeviceID)

        For Each d As SelectedDeviceID In CheckedListBoxAutomater.CheckedItems
            pALSD.Add(d)
        Next
        Return pALSD
    End Function

    Public Function GetSelectedAutomaterID() As List(Of Long)
        Dim pALSD As New List(Of Long)

        For Each d As SelectedDeviceID In CheckedListBoxAutomater.CheckedItems
            pALSD.Add(d.Device_ID)
        Next
        Return pALSD
    End Function

    ''' <summary>
    ''' Returns every listed device, checked or not, in displayed order.
    ''' </summary>
    Public Function GetAutomater() As List(Of SelectedDeviceID)
        Dim pALSD As New List(Of SelectedDeviceID)

        For Each d As SelectedDeviceID In CheckedListBoxAutomater.Items
            pALSD.Add(d)
        Next
        Return pALSD
    End Function


    Public Function GetAutomaterID() As List(Of Long)
        Dim pALSD As New List(Of Long)

        For Each d As SelectedDeviceID In CheckedListBoxAutomater.Items
            pALSD.Add(d.Device_ID)
        Next
        Return pALSD
    End Function

    ''' <summary>
    ''' Devices absent from the set are unchecked, so this replaces the whole check state rather
    ''' than adding to it. Each SetItemChecked that changes a row also raises ItemCheck and so
    ''' Changed.
    ''' </summary>
    Public Sub SetSelectedAutomater(pALDeviceID As SortedSet(Of Long))
        For i As Integer = 0 To CheckedListBoxAutomater.Items.Count - 1
            Dim d As DevDisplay = CheckedListBoxAutomater.Items(i)

            If pALDeviceID.Contains(d.Device_ID) Then
                d.isCheck = True
            Else
                d.isCheck = False
            End If
            CheckedListBoxAutomater.SetItemChecked(i, d.isCheck)
        Next
    End Sub

    ''' <summary>
    ''' Changed fires once per row that changes through ItemCheck, and once more at the end.
    ''' </summary>
    Public Sub DeselectAllAutomater()
        For i = 0 To CheckedListBoxAutomater.Items.Count - 1
            CheckedListBoxAutomater.SetItemChecked(i, False)
        Next

        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Searches devList rather than the box, so it works whatever the current order; returns ""
    ''' when no device has that ID.
    ''' </summary>
    Public Function GetAutomatNameByID(pDevice_ID As Long) As String

        Dim r As DevDisplay = devList.Find(Function(a) a.Device_ID = pDevice_ID)

        If r Is Nothing Then
            Return ""
        Else
            Return r.DeviceName
        End If
    End Function

    Private Sub MenuItemSelectAll_Click(sender As Object, e As EventArgs) Handles MenuItemSelectAll.Click
        Call SelectAll()
    End Sub


    Public Sub SelectAll()
        For i = 0 To CheckedListBoxAutomater.Items.Count - 1
            CheckedListBoxAutomater.SetItemChecked(i, True)
        Next

        RaiseEvent Changed()
    End Sub

    Private Sub MenuItemDesectAll_Click(sender As Object, e As EventArgs) Handles MenuItemDesectAll.Click
        Call DeselectAllAutomater()
    End Sub

    ''' <summary>
    ''' Each value selects one comparer in ShowAutomater and one menu check mark in SetChecked.
    ''' </summary>
    Private Enum OrderType
        iSort = 0
        SomMenu = 1
        Navn = 2
        DeviceID = 3
    End Enum

    ''' <summary>
    ''' Items are re-added with their stored isCheck, which is what preserves check marks across a
    ''' re-sort.
    ''' </summary>
    Private Sub ShowAutomater(ByVal sOr As OrderType)
        CheckedListBoxAutomater.Items.Clear()

        Select Case sOr
            Case OrderType.DeviceID
                devList.Sort(New DevDisplay.sortID())
            Case OrderType.iSort
                devList.Sort(New DevDisplay.sortIsort())
            Case OrderType.Navn
                devList.Sort(New DevDisplay.sortName())
            Case OrderType.SomMenu
                devList.Sort(New DevDisplay.sortMenu())
        End Select

        For Each m_Dev_Dis As DevDisplay In devList
            CheckedListBoxAutomater.Items.Add(m_Dev_Dis, m_Dev_Dis.isCheck)
        Next

        SetChecked(sOr)
    End Sub

    Private Sub MenuItemSortByName_Click(sender As Object, e As EventArgs) Handles MenuItemSortByName.Click
        Call ShowAutomater(OrderType.Navn)
    End Sub

    Private Sub MenuItemSortByMenu_Click(sender As Object, e As EventArgs) Handles MenuItemSortByMenu.Click
        Call ShowAutomater(OrderType.SomMenu)
    End Sub

    Private Sub MenuItemSortByDefault_Click(sender As Object, e As EventArgs) Handles MenuItemSortByDefault.Click
        Call ShowAutomater(OrderType.iSort)
    End Sub

    Private Sub MenuItemSortByDeviceID_Click(sender As Object, e As EventArgs) Handles MenuItemSortByDeviceID.Click
        Call ShowAutomater(OrderType.DeviceID)
    End Sub

    ''' <summary>
    ''' Clears all four menu check marks first so exactly one matches the chosen order.
    ''' </summary>
    Private Sub SetChecked(ByVal Sor As OrderType)
        MenuItemSortByDeviceID.Checked = False
        MenuItemSortByDefault.Checked = False
        MenuItemSortByName.Checked = False
        MenuItemSortByMenu.Checked = False
        Select Case Sor
            Case OrderType.DeviceID
                MenuItemSortByDeviceID.Checked = True
            Case OrderType.iSort
                MenuItemSortByDefault.Checked = True
            Case OrderType.Navn
                MenuItemSortByName.Checked = True
            Case OrderType.SomMenu
                MenuItemSortByMenu.Checked = True
        End Select
    End Sub
    ''' <summary>
    ''' Binding to the property names makes the box show DeviceName for each DevDisplay.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        CheckedListBoxAutomater.DisplayMember = "DeviceName"
        CheckedListBoxAutomater.ValueMember = "Device_ID"

    End Sub

    Public Event Changed()
    Public Event Checked(pSelectedDeviceID As SelectedDeviceID)
    Public Event UnChecked()

    ''' <summary>
    ''' ItemCheck runs before the box applies the change, so the flag is taken from e.NewValue, not
    ''' from the box.
    ''' </summary>
    Private Sub CheckedListBoxAutomater_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBoxAutomater.ItemCheck
        Dim m_Dev_Dis As DevDisplay = CheckedListBoxAutomater.Items(e.Index)

        Select Case e.NewValue
            Case CheckState.Checked
                m_Dev_Dis.isCheck = True
            Case Else
                m_Dev_Dis.isCheck = False
        End Select

        RaiseEvent Changed()
    End Sub

    ''' <summary>
    ''' Only acts in single-selection mode. Every row is unchecked (raising UnChecked once per row,
    ''' whatever its prior state), then the selected row is checked. Checked reports the first
    ''' checked item, normally that row.
    ''' </summary>
    Private Sub CheckedListBoxAutomater_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBoxAutomater.SelectedIndexChanged
        If mOnlyOneSelection = True Then
            Dim index = CheckedListBoxAutomater.SelectedIndex

            For i = 0 To CheckedListBoxAutomater.Items.Count - 1
                CheckedListBoxAutomater.SetItemCheckState(i, CheckState.Unchecked)
                RaiseEvent UnChecked()
            Next

            If index >= 0 Then
                CheckedListBoxAutomater.SetItemCheckState(index, CheckState.Checked)
            End If

            Dim a As List(Of SelectedDeviceID) = GetSelectedAutomater()
            If a.Count > 0 Then
                Dim r As SelectedDeviceID = a.Item(0)
                RaiseEvent Checked(r)
            End If

            RaiseEvent Changed()

        End If
    End Sub

    ''' <summary>
    ''' Reloads with the flag and ID list stored by the last fill, so it needs an earlier fill call.
    ''' </summary>
    Private Sub MenuItemUpdate_Click(sender As Object, e As EventArgs) Handles MenuItemUpdate.Click
        Call FillCheckedListBoxAutomater(mOnlyActive, mALDevices_ID)
    End Sub
End Class
End Namespace
