' Edits and stores time periods for a device and sign. Each DagTid holds a weekday (a DagT, -1 for
' all days), a start, an end and a level, and builds its own SELECT, INSERT/UPDATE and DELETE text
' for the SkiltePeriode table. DagTidList holds the rows for a grid and sorts them through
' DagTidSorter. It colours failing rows red in a DataGridView, collects a message about them, and
' can remove invalid rows. An id of -1 marks a row that is not yet saved, which makes SaveStr
' produce an INSERT; the insert text also returns the new identity as NewID, which setID can
' store.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Windows.Forms

Public Class DagTid
  ''' <summary>
  ''' id -1 means unsaved and sign defaults to 1 in New. dev stays 0 until setDev is called.
  ''' </summary>
  Private id, dev, sign As Long, _dag As DagT, _start, _slut, _val As Integer
  Public Sub New()
    id = -1 : sign = 1 : _dag = New DagT(-1)
  End Sub
  ''' <summary>
  ''' Setting Dag builds a new DagT, so the value is reduced modulo 7 and any negative becomes -1
  ''' (all days). For example, 9 is stored as 2.
  ''' </summary>
  Public Property Dag() As Integer
    Get
      If _dag Is Nothing Then Return -1
      Return _dag.dagiUge
    End Get
    Set(ByVal value As Integer)
      _dag = New DagT(value)
    End Set
  End Property
  Public Property Start() As Integer
    Get
      Return _start
    End Get
    Set(ByVal value As Integer)
      _start = value
    End Set
  End Property
  Public Property Slut() As Integer
    Get
      Return _slut
    End Get
    Set(ByVal value As Integer)
      _slut = value
    End Set
  End Property
  Public Property Val() As Integer
    Get
      Return _val
    End Get
    Set(ByVal value As Integer)
      _val = value
    End Set
  End Property
  Public Function Key() As Long
    Return id
  End Function
  Public Sub setID(ByVal i As Long)
    id = i
  End Sub
  Public Sub setDev(ByVal d As Long)
    dev = d
  End Sub
  Public Function Dump() As String
    If _dag Is Nothing Then Return "-- start= " + _start.ToString + ", slut= " + CStr(_slut) + ", nivaue= " + _val.ToString
    Return _dag.navn + " start= " + _start.ToString + ", slut= " + CStr(_slut) + ", nivaue= " + _val.ToString
  End Function
  Public Shared Function SelectStr() As String
    Return "SELECT ID, Device, Sign, dayofWeek, start, slut, niveau FROM SkiltePeriode"
  End Function
  Public Shared Function SelectStr(ByVal device As Long, ByVal signA As Long) As String
    Return SelectStr() + " WHERE (Device = " + device.ToString + ") AND (Sign = " + signA.ToString + ")"
  End Function

  ''' <summary>
  ''' Uses the column order of SelectStr. dayofWeek goes through the Dag setter, so it is normalised
  ''' like any other assignment. The initializer can set private fields because Parse is inside the
  ''' class.
  ''' </summary>
  Public Shared Function Parse(ByVal re As SqlDataReader) As DagTid
    Return New DagTid With {.id = re.GetInt64(0), .dev = re.GetInt64(1), .sign = re.GetInt64(2), .Dag = re.GetInt32(3),
      ._start = re.GetInt32(4), ._slut = re.GetInt32(5), ._val = re.GetInt32(6)}
  End Function
  Public Function SaveStr() As String
    Dim res As String = ""
    If id < 0 Then
      res = "INSERT INTO SkiltePeriode  (Device, Sign, dayofWeek, start, slut, niveau, CreateDate, UpdateTimeStamp)"
      res += "VALUES (" + dev.ToString + "," + sign.ToString + "," + Dag.ToString + "," + _start.ToString + ","
      res += _slut.ToString + "," + _val.ToString + ",GETDATE(), GETDATE()); SELECT @@IDENTITY AS NewID;"
    Else
      res = "UPDATE SkiltePeriode SET Device = " + dev.ToString + ", Sign = " + sign.ToString + ", "
      res += "dayofWeek = " + Dag.ToString + ", start = " + _start.ToString + ", slut = " + _slut.ToString
      res += ", niveau = " + _val.ToString + ", UpdateTimeStamp = GETDATE() where ID=" + id.ToString
    End If
    Return res
  End Function

  Public Function DeleteStr() As String
    Return "DELETE FROM SkiltePeriode WHERE (ID = " + id.ToString + ")"
  End Function
  ''' <summary>
  ''' A row is invalid when the end is not after the start or the level is negative. For example,
  ''' start 8 with slut 8 is invalid, while level 0 is allowed.
  ''' </summary>
  Public Function Invalid() As Boolean

    If _dag Is Nothing OrElse Me.Slut <= Me.Start Or Me.Val < 0 Then Return True
    Return False
  End Function
  ''' <summary>
  ''' res starts with the row number and the Dump text, so it is never empty and each reason is
  ''' preceded by a space. i is the 1-based row number the user sees.
  ''' </summary>
  Public Function InvalidStr(ByVal i As Integer) As String
    Dim res As String = "Nr =" + i.ToString + " " + Dump()
    If Me.Slut <= Me.Start Then
      If Not String.IsNullOrEmpty(res) Then res += " "
      res += "start skal være før slut"
    End If
    If Me.Val < 0 Then
      If Not String.IsNullOrEmpty(res) Then res += " "
      res += "nivauet skal være større end 0"
    End If
    Return res
  End Function
