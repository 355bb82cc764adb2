' Writes the items of a ListBox to a text file in the system's default ANSI code page, one item
' per line. Save keeps the list box, path and delimiter in fields and calls SaveDataToFile.
' SaveDataToFile creates the folder if needed, recreates the file empty and writes the text from
' GetData.
Imports System.Windows.Forms
Imports System.IO
Imports System.Text

Public Class SaveListBoxToFile
    Private mListBox As ListBox
    Private mDelimiter As String
    Private mFullPathToFile As String

    Public Enum Delimiter
        Komma
        Seminkolon
        Mellemrum
        Ingen
    End Enum

    Private Function getDelimeter(ByVal pDelimiter As Delimiter) As String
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

    Public Sub Save(ByVal pFullPathToFile As String, ByRef pListBox As ListBox _
                    , Optional ByVal pDelimiter As Delimiter = Delimiter.Ingen)

        mListBox = pListBox
        mFullPathToFile = pFullPathToFile
        mDelimiter = getDelimeter(pDelimiter)


        SaveDataToFile()
    End Sub

    Private Sub SaveDataToFile()
        ' The path needs a backslash; otherwise Substring gets -1 and throws.
        Dim mLastIndexOf As Integer = mFullPathToFile.LastIndexOf("\")
        Dim mPathToDir As String = mFullPathToFile.Substring(0, mLastIndexOf)
        If Directory.Exists(mPathToDir) = False Then
            Directory.CreateDirectory(mPathToDir)
        End If

        If Directory.Exists(mPathToDir) = True Then
            ' The file is deleted and recreated because FileMode.Open does not truncate existing
            ' content.
            If File.Exists(mFullPathToFile) = True Then
                File.Delete(mFullPathToFile)
            End If

            If File.Exists(mFullPathToFile) = False Then
                File.Create(mFullPathToFile).Close()
            End If
            Dim fs As New FileStream(mFullPathToFile, FileMode.Open, FileAccess.Write, FileShare.None)

            Dim sw As New StreamWriter(fs, System.Text.Encoding.Default)

            sw.Write(GetData)
            sw.Flush()
            sw.Close()
            fs.Close()
            fs = Nothing
        End If
    End Sub

    Private Function GetData() As String
        Try
            With mListBox
                Dim mTmpStr As New StringBuilder
                For i As Integer = 0 To .Items.Count - 1
                    ' Each item's ToString is followed by the delimiter and CR LF, e.g. "abc;" and
                    ' a line break for Seminkolon; any exception leaves the file empty.
                    mTmpStr.Append(.Items(i).ToString & mDelimiter)
                    mTmpStr.Append(ControlChars.NewLine)
                Next
                Return mTmpStr.ToString
            End With
        Catch
        End Try
        Return ""
    End Function

End Class
