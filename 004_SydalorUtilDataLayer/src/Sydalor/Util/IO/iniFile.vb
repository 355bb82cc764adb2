' Keeps name/value settings in a text file, one 'key[=]value' line each, with a Hashtable as the
' working copy. The first SetValue, GetValue, DelValue or Count call loads the file into the table
' once, and every change rewrites the whole file from the table. Names are upper-cased and, like
' values, passed through DeCrypt, which calls Crypt.Encrypt with CryptKey when CryptSetting is on,
' so lookups match the stored form. With TimestampAction on, each SetValue adds its value under a
' new counter-and-time key, and GetLogFile reads the file back as sorted lines.
Imports Sydalor.Util.DataLayer
Imports System.Text
Imports Sydalor.Util.Cryptography
Imports System.Collections
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Namespace Global.Sydalor.Util.IO
Public Class IniFile

#Region "Local Constants"
    Public Enum SortOrder
        Descending = 0
        Ascending = 1
    End Enum
    ''' <summary>
    ''' This separator goes between key and value on each line, and AddLine and GetLogFile split on
    ''' it.
    ''' </summary>
    Private Const CONSTDELIMITER As String = "[=]"
    ''' <summary>
    ''' This is a format mask of twenty zeros: Format(3, mask) gives '00000000000000000003', so
    ''' timestamp keys sort as text in the order they were added.
    ''' </summary>
    Private Const CONSTINITNUMBER As String = "00000000000000000000"
#End Region


#Region "Local Variables"
    Private HelpString As System.Text.StringBuilder
    ''' <summary>
    ''' Maps keys to values in their stored form, after upper-casing and DeCrypt.
    ''' </summary>
    Private IniHash As New Hashtable

    Private Crypt As New Global.IniFile.Cryptography.StringCryption
    Private glbFilePath As String
    Private mCryptKey As Integer
    Private mCryptSetting As Boolean
    ''' <summary>
    ''' Set once the file has been read into IniHash, so later calls skip the read.
    ''' </summary>
    Private isInifileLoaded As Boolean
    Private mTimestampAction As Boolean

#End Region

