' Mirrors one row of the Skilte table and produces SQL text for reading and updating it. The
' Update methods change the fields in memory and return the matching statement for the caller to
' run.
Imports System.Data.SqlClient

Public Class Sign

	Public ID As Long
	Public device As Long
	Public sign As Long
	Public maxCount As Long
	Public curCount As Long
	Public isOn As Boolean

	Public Shared Function SelectStr() As String
		Return "SELECT ID, Device, Sign, MaxCount, CurCount, isOn FROM Skilte"
	End Function

	''' <summary>
	''' Reads columns by position, so it must follow the column order in SelectStr.
	''' </summary>
	Public Shared Function Parse(re As SqlClient.SqlDataReader) As Sign
		Return New Sign() With {
			.ID = re.GetInt64(0),
			.device = re.GetInt64(1),
			.sign = re.GetInt64(2),
			.maxCount = re.GetInt64(3),
			.curCount = re.GetInt64(4),
			.isOn = re.GetBoolean(5)
			}
	End Function

	Public Function UpdateMaxCountOn(mc As Long, iOn As Boolean) As String
		maxCount = mc
		isOn = iOn
		If isOn Then
			Return "UPDATE Skilte SET MaxCount = " & maxCount.ToString & ", isOn = 1 WHERE (ID = " & ID.ToString & ")"
		Else
			Return "UPDATE Skilte SET MaxCount = " & maxCount.ToString & ", isOn = 0 WHERE (ID = " & ID.ToString & ")"
		End If
	End Function

	Public Function UpdateCurCount(cc As Long) As String
		' An unchanged count returns an empty string, so the caller must not run that as a
		' command.
		If curCount = cc Then Return ""
		curCount = cc
		Return "UPDATE Skilte SET curCount = " & curCount.ToString & " WHERE (ID = " & ID.ToString & ")"
	End Function

	''' <summary>
	''' Gives the ID and then 1 when on with room left, -1 when on and full, or 0 when off. ID 7,
	''' on, with max 5 and current 5 gives "7,-1".
	''' </summary>
	Public Function Status() As String
		If isOn Then
			If maxCount > curCount Then
				Return ID.ToString & ",1"
			Else
				Return ID.ToString & ",-1"
			End If
		Else
			Return ID.ToString & ",0"
		End If
	End Function

End Class
