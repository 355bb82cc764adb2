' Writes one string to a file with Encoding.Default and creates the parent folder if needed. Save
' stores the path and text in fields. SaveDataToFile then deletes any old file, creates an empty
' one and writes the string into it, so the file holds only the new text.
Imports System.IO
Imports System.Text

Public Class SaveTextToFile

    Private mStringToSave As String
    Private mFullPathToFile As String

    Public Sub New()

    End Sub

    Public Sub Save(pFullPathToFile As String, ByRef pStringToSave As String)

        mStringToSave = pStringToSave
        mFullPathToFile = pFullPathToFile
        SaveDataToFile()

    End Sub

    Private Sub SaveDataToFile()
        Dim lMappe As String

        lMappe = Path.GetDirectoryName(mFullPathToFile)

        If Directory.Exists(lMappe) = False Then
            Directory.CreateDirectory(lMappe)
        End If

        If Directory.Exists(lMappe) Then
            ' Deleting first matters because the stream below opens with FileMode.Open and would
            ' otherwise overwrite only the leading bytes of a longer old file.
            If File.Exists(mFullPathToFile) Then
                File.Delete(mFullPathToFile)
            End If

            If File.Exists(mFullPathToFile) = False Then
                File.Create(mFullPathToFile).Close()
            End If

            Dim lFstream As FileStream = New FileStream(mFullPathToFile, FileMode.Open, FileAccess.Write, FileShare.None)
            Dim w As StreamWriter = New StreamWriter(lFstream, Encoding.Default)
            w.Write(mStringToSave)
            w.Flush()
            w.Close()
            lFstream.Close()
            lFstream = Nothing
        End If
    End Sub

End Class
