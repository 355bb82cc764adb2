' Builds a date-by-device table of counts from a list of PARK_LEVEL records. Init collects the
' distinct device IDs and distinct date strings in first-seen order. It then builds one array per
' date, with a Device_ID_DateTime_Count for each device. Each count comes from GetCountDevice,
' which takes it from the first matching record and removes that record from the list given to the
' constructor.
Imports Sydalor.Util.DataLayer


Public Class PARK_LEVEL_Wrap
    Private mALDevice_ID As New ArrayList
    Private mALDatetime As New ArrayList
    Private mALPARK_LEVEL As ArrayList
    ''' <summary>
    ''' One array per entry of mALDatetime, in the same order; within each array the entries follow
    ''' the order of mALDevice_ID.
    ''' </summary>
    Private mALPARK_LEVEL_Wrap As New ArrayList

    Public ReadOnly Property GetALPARK_LEVEL_Wrap As ArrayList
        Get
            Return mALPARK_LEVEL_Wrap
        End Get
    End Property
    Public ReadOnly Property GetALDevice_ID As ArrayList
        Get
            Return mALDevice_ID
        End Get
    End Property

    Public Sub New(ByVal pALPARK_LEVEL As ArrayList)
        ' The caller's list object itself is kept, so the records removed in GetCountDevice also
        ' disappear from the caller's list.
        mALPARK_LEVEL = pALPARK_LEVEL
        Init()
    End Sub

    Public Sub Init()
        Dim vDevice_ID As Long = -1
        Dim vDateHistory As String = ""

        For Each Item As PARK_LEVEL In mALPARK_LEVEL
            ' Comparing with the previous record skips the IndexOf scan during runs of the same
            ' device; the scan still catches a device that comes back later.
            If Item.Device_ID <> vDevice_ID Then
                If mALDevice_ID.IndexOf(Item.Device_ID) = -1 Then
                    mALDevice_ID.Add(Item.Device_ID)
                End If
                vDevice_ID = Item.Device_ID
            End If

            If Item.DateTime.ToString <> vDateHistory Then
                If mALDatetime.IndexOf(Item.DateTime.ToString) = -1 Then
                    mALDatetime.Add(Item.DateTime.ToString)
                End If
                vDateHistory = Item.DateTime.ToString
            End If
        Next

        ' Example: records (1, t1, 5), (2, t1, 7), (1, t2, 3) give rows [1 t1 5, 2 t1 7] and [1 t2
        ' 3, 2 t2 0].
        For Each pDatetime As String In mALDatetime
            mALPARK_LEVEL_Wrap.Add(GetDevice_ID_DateTime_Counts(pDatetime))
        Next
    End Sub


    Private Function GetDevice_ID_DateTime_Counts(ByVal pDatetime As String) As Device_ID_DateTime_Count()
        Dim vDevice_ID_DateTime_Count(mALDevice_ID.Count - 1) As Device_ID_DateTime_Count
        Dim vCount As Long
        Dim vDevice_ID As Long
        Dim i As Int32

        For Each vDevice_ID In mALDevice_ID
            vCount = GetCountDevice(vDevice_ID, pDatetime)
            vDevice_ID_DateTime_Count(i) = New Device_ID_DateTime_Count(vDevice_ID, pDatetime, vCount)
            i += 1
        Next

        Return vDevice_ID_DateTime_Count
    End Function


    Private Function GetCountDevice(ByVal pDevice_ID As Long, ByVal pDatetime As String) As Long
        ' Stays 0 when no record matches, which is how a device with no record at a date gets a
        ' zero cell.
        Dim vCount As Long = 0
        For Each Item As PARK_LEVEL In mALPARK_LEVEL
            With Item
                ' Dates match on their string form, as collected in Init; when two records share
                ' device and date string, only the first one's CountNow is used.
                If ((.Device_ID = pDevice_ID) And (.DateTime.ToString = pDatetime)) = True Then
                    vCount = .CountNow
                    ' Exit For right after Remove leaves the loop before the enumerator moves over
                    ' the changed list.
                    mALPARK_LEVEL.Remove(Item)
                    Exit For
                End If
            End With
        Next

        Return vCount
    End Function

    Public Class Device_ID_DateTime_Count
        Private mDevice_ID As Long
        Private mDateTime As String
        Private mCount As Long

        Public ReadOnly Property Device_ID As Long
            Get
                Return mDevice_ID
            End Get
        End Property
        Public ReadOnly Property DateTime As String
            Get
                Return mDateTime
            End Get
        End Property
        Public ReadOnly Property Count As Long
            Get
                Return mCount
            End Get
        End Property


        Public Sub New(ByVal pDevice_ID As Long, ByVal pDateTime As String, ByVal pCount As Long)
            mDevice_ID = pDevice_ID
            mDateTime = pDateTime
            mCount = pCount
        End Sub
    End Class

End Class
