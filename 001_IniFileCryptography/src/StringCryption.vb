''' <summary>
''' Turns a string into one of equal length by XORing each character code with a mask built from the
''' key, the character's position and the text's length; Encrypt and Decrypt both hand their work to
''' Pwd. No mask depends on which characters the text holds, only on how many, so running Pwd twice
''' with the same key gives back the input. The integer key is used as its decimal text, so 42 acts
''' as "42".
''' </summary>
Public Class StringCryption
    Public Event ErrorHandling(ByVal ErrorMessage As String)


    Public Function Decrypt(ByVal param_CryptedString As String, ByVal param_CryptionKey As Integer) As String
        Decrypt = Pwd(param_CryptedString, param_CryptionKey) 'Decrypt! :-)
    End Function
    Public Function Encrypt(ByVal param_RawString As String, ByVal param_CryptionKey As Integer) As String
        Encrypt = Pwd(param_RawString, param_CryptionKey) 'Crypt! :-)
    End Function

#Region "Private Functions"
    ''' <summary>
    ''' Builds its byte from two counters that cycle through steps of 7 mod 19 and 13 mod 23, XORing
    ''' scaled copies into Code once per character.
    ''' </summary>
    Private Function SpecielNumber1(ByVal Text As String) As Byte
        Dim Code As Long
        Dim Zeichen As Long
        Dim Schacht As Long
        Dim Pfeil1, Pfeil2 As Long

        For Schacht = 1 To Len(Text)
            Zeichen = Asc(Mid(Text, Schacht, 1))
            Code = Code Xor Int((Pfeil1 * 10.4323))
            Code = Code Xor Int((Pfeil2 * 4.23))
            Pfeil1 = (Pfeil1 + 7) Mod 19
            Pfeil2 = (Pfeil2 + 13) Mod 23
        Next
        SpecielNumber1 = CByte(Code)
    End Function

    ''' <summary>
    ''' Example: for "A" (65), 194 Xor 65 Xor 1 gives 130, which is above 100, so (130 - 50) Xor 255
    ''' gives 175.
    ''' </summary>
    Private Function SpecielNumber2(ByVal Password As String) As Byte
        Dim Number As Long
        Dim Z1 As Long
        Dim Buchst As Long
        Number = 194
        For Z1 = 1 To Len(Password)
            Buchst = Asc(Mid(Password, Z1, 1))
            Number = Number Xor Buchst Xor Z1
            If Number > 100 Then
                Number = (Number - 50) Xor 255
            End If
        Next Z1
        SpecielNumber2 = CByte(Number)
    End Function

    ''' <summary>
    ''' Example: for "A" the start value is 1, which is odd, so 65 becomes 64, and 64 * 1 * 17.3463
    ''' Mod 255 rounds to 90; a length that is a multiple of 37 starts at 0 and keeps it.
    ''' </summary>
    Private Function SpecielNumber3(ByVal Password As String) As Byte
        Dim Number As Long
        Dim Z1 As Long
        Dim Buchst As Long
        Number = Len(Password) Mod 37
        For Z1 = 1 To Len(Password)
            Buchst = Asc(Mid(Password, Z1, 1))
            If ((Number Mod 2) And (Buchst > 10)) Then
                Buchst = Buchst - 1
            End If
            Number = Buchst * Number * 17.3463 Mod 255
        Next Z1
        SpecielNumber3 = CByte(Number)
    End Function
    ''' <summary>
    ''' Returns 1 for any Num below 3, else the Fibonacci number with Fib(1) = Fib(2) = 1, so Fib(5)
    ''' is 5.
    ''' </summary>
    Private Function Fib(ByVal Num As Integer) As Long
        Dim L, N, V As Integer
        L = 1
        N = 1
        V = 1

        For Z As Long = 3 To Num
            V = N
            N = L
            L = L + V
        Next
        Fib = L
    End Function

    Private Function Pwd(ByVal Text As String, ByVal KeyTxt As String) As String
        Dim Temp As Long
        Dim KeyChar As Byte
        Dim CryptPos As Integer
        Dim Code As Byte
        Dim Messenger As Integer

        Dim SN1 As Integer = SpecielNumber1(Text)
        Dim SN2 As Integer = SpecielNumber2(KeyTxt)
        Dim SN3 As Integer = SpecielNumber3(KeyTxt)

        CryptPos = 1
        Messenger = Len(KeyTxt)
        Pwd = ""

        ' Empty text returns ""; otherwise any character whose Asc code exceeds 255 makes CByte
        ' throw an OverflowException.
        For Temp = 1 To Len(Text)
            Code = CByte(Asc(Mid(Text, Temp, 1)))
            ' The key repeats over the text, so key "42" supplies 4, 2, 4, 2 and so on.
            KeyChar = CByte(Asc(Mid(KeyTxt, ((Temp - 1) Mod Messenger) + 1, 1)))
            If SN2 > SN3 Then Code = CByte(Code Xor SN1 Xor SN3)
            If SN1 > SN3 Then Code = CByte(Code Xor SN2)
            Code = CByte(Code Xor (Math.Abs(SN3 - Temp) Mod 256))
            Code = CByte(Code Xor KeyChar)
            Code = CByte(Code Xor (Int(Temp * 2.423121) Mod 256))
            Code = CByte(Code Xor (Int(Fib(Temp Mod 17) * 0.334534) Mod 256))
            Code = CByte(Code Xor CryptPos)
            Code = CByte(Code Xor (Messenger Mod CryptPos))
            Code = CByte(Code Xor SN3)
            Code = CByte(Code Xor (Len(Text) Mod 71))
            Code = CByte(Code Xor Math.Abs(SN3 - SN1))
            Code = CByte(Code Xor Math.Abs((((SN1 Mod 23) * 10) Mod SN2)))
            ' CryptPos is set only after the current character has used it, so the first character
            ' uses 1 and each later one uses a value taken from the previous position and key
            ' character.
            CryptPos = Int(Fib(Temp Mod 7) * 0.334534) Mod 256
            CryptPos = CryptPos Xor (KeyChar * 45.92425 Mod 256)

            ' The first character is mixed with the key length times its key character; later ones
            ' choose between two masks by bit 1 of the key character.
            If Temp >= 2 Then
                If (KeyChar And 2) Then
                    Code = CByte(Code Xor KeyChar)
                Else
                    Code = CByte(Code Xor (Int(KeyChar * 3.2145561) Mod 256))
                End If
            Else
                Code = CByte(Code Xor (((Messenger * KeyChar) + (Temp Mod 3)) Mod 256))
            End If
            Pwd = Pwd & Chr(Code)
        Next Temp
    End Function
#End Region

End Class
