Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text
Imports Sydalor.Util.Data

''' <summary>
''' One row of the Price table. The constructor is private, so instances come only from HentAlle,
''' and every property is read-only.
''' </summary>
Public Class Price
    Inherits BasicData

    Private mGroupID As Long = 0
    Public ReadOnly Property GroupID As Long
        Get
            Return mGroupID
        End Get
    End Property
    ''' <summary> The day of week this element is valid for </summary>
    Private mDayOfWeek As DayOfWeek = DayOfWeek.Sunday
    Public ReadOnly Property DayOfWeek As DayOfWeek
        Get
            Return mDayOfWeek
        End Get
    End Property
    ''' <summary> The hour in the day when the price starts holding.</summary>
    ''' <remarks>
    ''' <para> Valid values are from 0..23, inclusive </para>
    ''' </remarks>
    Private mFromHour As Long = 0
    Public ReadOnly Property FromHour As Long
        Get
            Return mFromHour
        End Get
    End Property
    ''' <summary> The hour in the day when the price stops holding.</summary>
    ''' <remarks>
    ''' <para> Valid values are from 0..23, inclusive </para>
    ''' </remarks>
    Private mToHour As Long = 0
    Public ReadOnly Property ToHour As Long
        Get
            Return mToHour
        End Get
    End Property
    ''' <summary> The price of this element </summary>
    Private mPrice As Long
    Public ReadOnly Property Price As Long
        Get
            Return mPrice
        End Get
    End Property
    ''' <summary> The amount of minutes free for this part of the day.</summary>
    Private mFreeMin As Integer = 0
    Public ReadOnly Property FreeMin As Integer
        Get
            Return mFreeMin
        End Get
    End Property
    Private mFreeMinStart As Integer = 0
    Public ReadOnly Property FreeMinStart As Integer
        Get
            Return mFreeMinStart
        End Get
    End Property
    ''' <summary> true if it is a holiday </summary>
    Private mIsHoliDay As Boolean = False

    Public ReadOnly Property isHoliDay As Boolean
        Get
            Return mIsHoliDay
        End Get
    End Property

    ''' <summary>
    ''' A holiday row always shows the fixed text "Helligdag". Other rows use the current culture's
    ''' name for the day. DayNames is indexed by DayOfWeek, with Sunday at 0.
    ''' </summary>
    Public ReadOnly Property ugeDay As String
        Get
            If mIsHoliDay Then
                Return "Helligdag"
            Else
                Return DateTimeFormatInfo.CurrentInfo().DayNames(mDayOfWeek)
            End If
        End Get
    End Property

    ''' <summary>
    ''' This object represent a price for a given period of the day.
    ''' </summary>
    Private Sub New()
    End Sub

    Private Shared ReadOnly Property selStr As String
        Get
            Return "SELECT GroupID,DayOfWeek,FromHour,ToHour,Price,FreeMin,FreeMinStart FROM Price"
        End Get
    End Property

    ''' <summary>
    ''' The reader ordinals 0..6 follow the column order in selStr, so the two must change together.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As Price
        Dim result = New Price
        result.mGroupID = Data(dr, 0)
        Dim day As String = Data(dr, 1)
        'Monday,Tuesday,Wednesday,Thursday,Friday,Saturday,Sunday,Holiday
        If day.ToLower = "holiday" Then
            result.mIsHoliDay = True
        Else
            ' If parsing fails, TryParse sets the out value to Sunday, so an unknown day name
            ' becomes Sunday instead of raising an error.
            [Enum].TryParse(Of DayOfWeek)(day, True, result.mDayOfWeek)
        End If
        result.mFromHour = Data(dr, 2)
        result.mToHour = Data(dr, 3)
        result.mPrice = Data(dr, 4)
        result.mFreeMin = Data(dr, 5)
        result.mFreeMinStart = Data(dr, 6)
        Return result
    End Function

    ''' <summary>
    ''' Reflection lists the fields declared on this type, so a newly added field appears here
    ''' without any change to this method.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim b As New StringBuilder
        b.Append(Me.GetType().Name)
        b.Append(" [")
        Dim fields() = Me.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        For loopC = 0 To fields.Length - 1
            If loopC > 0 Then
                b.Append(", ")
            End If
            b.Append(fields(loopC).Name)
            b.Append(" = ")
            b.Append(fields(loopC).GetValue(Me))
        Next
        b.Append("]")
        Return b.ToString()
    End Function

    ''' <summary>
    ''' Reads the whole table with no ORDER BY, so the list keeps the order the server returns.
    ''' </summary>
    Public Shared Function HentAlle() As List(Of Price)
        Dim dr As SqlDataReader = SolBase.GetInstance().OpenDataAdapter(selStr).SelectCommand.ExecuteReader()
        Dim result As New List(Of DataLayer.Price)
        Try
            While dr.Read()
                result.Add(GetByDr(dr))
            End While
        Finally
            dr.Close()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' These numbers are not the reader ordinals used in GetByDr. For example, index 0 there is
    ''' GroupID, not ID.
    ''' </summary>
    Public Enum Variable As Integer
        ID = 0
        GroupID = 1
        DayOfWeek = 2
        FromHour = 3
        ToHour = 4
        Price = 5
        FreeMin = 6
        FreeMinStart = 7
        CreateDate = 8
        UpdateTimeStamp = 9
    End Enum

End Class
