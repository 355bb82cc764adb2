Imports Sydalor.Util.DataLayer

Namespace Classes
Public Class Global_Commands
    Private mGlobalCommand_IDs As SortedList(Of Long, Global_Command)
    Private mGlobalCommand_Texts As SortedList(Of String, Global_Command)

    ''' <summary>
    ''' Builds two lookups over the same commands, one by ID and one by text. SortedList.Add throws
    ''' on a duplicate ID or a duplicate text.
    ''' </summary>
    Sub New(ByVal alComm As List(Of Sydalor.Util.DataLayer.Global_Command))
        mGlobalCommand_IDs = New SortedList(Of Long, Global_Command)()
        mGlobalCommand_Texts = New SortedList(Of String, Global_Command)()
        For Each v In alComm
            mGlobalCommand_IDs.Add(v.Global_Command_ID, v)
            mGlobalCommand_Texts.Add(v.Text, v)
        Next
    End Sub


    Public Function GetDescription(ByVal pGlobal_Command_ID As Long) As String
        Dim vComm As Global_Command = Nothing

        If (mGlobalCommand_IDs.TryGetValue(pGlobal_Command_ID, vComm)) Then
            Return vComm.Description
        Else
            ' An unknown ID falls back to the ID itself as text, so callers always get something
            ' to display.
            Return pGlobal_Command_ID.ToString()
        End If
    End Function

    Public Function GetDescription(ByVal pGlobal_Command As String) As String
        Dim vComm As Global_Command = Nothing
        If (mGlobalCommand_Texts.TryGetValue(pGlobal_Command, vComm)) Then
            Return vComm.Description
        Else
            ' An unknown command text is returned unchanged.
            Return pGlobal_Command
        End If
    End Function


End Class
End Namespace
