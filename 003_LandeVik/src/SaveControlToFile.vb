' Writes the contents of a ListBox, ListView or TextBox to a text file in the system's default
' ANSI code page. Save stores the control, path and delimiter in fields and then calls
' SaveDataToFile. SaveDataToFile creates the folder, recreates the file empty, and writes text
' chosen by the control's exact type name; any other type leaves the file empty. In the list
' formats the delimiter follows every value, including the last on a line, and each line ends with
' CR LF.
Imports System.Windows.Forms
Imports System.IO
Imports System.Text


Public Class SaveControlToFile
    Private mControl As Control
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


    Public Sub Save(ByVal pFullPathToFile As String, ByRef pControl As Control _
                    , Optional ByVal pDelimiter As Delimiter = Delimiter.Ingen)
        mControl = pControl
        mFullPathToFile = pFullPathToFile
        mDelimiter = getDelimeter(pDelimiter)
        SaveDataToFile()
    End Sub


    Private Sub SaveDataToFile()
        ' The path must contain a backslash: with none, LastIndexOf returns -1 and Substring
        ' throws.
        Dim mLastIndexOf As Integer = mFullPathToFile.LastIndexOf("\")
        Dim mPathToDir As String = mFullPathToFile.Substring(0, mLastIndexOf)
        If Directory.Exists(mPathToDir) = False Then
            Directory.CreateDirectory(mPathToDir)
        End If

        If Directory.Exists(mPathToDir) = True Then
            ' The old file is deleted because FileMode.Open below does not truncate; a shorter new
            ' text would otherwise leave the tail of the old file.
            If File.Exists(mFullPathToFile) = True Then
                File.Delete(mFullPathToFile)
            End If

            If File.Exists(mFullPathToFile) = False Then
                File.Create(mFullPathToFile).Close()
            End If

            Dim mData As String = ""

            ' Only exact type names match, so a subclass of these controls falls to Case Else.
            Select Case mControl.GetType.ToString
                Case "System.Windows.Forms.ListBox"
                    mData = GetDataFromListBox()
                Case "System.Windows.Forms.ListView"
                    mData = GetDataFromListView()
                Case ("System.Windows.Forms.TextBox")
                    mData = GetDataFromTextBox()
                Case Else
                    mData = ""
            End Select

            Dim fs As New FileStream(mFullPathToFile, FileMode.Open, FileAccess.Write, FileShare.None)
            Dim sw As New StreamWriter(fs, System.Text.Encoding.Default)
            sw.Write(mData)
            sw.Flush()
            sw.Close()
            fs.Close()
            fs = Nothing
        End If
    End Sub

    Private Function GetDataFromListView() As String
        ' Any exception yields an empty string, so the file is left empty.
        Try
            With CType(mControl, ListView)
                Dim mTmpStr As New StringBuilder
                For i As Integer = 0 To .Items.Count - 1
                    For j As Integer = 0 To .Columns.Count - 1
                        ' Items with fewer subitems than columns end early; subitem 0 is the
                        ' item's own text. With ";", item "A" with subitems "1" and "2" gives
                        ' "A;1;2;" and a line break.
                        If j < .Items(i).SubItems.Count Then
                            mTmpStr.Append(.Items(i).SubItems(j).Text & mDelimiter)
                        End If
                    Next
                    mTmpStr.Append(ControlChars.NewLine)
                Next
                Return mTmpStr.ToString
            End With
        Catch
        End Try
        Return ""
    End Function

    Private Function GetDataFromListBox() As String
        Try
            With CType(mControl, ListBox)
                Dim mTmpStr As New StringBuilder
                For i As Integer = 0 To .Items.Count - 1
                    mTmpStr.Append(.Items(i).ToString & mDelimiter)
                    mTmpStr.Append(ControlChars.NewLine)
                Next
                Return mTmpStr.ToString
            End With
        Catch
        End Try
        Return ""
    End Function

    Private Function GetDataFromTextBox() As String
        Try
            With CType(mControl, TextBox)
                Return .Text.ToString
            End With
        Catch
        End Try
        Return ""
    End Function

End Class
