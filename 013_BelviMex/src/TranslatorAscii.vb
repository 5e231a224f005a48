Option Strict On
Option Explicit On

Imports System.Text

#Region " TranslatorAscii "
Class TranslatorAscii

#Region "Class Variables"

    Private _dle As String
    Private _stx As String
    Private _etx As String
    Private _fs As String
    Private _gs As String
    Private _rs As String
    Private _us As String

#End Region

#Region "Constructor"

    Sub New()
        'Serial communications control characters.
        _dle = Chr(&H10) '------16, &H10 DLE (data-link escape)
        _stx = Chr(&H2) ' -----2, &H2 STX (start of text)
        _etx = Chr(&H3) ' -----3, &H3 ETX (end of text)
        _fs = Chr(&H1C) ' -----28, &H1C FS (file separator), information separator four
        _gs = Chr(&H1D) ' -----29, &H1D GS (group separator), information separator three
        _rs = Chr(&H1E) ' -----30, &H1E RS (record separator), information separator two
        _us = Chr(&H1F) ' -----31, &H1F US (unit separator), information separator one
    End Sub

#End Region

#Region "Methods"

    Public Function Translate(ByVal DataString As String, ByVal HumanReadable As Boolean) As String
        Dim lnLen As Integer
        Dim lnTime As Integer
        Dim lnChunk As Integer
        Dim lnEndPos As Integer
        Dim lcChunk As String
        Dim oBuilder As StringBuilder

        oBuilder = New StringBuilder
        lnChunk = 8192
        lnTime = 1
        lnLen = Len(DataString)
        'Iterate through the incoming string looking for special character runs.
        Do While lnTime <= lnLen
            'Get the first chunk of data from the string.
            lcChunk = Mid(DataString, lnTime, lnChunk)
            'Search in the next 4 spaces for a control string notifer.
            'This is to protect against the possibility of breaking special character runs.
            lnEndPos = InStr(1, Mid(DataString, lnTime + lnChunk, 4), ">", CompareMethod.Binary)
            'If there is a control string, read 4 characters more than
            'necessary to cover the control string.
            If (lnEndPos > 0) Then
                lcChunk = lcChunk & Mid(DataString, lnTime + lnChunk, lnEndPos)
                'Move the iterator the additional characters read.
                lnTime = lnTime + lnEndPos
            End If
            'Move the iterator ahead the length of a chunk.
            lnTime = lnTime + lnChunk

            'Translate the chunk.
            oBuilder.Append(TranslateChunk(lcChunk, HumanReadable))
        Loop

        Translate = oBuilder.ToString

    End Function

    Private Function TranslateChunk(ByVal DataString As String, ByVal HumanReadable As Boolean) As String

        Dim lcSpecial As String
        Dim lnChar As Integer
        Dim lnLen As Integer
        Dim lnInc As Integer
        Dim llOn As Boolean
        Dim oBuilder As StringBuilder

        oBuilder = New StringBuilder
        lcSpecial = ""
        lnLen = Len(DataString)
        If HumanReadable Then
            'We are converting data into a human readable form.
            For lnInc = 1 To lnLen
                lnChar = Asc(Mid(DataString, lnInc, 1))
                If lnChar < 32 Or lnChar > 122 Then
                    'Convert unreadable characters into numeric form.
                    oBuilder.Append("<")
                    oBuilder.Append(CStr(lnChar))
                    oBuilder.Append(">")
                Else
                    Select Case lnChar
                        Case 60, 62
                            oBuilder.Append("<")
                            oBuilder.Append(CStr(lnChar))
                            oBuilder.Append(">")
                        Case Else
                            oBuilder.Append(Chr(lnChar))
                    End Select
                End If
            Next

        Else
            'We are converting the data into binary form.
            llOn = False
            'Iterate through the string looking for special character signals.
            For lnInc = 1 To lnLen
                lnChar = Asc(Mid(DataString, lnInc, 1))
                Select Case lnChar
                    Case 60
                        'This is the beginning special character indicator.
                        If llOn Then
                            'This is the beginning special character indicator.
                            oBuilder.Append("<")
                            oBuilder.Append(lcSpecial)
                        End If
                        'If the special character indicator is twice in a row,
                        'Then the service is attempting to transmit the '<'
                        'character.
                        llOn = True
                        lcSpecial = ""
                    Case 62
                        'Handle the special character case.
                        If llOn Then
                            'We are turning off the indicator and reading a 
                            'special character.
                            llOn = False
                            'Perform a check to ensure that we are receiving
                            'special characters.
                            'If characters are being doubled, then we will
                            'toss one of them.
                            If IsNumeric(lcSpecial) And
                                        Val(lcSpecial) >= 0 And
                                        Val(lcSpecial) <= 255 Then
                                'Put the character into the buffer.
                                oBuilder.Append(Chr(CInt(Val(lcSpecial))))
                            Else
                                oBuilder.Append("<")
                                oBuilder.Append(lcSpecial)
                                oBuilder.Append(">")
                            End If
                        Else
                            'The service is trying to send the '>' symbol.
                            oBuilder.Append(">")
                        End If
                    Case Else
                        'This is not a special character.
                        If llOn Then
                            lcSpecial = lcSpecial & Chr(lnChar)
                        Else
                            oBuilder.Append(Chr(lnChar))
                        End If
                End Select
            Next
            If llOn Then
                'This the incoming data was part of a special character
                'set, then place the remaining characters into the buffer
                'telling the user that there is a problem.
                oBuilder.Append("<")
                oBuilder.Append(lcSpecial)
            End If

        End If

        TranslateChunk = oBuilder.ToString

    End Function


    ''' <summary>
    ''' Cleans a character string of data so that no control characters interfer
    ''' with digital message transmission.
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' This is the encryption method.  Do not change the method at any point in
    ''' the future.  Doing so will break all existing configuration and control
    ''' character information parsed by previous clients running an older version
    ''' of the encryption / decryption methods.
    ''' </remarks>
    Public Function Protect(ByVal Data As String) As String

        Dim oBuilder As StringBuilder

        oBuilder = New StringBuilder
        oBuilder.Append(Data)
        'First remove the special characters so that the transmission will not be knocked off line.
        Replace(oBuilder, _dle, _dle + "A")
        Replace(oBuilder, _stx, _dle + "B")
        Replace(oBuilder, _etx, _dle + "C")
        Replace(oBuilder, _fs, _dle + "D")
        Replace(oBuilder, _gs, _dle + "E")
        Replace(oBuilder, _rs, _dle + "F")
        Replace(oBuilder, _us, _dle + "G")

        Protect = oBuilder.ToString

    End Function

    ''' <summary>
    ''' Restores a character string of data by putting the control characters back into
    ''' the resulting code string.
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' This is the decryption method.  Do not change the method at any point in
    ''' the future.  Doing so will break all existing configuration and control
    ''' character information parsed by previous clients running an older version
    ''' of the encryption / decryption methods.
    ''' </remarks>
    Public Function UnProtect(ByVal Data As String) As String

        Dim oBuilder As StringBuilder

        oBuilder = New StringBuilder
        oBuilder.Append(Data)
        'Transpose the special characters before returning the contents of the file.
        Replace(oBuilder, _dle & "G", _us)
        Replace(oBuilder, _dle & "F", _rs)
        Replace(oBuilder, _dle & "E", _gs)
        Replace(oBuilder, _dle & "D", _fs)
        Replace(oBuilder, _dle & "C", _etx)
        Replace(oBuilder, _dle & "B", _stx)
        Replace(oBuilder, _dle & "A", _dle)

        UnProtect = oBuilder.ToString

    End Function

#Region "Private Methods"

    Private Sub Replace(ByRef Data As StringBuilder, _
                ByVal OldCharacters As String, _
                ByVal NewCharacters As String)

        Dim lnIndex As Integer

        lnIndex = Data.ToString.IndexOf(OldCharacters, 0)
        While lnIndex >= 0
            Data.Replace(OldCharacters, NewCharacters, lnIndex, OldCharacters.Length)
            lnIndex = Data.ToString.IndexOf(OldCharacters, lnIndex + NewCharacters.Length)
        End While

    End Sub

#End Region

#End Region

End Class
#End Region
