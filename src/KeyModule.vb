''' <summary>
''' Checks a stored licence ID and key pair, either the user pair ("U") or the expanded pair ("S"),
''' held in Settings.Instance. An ID is built from three parts encoded with PUBLICKEY_TOID: two
''' characters for the software ID, one for the type, and ten for the current time. A key uses the
''' same layout encoded with PUBLICKEY_TOKEY. KeyCheck cuts both strings into these parts and
''' decodes each one back to plain text through the matching Convert…to… pair, and the pair passes
''' when every decoded part matches. On failure it resets the stored values and saves the settings
''' file.
''' </summary>
Module KeyModule
    Public Const PUBLIC_KEY As String = "Password2008"

    Private Const PUBLICKEY_TOID As String = _
        "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
    Private Const PUBLICKEY_TOKEY As String = _
        "UDFEI4KOPQ56WGJ3HXV10RN27BCY8STLM9AZ"

    Function KeyCheck(ByVal strType As String) As Boolean

        ' A missing user ID is generated on the spot. It is written to disk only by the
        ' SaveToBinaryFile calls on the failure paths below. A missing expanded ID is not
        ' generated; the check simply fails.
        If strType = "U" AndAlso (Settings.Instance.UserID = "") Then
            Settings.Instance.UserID = GetID(strType)
        End If

        If strType = "S" AndAlso (Settings.Instance.ExpandedID = "") Then
            Return False
        End If

        Dim strID As String = ""
        Dim strKey As String = ""
        If strType = "U" Then
            strID = Settings.Instance.UserID
            strKey = Settings.Instance.UserKey
        Else
            strID = Settings.Instance.ExpandedID
            strKey = Settings.Instance.ExpandedKey
        End If
        ' Layout is 2 software characters, 1 type character, and the rest is the date part. The ID
        ' must therefore be at least 3 characters long for these Substring calls to succeed.
        Dim soft_id As String = strID.Substring(0, 2)
        Dim type_id As String = strID.Substring(2, 1)
        Dim date_id As String = strID.Substring(3)
        Dim soft_key As String = ""
        ' An empty key leaves all three key parts empty. Their decoders then return "", which
        ' cannot equal a decoded ID part, so the check fails further down.
        If strKey <> "" Then
            soft_key = strKey.Substring(0, 2)
        End If
        Dim type_key As String = ""
        If strKey <> "" Then
            type_key = strKey.Substring(2, 1)
        End If
        Dim date_key As String = ""
        If strKey <> "" Then
            date_key = strKey.Substring(3)
        End If

        'PASSWORDの場合は、KEY取得は終了
        If strKey = PUBLIC_KEY Then Return True

        'ID検証
        If soft_id <> ConvertSoftwaretoID(Settings.Instance.SoftwareID.ToString) Then
            If strType = "U" Then
                Settings.Instance.UserID = GetID(strType)
                Settings.Instance.UserKey = ""
            Else
                Settings.Instance.ExpandedID = GetID(strType)
                Settings.Instance.ExpandedKey = ""
            End If
            Settings.SaveToBinaryFile()
            Return False
        End If

        'KEY検証
        If ConvertIDtoSoftware(soft_id) <> ConvertKeytoSoftware(soft_key) _
        Or ConvertIDtoType(type_id) <> ConvertKeytoType(type_key) _
        Or ConvertIDtoDate(date_id) <> ConvertKeytoDate(date_key) Then
            If strType = "U" Then
                Settings.Instance.UserKey = ""
            Else
                Settings.Instance.ExpandedKey = ""
            End If
            Settings.SaveToBinaryFile()
            Return False
        End If

        Return True

    End Function

    Function GetID(ByVal strType As String) As String
        ' Now.ToString is parsed back with CDate inside ConvertFromDate, so the ID carries the
        ' time to the second.
        Dim strNow As String = Now.ToString
        Return ConvertSoftwaretoID(Settings.Instance.SoftwareID.ToString) _
                & ConvertTypetoID(strType) & ConvertDatetoID(strNow)
    End Function

    '日付操作
    Function ConvertDatetoID(ByVal strDate As String) As String
        Return ConvertFromDate(strDate, PUBLICKEY_TOID)
    End Function

    Function ConvertDatetoKey(ByVal strDate As String) As String
        Return ConvertFromDate(strDate, PUBLICKEY_TOKEY)
    End Function

    Private Function ConvertFromDate(ByVal strDate As String, _
            ByVal PublicKey As String) As String
        Try
            Dim dtBuf As Date = CDate(strDate)

            ' Builds a 14-digit yyyyMMddHHmmss string. For example, 2024/05/17 13:45:09 gives
            ' "20240517134509".
            Dim strBuf As String = Format(dtBuf.Year, "0000") _
                & Format(dtBuf.Month, "00") _
                & Format(dtBuf.Day, "00") _
                & Format(dtBuf.Hour, "00") _
                & Format(dtBuf.Minute, "00") _
                & Format(dtBuf.Second, "00")
            strDate = strBuf

            Dim buf As String = ""
            ' Some digits are joined in pairs to form a 0–35 index. With the example, this step
            ' takes chars 8 and 1, "1"+"0" = 10, which gives TOID 'K'. The full result is
            ' "KZF9CHOE9D". A pair above 35 indexes past the alphabet, and the Catch returns "".
            buf &= PublicKey(CInt(CStr(strDate.Chars(8)) + CStr(strDate.Chars(1))))
            buf &= PublicKey(CInt(CStr(strDate.Chars(0)) + CStr(strDate.Chars(11))))
            buf &= PublicKey(CInt(CStr(strDate.Chars(5))))
            ' The seconds units digit is copied as is, and position 8 stores 9 minus the seconds
            ' tens digit. Only these two characters stay numeric.
            buf &= CStr(strDate.Chars(13))
            buf &= PublicKey(CInt(CStr(strDate.Chars(2))))
            buf &= PublicKey(CInt(CStr(strDate.Chars(4)) + CStr(strDate.Chars(7))))
            buf &= PublicKey(CInt(CStr(strDate.Chars(6)) + CStr(strDate.Chars(10))))
            buf &= PublicKey(CInt(CStr(strDate.Chars(3))))
            buf &= (9 - CInt(CStr(strDate.Chars(12))))
            buf &= PublicKey(CInt(CStr(strDate.Chars(9))))
            Return buf
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Function ConvertIDtoDate(ByVal strID As String) As String
        Return ConvertToDate(strID, PUBLICKEY_TOID)
    End Function

    Function ConvertKeytoDate(ByVal strKey As String) As String
        Return ConvertToDate(strKey, PUBLICKEY_TOKEY)
    End Function

    Private Function ConvertToDate(ByVal buf As String, ByVal PublicKey As String) As String
        Try
            If buf = "" Then Return ""
            Dim dtBuf As String = ""
            ' Reverses ConvertFromDate. Two-digit indices are split back into their digits with
            ' Format "00". For example, "KZF9CHOE9D" rebuilds "2024/05/17 13:45:09".
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(1))), "00").Chars(0)
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(0))), "00").Chars(1)
            dtBuf &= PublicKey.IndexOf(CChar(buf.Chars(4)))
            dtBuf &= PublicKey.IndexOf(CChar(buf.Chars(7)))
            dtBuf &= "/"
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(5))), "00").Chars(0)
            dtBuf &= PublicKey.IndexOf(CChar(buf.Chars(2)))
            dtBuf &= "/"
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(6))), "00").Chars(0)
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(5))), "00").Chars(1)
            dtBuf &= " "
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(0))), "00").Chars(0)
            dtBuf &= PublicKey.IndexOf(CChar(buf.Chars(9)))
            dtBuf &= ":"
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(6))), "00").Chars(1)
            dtBuf &= Format(PublicKey.IndexOf(CChar(buf.Chars(1))), "00").Chars(1)
            dtBuf &= ":"
            dtBuf &= 9 - CInt(CStr(buf.Chars(8)))
            dtBuf &= CStr(buf.Chars(3))

            '日付チェック
            If IsDate(dtBuf) Then
                Return dtBuf
            Else
                Return ""
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    'アプリケーション操作
    Function ConvertSoftwaretoID(ByVal strID As String) As String
        Return ConvertFromSoftware(strID, PUBLICKEY_TOID)
    End Function

    Function ConvertSoftwaretoKey(ByVal stID As String) As String
        Return ConvertFromSoftware(stID, PUBLICKEY_TOKEY)
    End Function

    Private Function ConvertFromSoftware(ByVal strID As String, _
           ByVal PublicKey As String) As String
        Try
            Dim buf As String = ""
            ' Writes the software ID in base 36 as two alphabet characters. For example, 100 gives
            ' 100\36 = 2 ('C') and 100 Mod 36 = 28 ('2'), so "C2". An ID of 1296 or more indexes
            ' past the alphabet and returns "".
            buf &= PublicKey(CInt(strID) \ PublicKey.Length)
            buf &= PublicKey(CInt(strID) Mod PublicKey.Length)
            Return buf
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Function ConvertIDtoSoftware(ByVal strID As String) As String
        Return ConvertToSoftware(strID, PUBLICKEY_TOID)
    End Function

    Function ConvertKeytoSoftware(ByVal strKey As String) As String
        Return ConvertToSoftware(strKey, PUBLICKEY_TOKEY)
    End Function

    Private Function ConvertToSoftware(ByVal buf As String, ByVal PublicKey As String) As String
        Try
            If buf = "" Then Return ""
            ' Reverses ConvertFromSoftware: "C2" gives 2*36+28 = 100. A character missing from the
            ' alphabet gives IndexOf -1, so the result is a wrong number, not an error.
            Dim strSoftware As String = (PublicKey.IndexOf(CChar(buf.Chars(0))) _
                                         * PublicKey.Length _
                                         + PublicKey.IndexOf(CChar(buf.Chars(1)))).ToString
            Return strSoftware
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'TYPE操作
    Function ConvertTypetoID(ByVal strType As String) As String
        Return ConvertFromType(strType, PUBLICKEY_TOID)
    End Function

    Function ConvertTypetoKey(ByVal strType As String) As String
        Return ConvertFromType(strType, PUBLICKEY_TOKEY)
    End Function

    Private Function ConvertFromType(ByVal strType As String, _
            ByVal PublicKey As String) As String
        If strType = "" Then Return ""
        Try
            ' The type's position is always looked up in PUBLICKEY_TOID and then read from the
            ' chosen alphabet. With TOID, "U" maps to itself. A type not in TOID gives -1, which
            ' throws, and the method returns "".
            Return PublicKey(PUBLICKEY_TOID.IndexOf(strType))
        Catch ex As Exception
            '文字列外
            Return ""
        End Try
    End Function

    Function ConvertIDtoType(ByVal strID As String) As String
        Return ConvertToType(strID, PUBLICKEY_TOID)
    End Function

    Function ConvertKeytoType(ByVal strKey As String) As String
        Return ConvertToType(strKey, PUBLICKEY_TOKEY)
    End Function

    Private Function ConvertToType(ByVal buf As String, ByVal PublicKey As String) As String
        Try
            If buf = "" Then Return ""
            ' Reverses ConvertFromType: the position in the chosen alphabet is read back from
            ' PUBLICKEY_TOID. An unknown character throws on index -1 and returns "".
            Dim strType As String = PUBLICKEY_TOID(PublicKey.IndexOf(buf))
            Return strType
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
