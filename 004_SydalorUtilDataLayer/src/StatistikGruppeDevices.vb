' Maps rows of the StatistikGruppeDevices table, each pairing a StatistikGruppe_ID with a
' Devices_ID, to objects and back. HentFraId and HentAlle start from the shared selStr and convert
' each row through GetByDr. Gem inserts when ID is 0 or -1 and updates otherwise, keeping the new
' identity after an insert. Slet deletes one link, and SletAlleIGruppe deletes every link of one
' group.
Imports Sydalor.Util.Data

Public Class StatistikGruppeDevices
    Inherits BasicData

    ''' <summary>
    ''' Stays 0 until the row is loaded or inserted; Gem uses 0 and -1 to choose INSERT.
    ''' </summary>
    Private mID As Long = 0
    ReadOnly Property ID As Long
        Get
            Return mID
        End Get
    End Property
    Private mStatistikGruppe_ID As Long = 0
    Public Property StatistikGruppe_ID As Long
        Get
            Return mStatistikGruppe_ID
        End Get
        Set(ByVal value As Long)
            mStatistikGruppe_ID = value
        End Set
    End Property
    Private mDevices_ID As Long = 0
    Public Property Devices_ID As Long
        Get
            Return mDevices_ID
        End Get
        Set(value As Long)
            mDevices_ID = value
        End Set
    End Property
    '/// <summary>     
    '/// A new StatistikGruppeDevices instance will not be created in the database instantly.
    '/// </summary>
    '/// <returns>A new StatistikGruppeDevices instance</returns>
    Public Sub New(ByVal pStatistikGruppe_ID As Long,
                  ByVal pDevices_ID As Long)
        Me.mStatistikGruppe_ID = pStatistikGruppe_ID
        Me.mDevices_ID = pDevices_ID
    End Sub
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row matches; the reader is closed on both paths.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As StatistikGruppeDevices

        Dim selStr = StatistikGruppeDevices.selStr & " WHERE ID = " & pId

        Dim dr As SqlClient.SqlDataReader
        dr = SolBase.GetInstance.OpenDataReader(selStr, Nothing)
        If Not dr.Read() Then
            dr.Close()
            Return Nothing
        End If
        Dim StatistikGruppeDevicesData As New StatistikGruppeDevices
        Dim result = GetByDr(dr)
        dr.Close()
        Return result

    End Function

    ''' <summary>
    ''' The trailing space lets callers append a WHERE clause directly, and the column order fixes
    ''' the indexes used in GetByDr.
    ''' </summary>
    Private Shared ReadOnly Property selStr As String
        Get
            Dim result = "SELECT"
            result &= " ID,StatistikGruppe_ID,Devices_ID"
            result &= " FROM StatistikGruppeDevices "
            Return result
        End Get
    End Property

    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As StatistikGruppeDevices
        Dim result = New StatistikGruppeDevices
        result.mID = Data(dr, 0)
        result.mStatistikGruppe_ID = Data(dr, 1)
        result.mDevices_ID = Data(dr, 2)
        Return result
    End Function

    ''' <summary>
    ''' Like StatistikGruppe.Gem, this returns the numeric result as Boolean, so any nonzero value
    ''' is True. The UPDATE also sets UpdateTimeStamp in the table, but this class keeps no copy of
    ''' it and does not re-read it.
    ''' </summary>
    Public Function Gem() As Boolean
        If mID <> -1 And mID <> 0 Then
            Dim insStr = "UPDATE StatistikGruppeDevices SET StatistikGruppe_ID = " & sqlVal(mStatistikGruppe_ID, False) & ", Devices_ID =" & sqlVal(mDevices_ID, False) & ", UpdateTimeStamp = getdate() " & " WHERE ID = " & mID
            Dim antal = SolBase.GetInstance.ExecuteQuery(insStr, Nothing)

            Return antal
        Else
            Dim insStr = "INSERT INTO StatistikGruppeDevices (" & "StatistikGruppe_ID,Devices_ID" & ") VALUES (" & sqlVal(mStatistikGruppe_ID, False) & ", " & sqlVal(mDevices_ID, False) & "); SELECT   @@IDENTITY AS NewID;"
            ' CLng converts the scalar identity, and a nonzero ID makes the method return True.
            mID = CLng(SolBase.GetInstance.ExecuteScalar(insStr, Nothing))

            Return mID
        End If

    End Function

    Public Function Slet() As Boolean
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete StatistikGruppeDevices, as it doesn't have a primary key")
        End If
        Return SolBase.GetInstance.ExecuteQuery("DELETE FROM StatistikGruppeDevices WHERE ID = " + CStr(mID), Nothing)
    End Function

    Public Overrides Function ToString() As String
        Dim b As New Text.StringBuilder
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
    ''' pWhere is appended unchanged, and WHERE is added in front of it unless pWhere already
    ''' contains lowercase "where"; that check is case-sensitive. Example: "StatistikGruppe_ID = 3"
    ''' gives "... FROM StatistikGruppeDevices  WHERE StatistikGruppe_ID = 3". Results are keyed by
    ''' Devices_ID, so two matching rows for the same device make SortedList.Add throw.
    ''' </summary>
    Public Shared Function HentAlle(Optional pWhere As String = Nothing) As SortedList(Of Long, StatistikGruppeDevices)
        Dim selstr As String = StatistikGruppeDevices.selStr
        If Not String.IsNullOrEmpty(pWhere) Then
            If (Not pWhere.Contains("where")) Then
                selstr &= " WHERE "
            End If
            selstr &= pWhere

        End If
        Dim result As New SortedList(Of Long, StatistikGruppeDevices)
        Dim dr As SqlClient.SqlDataReader = SolBase.GetInstance.OpenDataReader(selstr, Nothing)
        If dr Is Nothing Then Return result
        Try
            While dr.Read()

                Dim o As StatistikGruppeDevices = GetByDr(dr)
                result.Add(o.Devices_ID, o)
            End While
        Finally
            If (Not dr Is Nothing) Then
                dr.Close()
            End If
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Maps each Variable member to its column name; any value outside the three members gives an
    ''' empty string.
    ''' </summary>
    Private Shared Function getVariableName(ByVal vVariable As StatistikGruppeDevices.Variable) As String
        Select Case vVariable
            Case Variable.ID
                Return "ID"
            Case Variable.StatistikGruppe_ID
                Return "StatistikGruppe_ID"
            Case Variable.Devices_ID
                Return "Devices_ID"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns True for any result above -1, so a group with no links still counts as success,
    ''' unlike Gem, where 0 means failure.
    ''' </summary>
    Public Shared Function SletAlleIGruppe(pStatistikGruppe_ID As Long) As Boolean
        Dim delstr = "DELETE FROM StatistikGruppeDevices WHERE StatistikGruppe_ID = " & pStatistikGruppe_ID.ToString
        Return SolBase.GetInstance.ExecuteQuery(delstr, Nothing) > -1
    End Function

    Public Enum Variable As Integer
        ID = 0
        StatistikGruppe_ID = 1
        Devices_ID = 2
    End Enum

End Class
