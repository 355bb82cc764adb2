' Writes the text of a WinForms ListView to a file, one line per row, with the delimiter after
' every cell. Save and SaveCSV first set the view, path and delimiter fields and then call
' SaveDataToFile, which recreates the file and writes the string GetData builds from those fields.
' Save writes all rows with the chosen delimiter (none by default) and no header. SaveCSV always
' uses semicolons, adds a header line and can limit output to the selected rows.
Imports System.IO
Imports System.Text

Public Class SaveListViewToFile

	Private mListView As ListView
	Private mDelimiter As String
	Private mFullPathToFile As String

	Public Enum Delimiter
		Komma = 0
		Seminkolon = 1
		Mellemrum = 2
		Ingen = 3
	End Enum

	Private Function getDelimeter(pDelimiter As Delimiter) As String
		Select Case pDelimiter
			Case Delimiter.Komma
				Return ","
			Case Delimiter.Seminkolon
				Return ";"
			Case Delimiter.Mellemrum
				Return " "
			Case Delimiter.Ingen
				Return ""
			Case Else
				Return ""
		End Select
	End Function

	Public Sub New()
	End Sub

	Public Sub Save(ByVal pFullPathToFile As String, ByRef pListView As ListView, Optional pDelimiter As Delimiter = Delimiter.Ingen)

		mListView = pListView
		mFullPathToFile = pFullPathToFile
		mDelimiter = getDelimeter(pDelimiter)
		SaveDataToFile(False, False)

	End Sub

	Public Sub SaveCSV(ByVal pFullPathToFile As String, ByRef pListView As ListView, onlySelected As Boolean)

		mListView = pListView
		mFullPathToFile = pFullPathToFile
		mDelimiter = getDelimeter(Delimiter.Seminkolon)
		SaveDataToFile(onlySelected, True)

	End Sub

	Private Sub SaveDataToFile(onlySelected As Boolean, withHeader As Boolean)

		Dim lMappe As String

		lMappe = Path.GetDirectoryName(mFullPathToFile)

		If Directory.Exists(lMappe) = False Then
			Directory.CreateDirectory(lMappe)
		End If

		If Directory.Exists(lMappe) Then
			' Deleting and recreating leaves an empty file, so the FileMode.Open stream below
			' writes from offset 0 with no bytes left over from a longer old file.
			If File.Exists(mFullPathToFile) Then
				File.Delete(mFullPathToFile)
			End If

			If File.Exists(mFullPathToFile) = False Then
				File.Create(mFullPathToFile).Close()
			End If

			Dim lFstream As FileStream = New FileStream(mFullPathToFile, FileMode.Open, FileAccess.Write, FileShare.None)
			' Text is encoded with Encoding.Default, whose code page depends on the runtime and
			' the machine.
			Dim w As StreamWriter = New StreamWriter(lFstream, Encoding.Default)
			w.Write(GetData(onlySelected, withHeader))
			w.Flush()
			w.Close()
			lFstream.Close()
			lFstream = Nothing
		End If
	End Sub

	''' <summary>
	''' Every cell, the last one included, is followed by the delimiter: cells "a" and "b" with
	''' semicolons give the line "a;b;".
	''' </summary>
	Private Function GetData(onlySelected As Boolean, withHeader As Boolean) As String

		Try
			Dim aboutStr As New Text.StringBuilder
			Dim startAt As Integer = 0
			If withHeader Then
				For kol = 0 To mListView.Columns.Count - 1
					Dim aKol As ColumnHeader = mListView.Columns(kol)
					' A first column titled ID with zero width counts as hidden: its header is
					' left out, and startAt = 1 makes every row skip cell 0 as well. This check
					' runs only when withHeader is true, so Save always writes that column.
					If kol = 0 And aKol.Width = 0 And aKol.Text = "ID" Then
						startAt = 1
					Else
						aboutStr.Append(aKol.Text & mDelimiter)
					End If
				Next
				aboutStr.Append(vbNewLine)
			End If

			If onlySelected Then
				For item = 0 To mListView.SelectedItems.Count - 1
					For kol = startAt To mListView.Columns.Count - 1
						' Rows with fewer subitems than columns just write fewer cells, so a short
						' row ends early instead of getting empty fields.
						If kol < mListView.SelectedItems(item).SubItems.Count Then
							aboutStr.Append(mListView.SelectedItems(item).SubItems(kol).Text & mDelimiter)
						End If
					Next
					aboutStr.Append(vbNewLine)
				Next
			Else
				For item = 0 To mListView.Items.Count - 1
					For kol = startAt To mListView.Columns.Count - 1
						If kol < mListView.Items(item).SubItems.Count Then
							aboutStr.Append(mListView.Items(item).SubItems(kol).Text & mDelimiter)
						End If
					Next
					aboutStr.Append(vbNewLine)
				Next
			End If

			Return aboutStr.ToString

		Catch ex As Exception
		End Try
		' Any exception while reading the view is caught here, and the empty string is returned,
		' so the file is still recreated but left empty.
		Return ""

	End Function

End Class