#Region "Properties"
    Public Event ErrorHandling(ByVal ErrorMessage As String)
    Public Property TimestampAction() As Boolean
        Get
            Return mTimestampAction
        End Get
        Set(ByVal Value As Boolean)
            mTimestampAction = Value
        End Set
    End Property
    Public Property CryptSetting() As Boolean
        Get
            Return mCryptSetting
        End Get
        Set(ByVal Value As Boolean)
            mCryptSetting = Value
        End Set
    End Property

    Public Property CryptKey() As Integer
        Get
            Return mCryptKey
        End Get
        Set(ByVal Value As Integer)
            mCryptKey = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Both 'app' and 'app.ini' give 'app.ini'. A missing file is created empty and its handle is
    ''' closed at once, so later reads and writes can open it.
    ''' </summary>
    Public Sub New(ByVal moduleName As String)
        If moduleName.EndsWith(".ini") Then
            glbFilePath = moduleName
        Else
            glbFilePath = moduleName & ".ini"
        End If
        If Not File.Exists(glbFilePath) Then File.Create(glbFilePath).Close()

        mCryptSetting = False
        mCryptKey = 10
        isInifileLoaded = False
        mTimestampAction = False
    End Sub

    ''' <summary>
    ''' With TimestampAction on and two entries already stored, the key becomes
    ''' '00000000000000000002 ' followed by Now.ToString. Each call then adds a new line, and
    ''' param_Name is not used as the key.
    ''' </summary>
    Public Sub SetValue(ByVal param_Name As String, ByVal param_Value As String)
        Dim msgstring As String
        param_Name = UCase(param_Name)
        If Not (isInifileLoaded) Then
            Me.ReadHashFromFile()
            isInifileLoaded = True
        End If
        param_Value = DeCrypt(param_Value)
        If mTimestampAction Then
            msgstring = Format(IniHash.Count, CONSTINITNUMBER) & " " & Now.ToString
            param_Name = DeCrypt(msgstring)
        Else
            param_Name = DeCrypt(param_Name)
        End If


        ' An existing key is replaced by removing it and adding it again.
        If IniHash.ContainsKey(param_Name) = True Then
            IniHash.Remove(param_Name)
            IniHash.Add(param_Name, param_Value)
        Else
            IniHash.Add(param_Name, param_Value)
        End If

        ' The whole table is written back to the file on every call.
        Me.WriteHashToFile()
    End Sub

    Public Function GetValue(ByVal param_Name As String) As String
        param_Name = UCase(param_Name)
        If Not (isInifileLoaded) Then
            Me.ReadHashFromFile()
            isInifileLoaded = True
        End If

        ' The name must go through the same upper-casing and DeCrypt as in SetValue to match the
        ' stored keys.
        param_Name = DeCrypt(param_Name)

        If IniHash.ContainsKey(param_Name) = True Then
            ' The stored value passes through DeCrypt once more before it is returned.
            Return DeCrypt(IniHash.Item(param_Name).ToString)
        Else
            ' A missing name returns an empty string and raises ErrorHandling with the transformed
            ' name. The return value alone does not tell a missing name from a stored empty value.
            GetValue = ""
            RaiseEvent ErrorHandling("Variablen """ & param_Name & """ findes ikke")
        End If
    End Function

    Public Sub DelValue(ByVal param_Name As String)
        param_Name = UCase(param_Name)
        If Not (isInifileLoaded) Then
            Me.ReadHashFromFile()
            isInifileLoaded = True
        End If
        param_Name = DeCrypt(param_Name)
        If IniHash.ContainsKey(param_Name) = True Then
            IniHash.Remove(param_Name)
            Me.WriteHashToFile()
        End If
    End Sub

    ''' <summary>
    ''' The table is emptied and an empty file is written, without loading the file first.
    ''' </summary>
    Public Sub ClearInifile()
        IniHash.Clear()
        Me.WriteHashToFile()
    End Sub
    ''' <summary>
    ''' The file is read directly rather than IniHash, so the result reflects the last write. Each
    ''' line is split at the first '[=]', its key and value are passed through DeCrypt and joined
    ''' with '='. The lines are then sorted with ArrayList.Sort and reversed for Descending.
    ''' </summary>
    Public Function GetLogFile(Optional ByVal sortOrder As SortOrder = sortOrder.Ascending) As String
        Dim readString As String
        Dim Buffer As StringBuilder
        Dim ArrData As ArrayList
        Dim key As String
        Dim Text As String
        Dim cryptvalue As String
        Dim delimiterpos As Integer

        Dim myStream As StreamReader = New StreamReader(glbFilePath, System.Text.Encoding.Default)
        Try
            ArrData = New ArrayList(1)
            Buffer = New StringBuilder
            readString = myStream.ReadLine()
            While Not (readString Is Nothing)
                ' A line without '[=]' gives position 0, so Left throws and the Catch returns the
                ' error text instead of the log.
                delimiterpos = InStr(readString, CONSTDELIMITER)

                key = Left(readString, delimiterpos - 1)
                cryptvalue = Mid(readString, delimiterpos + 3)
                readString = DeCrypt(key) & "=" & DeCrypt(cryptvalue)
                ArrData.Add(readString)
                readString = myStream.ReadLine()
            End While
            myStream.Close()

            ArrData.Sort()

            If sortOrder = sortOrder.Descending Then ArrData.Reverse()

            For Each Text In ArrData
                If mTimestampAction Then
                    ' With TimestampAction on, the first 21 characters, the 20-digit counter and
                    ' its space, are dropped, leaving the time text and the value.
                    readString = Mid(Text, Len(CONSTINITNUMBER) + 2)
                Else
                    readString = Text
                End If

                Buffer.Append(readString & vbCrLf)
            Next
            Return Buffer.ToString
        Catch ex As Exception
            Return "File could not be opened or read." & vbCrLf & "Please verify that the " _
                & "filename '" & glbFilePath & "' is correct, and that you have read permissions " _
                & "for the desired directory." & vbCrLf & vbCrLf & "Exception: " + ex.Message
        Finally
            If Not myStream Is Nothing Then myStream.Close()
        End Try
    End Function
    Public Function Count() As Integer
        If Not (isInifileLoaded) Then
            Me.ReadHashFromFile()
            isInifileLoaded = True
        End If
        Count = IniHash.Count
    End Function
    Public Function Help() As String
        Dim tmp As String

        HelpString = New System.Text.StringBuilder
        HelpString.Append("Administration tools ver. 3.net " & vbCrLf)
        HelpString.Append(" © Copyright Sydalor 2000" & vbCrLf & vbCrLf)
        HelpString.Append("Constructor [moduleName], [path = optional]" & vbCrLf)
        HelpString.Append("    ModuleName is the name of the ini-file." & vbCrLf)
        HelpString.Append("    Path is the path to the ini-file." & vbCrLf)
        HelpString.Append("    Default path is in the same folder as the application." & vbCrLf)
        HelpString.Append("" & vbCrLf)
        HelpString.Append("Following properties is available in this class:" & vbCrLf)
        HelpString.Append("Cryptkey: [integer]" & vbCrLf)
        HelpString.Append("    The encryptionkey to use if encryption is enabled." & vbCrLf)
        HelpString.Append("    Default value = 10." & vbCrLf)
        HelpString.Append("CryptSetting: [boolean]" & vbCrLf)
        HelpString.Append("    Used to enable og disable cryption og the values in the ini-file." & vbCrLf)
        HelpString.Append("    If not set the default is FALSE." & vbCrLf)
        HelpString.Append("TimestampAction: [boolean]" & vbCrLf)
        HelpString.Append("    Use ini-file as log-file." & vbCrLf)
        HelpString.Append("    If not set the default is FALSE." & vbCrLf)
        HelpString.Append("" & vbCrLf)
        HelpString.Append("Following methods is available in this class:" & vbCrLf)
        HelpString.Append("ClearInifile: " & vbCrLf)
        HelpString.Append("    Clear the ini-file." & vbCrLf)
        HelpString.Append("DelValue: [String]" & vbCrLf)
        HelpString.Append("    Deletes the variable given in parameter." & vbCrLf)
        HelpString.Append("GetLogFile: [SortOrder] " & vbCrLf)
        HelpString.Append("    Returns string with values from the ini-File." & vbCrLf)
        HelpString.Append("GetValue: [String]" & vbCrLf)
        HelpString.Append("    Gets the value af the variable given in parameter." & vbCrLf)
        HelpString.Append("Help: []" & vbCrLf)
        HelpString.Append("    Returns this text :-)" & vbCrLf)
        HelpString.Append("SetValue: [String, String]" & vbCrLf)
        HelpString.Append("    Updates a variable in the selected ini-file." & vbCrLf)
        HelpString.Append("    If ini-file or variable is not present they will be created." & vbCrLf)

        tmp = HelpString.ToString
        Return tmp
    End Function


#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Lines starting with '#' or without '=' are skipped. A line that has '=' but no '[=]' splits
    ''' into one element, so splitter(1) throws and the Catch drops the line. Keys are upper-cased
    ''' only when CryptSetting is off, and for duplicate keys the first line wins.
    ''' </summary>
    Private Sub AddLine(ByRef vHasTable As Hashtable, ByVal vValue As String)
        Dim splitter() As String

        If Left(vValue, 1) <> "#" And InStr(vValue, "=") <> 0 Then
            splitter = Split(vValue, CONSTDELIMITER, 2)
            Dim key As String = CType(splitter(0), String)
            If Not mCryptSetting Then key = key.ToUpper

            If (Not (vHasTable.ContainsKey(key))) Then
                Try
                    vHasTable.Add(key, (splitter(1)))
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' With CryptSetting on, this returns Crypt.Encrypt(vData, CryptKey), and otherwise it returns
    ''' the input unchanged. Both storing and looking up go through it, so changing CryptSetting or
    ''' CryptKey after loading changes the form that names are matched in.
    ''' </summary>
    Private Function DeCrypt(ByVal vData As String) As String
        If mCryptSetting Then
            DeCrypt = Crypt.Encrypt(vData, CryptKey)
        Else
            DeCrypt = vData
        End If
    End Function

    Private Sub WriteHashToFile()
        ' FileMode.Create truncates the file, and FileShare.None shuts out other openers until it
        ' is closed. Lines are written in Hashtable enumeration order, not in the order they were
        ' added.
        Dim FileStram As FileStream = New FileStream(glbFilePath, FileMode.Create, FileAccess.Write, FileShare.None)
        Dim sWriter As New StreamWriter(FileStram, System.Text.Encoding.Default)
        ' CR LF on every platform, as ReadHashFromFile splits on it.
        sWriter.NewLine = vbCrLf
        Dim key As Object
        For Each key In IniHash.Keys
            sWriter.WriteLine(key.ToString & CONSTDELIMITER & (IniHash.Item(key)).ToString)
        Next key
        sWriter.Flush()
        sWriter.Close()
        sWriter = Nothing
        FileStram.Close()
        FileStram = Nothing
    End Sub


    ''' <summary>
    ''' The whole file text is split on CRLF, and keys and values keep their stored form. The empty element
    ''' after the final CRLF has no "=" and is skipped by AddLine.
    ''' </summary>
    Private Sub ReadHashFromFile()
        ' If the file is gone, IniHash is left unchanged.
        If Not File.Exists(glbFilePath) Then Exit Sub

        Dim sReader As StreamReader = New StreamReader(glbFilePath, System.Text.Encoding.Default)
        Dim dataArray() As String = Split(sReader.ReadToEnd, vbCrLf)
        Dim counter As Integer
        For counter = 0 To UBound(dataArray)
            Me.AddLine(IniHash, dataArray(counter))
        Next
        sReader.Close()
        sReader = Nothing
    End Sub
#End Region

End Class
End Namespace
