Imports System.Data.SqlClient
Imports Sydalor.Util.Data


Public Class Global_Command
    Inherits BasicData

#Region "Variable declarations"

    ''' <summary>
    ''' These fields have no setters and the constructor is private, so values come only from rows
    ''' that HentAlle reads through GetByDr.
    ''' </summary>
    Private mGlobal_Command_ID As Long = Nothing
    Private mText As String = Nothing
    Private mDescription As String = Nothing

#End Region
#Region "Get/Set"
    Public ReadOnly Property Global_Command_ID() As Long
        Get
            Global_Command_ID = mGlobal_Command_ID
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Text = mText
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Description = mDescription
        End Get
    End Property
#End Region
#Region "Constructors"

    Private Sub New()
        MyBase.New()
    End Sub

#End Region
#Region " Get functions "

    ''' <summary>
    ''' Maps columns by position, so Global_Command_ID, Text and Description must stay in this order
    ''' in HentAlle's SELECT.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As Global_Command
        Dim lClass As New Global_Command
        lClass.mGlobal_Command_ID = Data(dr, 0)
        lClass.mText = Data(dr, 1)
        lClass.mDescription = Data(dr, 2)

        Return lClass
    End Function
#End Region
#Region " Database persistence "

    ''' <summary>
    ''' Writes the instance fields that reflection returns for the runtime type as name = value
    ''' pairs in brackets.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim lSB As New Text.StringBuilder
        Dim i As Integer
        Dim lFields() As Reflection.FieldInfo

        lSB.Append(Me.GetType.Name)
        lSB.Append(" [")
        lFields = Me.GetType().GetFields(System.Reflection.BindingFlags.NonPublic Or _
                Reflection.BindingFlags.Instance Or _
                Reflection.BindingFlags.Public)
        For i = 0 To lFields.Length - 1
            If i > 0 Then
                lSB.Append(", ")
            End If
            lSB.Append(lFields(i).Name)
            lSB.Append(" = ")
            lSB.Append(lFields(i).GetValue(Me))
        Next

        lSB.Append("]")
        Return lSB.ToString
    End Function

#End Region
#Region "Get All"
    ''' <summary>
    ''' Reads all rows of the table with no filter. A Nothing reader counts as no rows and gives an
    ''' empty list. The Finally block closes the reader even when mapping a row throws.
    ''' </summary>
    Public Shared Function HentAlle() As List(Of Global_Command)
        Dim lClassList As New List(Of Global_Command)
        Dim lSQL As String
        Dim lDR As SqlClient.SqlDataReader

        lSQL = "SELECT  Global_Command_ID,Text,Description FROM Global_Command"


        ' Get DataReader
        lDR = SolBase.GetInstance.OpenDataReader(lSQL, Nothing)
        If lDR Is Nothing Then
            ' No records matched
            Return lClassList
        End If

        Try
            While lDR.Read
                lClassList.Add(GetByDr(lDR))
            End While
        Finally
            lDR.Close()
        End Try

        Return lClassList

    End Function

#End Region
#Region "Read Only properties (Enums if defined)"
    ''' <summary>
    ''' Members mirror the three fields in their column order.
    ''' </summary>
    Public Enum Variable
        Global_Command_ID
        Text
        Description
    End Enum

#End Region

End Class
