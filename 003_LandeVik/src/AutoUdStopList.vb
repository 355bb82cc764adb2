Imports System.ComponentModel

''' <summary>
''' Auto udcheck stop periode armering data
''' </summary>
Public Class AutoUdStopList
    Inherits SortableSearchableList(Of AutoUdStopData)
    ''' <summary>
    ''' Message text from the last ValidData call, read back through ValidateResult.
    ''' </summary>
    Private vResult As String = ""

    Public Overrides Sub EndNew(ByVal itemIndex As Integer)
        MyBase.EndNew(itemIndex)
    End Sub

    Public Sub RemoveInvalidItem()
        Dim reSel As Stack(Of Integer) = New Stack(Of Integer)()
        Dim i As Integer
        ' Collects invalid indexes in ascending order, so the stack pops them in descending order.
        For i = 0 To Count() - 1
            Console.WriteLine("RemoveInvalidItem [" + i.ToString() + "]=" + MyBase.Item(i).Dump())
            If MyBase.Item(i).Invalid() Then
                reSel.Push(i)
            End If
        Next
        While reSel.Count() > 0
            ' Removing from the highest index down keeps the lower indexes valid. With invalid
            ' items at 1 and 4, 4 is removed first, then 1.
            i = reSel.Pop
            Console.WriteLine("RemoveInvalidItem remove [" + i.ToString() + "]=" + MyBase.Item(i).Dump())
            RemoveAt(i)
        End While
    End Sub

    ''' <summary>
    ''' Assumes grid row i shows list item i. Every failing row is painted red, and its message is
    ''' joined to the others with CRLF.
    ''' </summary>
    Public Function ValidData(ByVal dgv As DataGridView) As Boolean
        vResult = ""
        Dim reRow As Integer = -1
        Dim ret As Boolean = True
        For i = 0 To Count() - 1
            Dim v As AutoUdStopData = MyBase.Item(i)
            If v Is Nothing Then
                If Not String.IsNullOrEmpty(vResult) Then
                    vResult += vbCrLf
                End If
                vResult += "Definere dag"
                ret = False
                For Each w As DataGridViewCell In dgv.Rows(i).Cells
                    w.Style.BackColor = System.Drawing.Color.Red
                Next
                If reRow < 0 Then
                    reRow = i
                End If
            ElseIf (v.Invalid) Then
                If Not String.IsNullOrEmpty(vResult) Then
                    vResult += vbCrLf
                End If
                ' Row numbers in the message are 1-based, so list item 0 is reported as "Nr =1".
                vResult += v.InvalidStr(i + 1)
                ret = False
                For Each w As DataGridViewCell In dgv.Rows(i).Cells
                    w.Style.BackColor = System.Drawing.Color.Red
                Next
                If reRow < 0 Then
                    reRow = i
                End If
            End If
        Next
        If Not (reRow < 0) Then
            ' Scrolls the grid to the first failing row so the user sees it.
            dgv.FirstDisplayedScrollingRowIndex = reRow
        End If
        Return ret
    End Function

    Public Function ValidateResult() As String
        Return vResult
    End Function
End Class