End Class

''' <summary>
''' A sortable list of DagTid rows for a grid. vResult keeps the message from the last ValidData
''' call.
''' </summary>
Public Class DagTidList
  Inherits SortableSearchableList(Of DagTid)
  Private vResult As String = ""
  ''' <summary>
  ''' Copies the items, sorts the copy with a DagTidSorter on the grid column's property name, and
  ''' writes the items back by index. It then raises Reset so bound controls redraw. unsortedItems
  ''' keeps the order from before the sort.
  ''' </summary>
  Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
    sortedList = New ArrayList()
    sortPropertyValue = prop
    sortDirectionValue = direction
    unsortedItems = New ArrayList(Me.Count)

    For Each item As Object In Me.Items
      sortedList.Add(item)
      'Placing unsorted items into an arraylist
      unsortedItems.Add(item)
    Next

    Dim dst = New DagTidSorter(direction, prop.Name)
    sortedList.Sort(dst)

    Dim i As Integer = 0
    While i < Me.Count
      Me(i) = CType(sortedList(i), DagTid)
      i += 1
    End While

    OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
  End Sub
  Public Overrides Sub EndNew(ByVal itemIndex As Integer)
    MyBase.EndNew(itemIndex)
  End Sub
  ''' <summary>
  ''' Indexes are collected first and popped from a stack, so rows are removed from the highest
  ''' index down and the earlier indexes stay valid. For example, invalid rows 1 and 3 are removed
  ''' as 3, then 1.
  ''' </summary>
  Public Sub RemoveInvalidItem()
    Dim l As New Stack(Of Integer)
    Dim i As Integer = 0
    Do While i < Me.Count
      Console.WriteLine("RemoveInvalidItem [" + i.ToString + "]=" + Me(i).Dump)
      If Me(i).Invalid Then l.Push(i)
      i += 1
    Loop
    Do While l.Count > 0
      i = l.Pop
      Console.WriteLine("RemoveInvalidItem remove [" + i.ToString + "]=" + Me(i).Dump)
      Me.RemoveAt(i)
    Loop
  End Sub
  ''' <summary>
  ''' Row i of the list must match row i of dgv, because failing rows are coloured by that index. A
  ''' Nothing entry is reported as "Definere dag". Messages are joined with CrLf for ValidateResult,
  ''' and the grid scrolls to the first failing row.
  ''' </summary>
  Public Function ValidData(ByVal dgv As DataGridView) As Boolean
    vResult = "" : Dim firstBad As Integer = -1, res As Boolean = True

    For i As Integer = 0 To Count - 1
      Dim d As DagTid = Me(i)
      If d Is Nothing Then
        If Not String.IsNullOrEmpty(vResult) Then vResult += ControlChars.CrLf
        vResult += "Definere dag" : res = False : For Each c As DataGridViewCell In dgv.Rows(i).Cells : c.Style.BackColor = Color.Red : Next
        If firstBad < 0 Then firstBad = i
      ElseIf d.Invalid Then
        If Not String.IsNullOrEmpty(vResult) Then vResult += ControlChars.CrLf
        vResult += d.InvalidStr(i + 1) : res = False : For Each c As DataGridViewCell In dgv.Rows(i).Cells : c.Style.BackColor = Color.Red : Next
        If firstBad < 0 Then firstBad = i
      End If
    Next
    If firstBad > -1 Then dgv.FirstDisplayedScrollingRowIndex = firstBad
    Return res
  End Function
  Public Function ValidateResult() As String
    Return vResult
  End Function

End Class

''' <summary>
''' Compares DagTid rows by one property chosen by the grid column (Dag, Start, Slut or Val, matched
''' case-insensitively), using the others as tie-breakers.
''' </summary>
Public Class DagTidSorter
  Implements IComparer
  Private so As Integer, col As ColE
  Private Enum ColE
    DagT
    start
    slut
    val
    unSort
  End Enum
  ''' <summary>
  ''' An unknown column name gives unSort, where Compare returns 0 for every pair. The direction
  ''' maps to +1 or -1.
  ''' </summary>
  Public Sub New(ByVal order As ListSortDirection, ByVal item As String)
    Select Case item.ToLower
      Case "dag" : col = ColE.DagT
      Case "start" : col = ColE.start
      Case "slut" : col = ColE.slut
      Case "val" : col = ColE.val
      Case Else : col = ColE.unSort
    End Select

    Select Case order
      Case ListSortDirection.Ascending : so = 1
      Case ListSortDirection.Descending : so = -1
      Case Else : so = 0
    End Select

  End Sub
  ''' <summary>
  ''' Puts -1 (all days) after every real weekday. For example, (-1, 3) gives 1 and (2, 5) gives -3.
  ''' </summary>
  Private Function CompareDag(ByVal x As Integer, ByVal y As Integer) As Integer
    If x = y Then Return 0
    If x < 0 Then Return 1
    If y < 0 Then Return -1
    Return (x - y)
  End Function
  ''' <summary>
  ''' Only the primary difference h is multiplied by so; tie-breakers return directly and stay
  ''' ascending. For example, sorting descending by Start with starts 8 and 10 gives h = -2, which
  ''' becomes 2, so 10 comes first.
  ''' </summary>
  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
    Dim h As Integer = 0, vx As DagTid = TryCast(x, DagTid), vy As DagTid = TryCast(y, DagTid)
    Select Case col
      Case ColE.val
        h = vx.Val - vy.Val
        If h = 0 Then
          If vx.Dag = vy.Dag Then
            If vx.Start = vy.Start Then Return vx.Slut - vy.Slut
            Return vx.Start - vy.Start
          Else
            Return CompareDag(vx.Dag, vy.Dag)
          End If
        End If
      Case ColE.start
        h = vx.Start - vy.Start
        If h = 0 Then
          If vx.Dag = vy.Dag Then
            If vx.Slut = vy.Slut Then Return vx.Val - vy.Val
            Return vx.Slut - vy.Slut
          Else
            Return CompareDag(vx.Dag, vy.Dag)
          End If
        End If
      Case ColE.slut
        h = vx.Slut - vy.Slut
        If h = 0 Then
          If vx.Dag = vy.Dag Then
            If vx.Start = vy.Start Then Return vx.Val - vy.Val
            Return vx.Start - vy.Start
          Else
            Return CompareDag(vx.Dag, vy.Dag)
          End If
        End If
      Case ColE.DagT
        h = CompareDag(vx.Dag, vy.Dag)
        If h = 0 Then
          If vx.Start = vy.Start Then
            If vx.Slut = vy.Slut Then Return vx.Val - vy.Val
            Return vx.Slut - vy.Slut
          Else
            Return vx.Start - vy.Start
          End If
        End If
    End Select
    Return so * h
  End Function
End Class
