Imports System.IO
Imports System.Text

Namespace Global.IniFile
''' <summary>
''' A file of [section] headers with key=value lines beneath them. The file is read when the object
''' is made and written by Save. Sections and keys are found whatever their case.
''' </summary>
Public Class IniFile
    Private Const CRYPTKEY As Integer = 10
    Private ReadOnly mFileName As String
    Private ReadOnly mCrypt As Boolean
    Private ReadOnly mSections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly mSectionNames As New List(Of String)
    Private ReadOnly mComments As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' A name without a folder lies in the program's folder. pCrypt keeps the values enciphered
    ''' (StringCryption) in the file; pCreate makes an empty file when there is none.
    ''' </summary>
    Public Sub New(ByVal pFileName As String, ByVal pCrypt As Boolean, ByVal pCreate As Boolean)
        mFileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, pFileName)
        mCrypt = pCrypt
        If Not File.Exists(mFileName) Then
            If pCreate Then File.WriteAllText(mFileName, "")
            Return
        End If
        Dim lSection As String = ""
        Dim lComment As String = Nothing
        For Each lLine As String In File.ReadAllLines(mFileName, Encoding.UTF8)
            lLine = lLine.Trim()
            If lLine.StartsWith(";") Then
                lComment = lLine.Substring(1).Trim()
            ElseIf lLine.StartsWith("[") AndAlso lLine.EndsWith("]") Then
                lSection = lLine.Substring(1, lLine.Length - 2)
                AddSection(lSection)
            ElseIf lLine.Contains("=") Then
                Dim lKey As String = lLine.Substring(0, lLine.IndexOf("="c))
                Dim lValue As String = lLine.Substring(lKey.Length + 1)
                If mCrypt Then lValue = Decipher(lValue)
                AddKey(lKey, lValue, lSection, False, lComment)
                lComment = Nothing
            End If
        Next
    End Sub

    ''' <summary>pClear empties a section that is there already.</summary>
    Public Sub AddSection(ByVal pSection As String, Optional ByVal pClear As Boolean = False)
        If Not mSections.ContainsKey(pSection) Then
            mSections.Add(pSection, New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase))
            mSectionNames.Add(pSection)
        ElseIf pClear Then
            mSections(pSection).Clear()
        End If
    End Sub

    ''' <summary>Sets a key, making its section when needed. pSave writes the file at once; pComment goes on the line above the key.</summary>
    Public Sub AddKey(ByVal pKey As String, ByVal pValue As String, ByVal pSection As String, Optional ByVal pSave As Boolean = False, Optional ByVal pComment As Object = Nothing)
        AddSection(pSection)
        mSections(pSection)(pKey) = pValue
        If pComment IsNot Nothing Then mComments(pSection & "]" & pKey) = pComment.ToString()
        If pSave Then Save()
    End Sub

    ''' <summary>The value of a key, or empty text when the section or key is missing.</summary>
    Public Function GetValueBySectionAndKey(ByVal pSection As String, ByVal pKey As String) As String
        Dim lKeys As Dictionary(Of String, String) = Nothing
        Dim lValue As String = Nothing
        If mSections.TryGetValue(pSection, lKeys) AndAlso lKeys.TryGetValue(pKey, lValue) Then Return lValue
        Return ""
    End Function

    Public Sub Save()
        Dim lText As New StringBuilder
        For Each lSection As String In mSectionNames
            lText.AppendLine("[" & lSection & "]")
            For Each lEntry As KeyValuePair(Of String, String) In mSections(lSection)
                Dim lComment As String = Nothing
                If mComments.TryGetValue(lSection & "]" & lEntry.Key, lComment) Then lText.AppendLine("; " & lComment)
                lText.AppendLine(lEntry.Key & "=" & If(mCrypt, Cipher(lEntry.Value), lEntry.Value))
            Next
        Next
        File.WriteAllText(mFileName, lText.ToString(), Encoding.UTF8)
    End Sub

    ''' <summary>The cipher text as hex digits, two a character, so it stays on one line.</summary>
    Private Shared Function Cipher(ByVal pValue As String) As String
        Dim lHex As New StringBuilder
        For Each c As Char In New Cryptography.StringCryption().Encrypt(pValue, CRYPTKEY)
            lHex.Append(Asc(c).ToString("X2"))
        Next
        Return lHex.ToString()
    End Function

    Private Shared Function Decipher(ByVal pHex As String) As String
        Dim lText As New StringBuilder
        For i As Integer = 0 To pHex.Length - 2 Step 2
            lText.Append(Chr(Convert.ToInt32(pHex.Substring(i, 2), 16)))
        Next
        Return New Cryptography.StringCryption().Decrypt(lText.ToString(), CRYPTKEY)
    End Function
End Class

''' <summary>Where the program keeps its data files.</summary>
Public Class DataPath
    ''' <summary>The full path of a data file in the Data folder beside the program; the file's folder is made when missing.</summary>
    Public Shared Function GetDataPath(ByVal pFileName As String) As String
        Dim lPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", pFileName.Replace("\"c, Path.DirectorySeparatorChar))
        Directory.CreateDirectory(Path.GetDirectoryName(lPath))
        Return lPath
    End Function
End Class
End Namespace
