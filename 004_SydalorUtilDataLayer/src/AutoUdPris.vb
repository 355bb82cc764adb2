Option Strict On
Option Explicit On
Imports System.Reflection
Imports System.Text
Imports Sydalor.Util.Data

''' <summary>
''' Read-only row of the Pris table. The constructor is private, so instances are only created by
''' GetByDr, and HentAlle is the way callers obtain them.
''' </summary>
Public Class AutoUdPris
    Inherits BasicData

    Public ReadOnly Property GroupID() As Long
        Get
            Return mGroupID
        End Get
    End Property

    Public ReadOnly Property Pris() As Long
        Get
            Return mPris
        End Get
    End Property

    Public ReadOnly Property Tid() As Long
        Get
            Return mTid
        End Get
    End Property

    ''' <summary>
    ''' Filled from the MaxMinuts column by GetByDr.
    ''' </summary>
    Public ReadOnly Property MinMinuts() As Long
        Get
            Return mMinMinuts
        End Get
    End Property

    ''' <summary>
    ''' Filled from the Sluttid column by GetByDr, and kept as the string that the column converts
    ''' to.
    ''' </summary>
    Public ReadOnly Property StartTid() As String
        Get
            Return mStartTid
        End Get
    End Property

    Public ReadOnly Property FreeMinuts As Long
        Get
            Return mFreeMinuts
        End Get
    End Property

    Private Sub New()
    End Sub
    Private mGroupID As Long = 0
    Private mPris As Long = 0
    Private mTid As Long = 0
    Private mMinMinuts As Long
    Private mStartTid As String
    Private mFreeMinuts As Long = 0


    Private Shared ReadOnly Property selStr() As String
        Get
            Return "Select [Group_ID],[Pris],[Tid],[MaxMinuts],[Sluttid],[freeMinuts] FROM [dbo].[Pris]"
        End Get
    End Property

    ''' <summary>
    ''' Maps the current reader row. The Variable ordinals 0 to 5 pick the columns in the order
    ''' selStr lists them, so the enum and the query text must be changed together.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As AutoUdPris
        Dim auto As New AutoUdPris
        auto.mGroupID = CLng(Data(dr, CInt(Variable.GroupID)))
        auto.mPris = CLng(Data(dr, CInt(Variable.Pris)))
        auto.mTid = CLng(Data(dr, CInt(Variable.Tid)))
        auto.mMinMinuts = CLng(Data(dr, CInt(Variable.MaxMinuts)))
        auto.mStartTid = CStr(Data(dr, CInt(Variable.Sluttid)))
        auto.mFreeMinuts = CLng(Data(dr, CInt(Variable.freeMinuts)))
        Return auto
    End Function
    Public Overrides Function ToString() As String
        Dim tmp As New StringBuilder


        tmp.Append(Me.GetType().Name)
        tmp.Append(" [")
        ' Reflection lists this type's instance fields, private ones included. Field order is not
        ' guaranteed, so the text suits diagnostics, not parsing. A field holding Nothing appends
        ' no text after " = ".
        Dim fields As FieldInfo() = Me.GetType().GetFields(BindingFlags.NonPublic or
        BindingFlags.Public Or
        BindingFlags.Instance)
        For i As Integer = 0 To fields.Length - 1
            If i > 0 Then
                tmp.Append(", ")
            End If
            tmp.Append(fields(i).Name)
            tmp.Append(" = ")
            tmp.Append(fields(i).GetValue(Me))
        Next
        tmp.Append("]")

        Return tmp.ToString
    End Function
    Public Shared Function HentAlle() As List(Of AutoUdPris)
        Dim _DBT As SolBase = SolBase.GetInstance
        Dim _da As SqlClient.SqlDataAdapter = _DBT.OpenDataAdapter(selStr)
        ' Each row becomes one object, and an empty table yields an empty list.
        Dim dr As SqlClient.SqlDataReader = _da.SelectCommand.ExecuteReader()
        Dim tmp As New List(Of AutoUdPris)
        While dr.Read
            tmp.Add(GetByDr(dr))
        End While
        dr.Close()

        Return tmp
    End Function

    ''' <summary>
    ''' Only the ordinal positions matter here: GroupID is 0 and freeMinuts is 5, matching the
    ''' column order in selStr.
    ''' </summary>
    Public Enum Variable
        GroupID
        Pris
        Tid
        MaxMinuts
        Sluttid
        freeMinuts
    End Enum
End Class
