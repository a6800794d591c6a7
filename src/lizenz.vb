''' <summary>
''' Validates a licence key and exposes its fields. A key is uppercased, and its length sets
''' PROPERTYLEN to length minus 15. Decode then undoes the scrambling and the character
''' substitution, and the decoded text is handed whole to each property setter, which slices out its
''' own fixed positions. CheckLicence adds a product-ID comparison and a recomputed check digit,
''' while extract_lizinfo only splits the key. Numeric fields are base-36 text read through
''' B36ToDez, and demo keys keep their first-use date in the registry so that Expired can count
''' weeks.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Friend Class lizenz
    Friend Enum e_Property
        beamtenversion
        enterprise
    End Enum

    ''' <summary>
    ''' Default only; both entry points reset it before Decode, CheckNo, properties and
    ''' PropertiesAsBool depend on it.
    ''' </summary>
    Private PROPERTYLEN As Integer = 3
    Friend Property Licencestring() As String
        Get
            Return privLicenceString
        End Get
        Set(ByVal Value As String)
            privLicenceString = Value
        End Set
    End Property

    Friend Property ProductID() As String
        Get
            Return privProductID
        End Get
        Set(ByVal Value As String)
            ' Characters 6 to 9. A character outside 0-9 and A-Z raises error 6002, which
            ' CheckLicence's handler turns into False while extract_lizinfo passes it to its
            ' caller.
            privProductID = UCase(Mid(Value, 6, 4))
            If nib(privProductID) Then Err.Raise(6002, "ProductID", "ProductID invalid")
        End Set
    End Property

    Friend Property CheckNo() As String
        Get
            Return privCheckNo
        End Get
        Set(ByVal Value As String)
            ' With PROPERTYLEN = L - 15 this is always character 15; an 18-character key gives 18
            ' - 3 = 15.
            privCheckNo = Mid(Value, Len(Value) - PROPERTYLEN, 1)


        End Set
    End Property

    Friend Property LicNo() As String
        Get
            Return privLicNo
        End Get
        Set(ByVal Value As String)
            privLicNo = UCase(Mid(Value, 5, 1))
            If nib(privLicNo) Then Err.Raise(6001, "LicNo", "LicNo out of range")
        End Set
    End Property

    Private Property demo() As String
        Get
            Return privDemo
        End Get
        Set(ByVal Value As String)
            ' Character 10; 0 marks a full licence, and any other base-36 digit marks a demo
            ' allowed that value times seven days.
            privDemo = UCase(Mid(Value, 10, 1))
        End Set
    End Property

    Friend Property NoOfLicences() As String
        Get
            Return privNoOfLicences
        End Get
        Set(ByVal Value As String)
            ' Two base-36 digits, so GetNoOfLicences ranges from 0 to 36 * 36 - 1 = 1295.
            privNoOfLicences = UCase(Mid(Value, 11, 2))
        End Set
    End Property

    Friend Property computername() As String
        Get
            Return privComputername
        End Get
        Set(ByVal Value As String)
            privComputername = UCase(Mid(Value, 13, 2))
        End Set
    End Property

    Friend Property customer() As String
        Get
            Return privCustomer
        End Get
        Set(ByVal Value As String)
            ' Characters 1 to 4; Decode also calls this setter to split off the unscrambled
            ' prefix.
            privCustomer = UCase(Mid(Value, 1, 4))
        End Set
    End Property

    Friend Property properties() As String
        Get
            Return privProperties
        End Get
        Set(ByVal Value As String)
            ' Everything after the check digit: characters 16 to L.
            privProperties = UCase(Right(Value, PROPERTYLEN))
        End Set
    End Property

    Friend Function CheckLicence(Optional ByVal vlic As String = Nothing, Optional ByVal vProductID As String = Nothing, Optional checkprodid As Boolean = True) As Boolean
        Dim idx As Integer, sstr As String
        Dim cs_strg As String, cs_dez As String
        Dim ldate As Date
        On Error GoTo L0
        ' A Nothing key fails on Length, and the handler then returns False.
        If vlic.Length < 4 Then Return False
        If Not IsNothing(vlic) Then
            Licencestring = UCase(vlic)
        Else
            Return False
        End If
        ' Must come before Decode, which uses it to place the check digit.
        PROPERTYLEN = Licencestring.Length - 15
        sstr = Decode(Licencestring)
        ProductID = sstr
        If checkprodid = True Then
            ' Zero-padding makes, for example, 12 into 0012 so that it matches the four-character
            ' slice.
            If Len(vProductID) < 4 Then vProductID = vProductID.PadLeft(4, "0"c)
            If ProductID <> UCase(vProductID) Then Return False
        End If

        CheckNo = sstr
        LicNo = sstr
        demo = sstr
        NoOfLicences = sstr
        computername = sstr
        customer = sstr
        properties = sstr

        Dim sum As Double
        ' Only the product of the character codes is used, so the field order here does not change
        ' the result; every field except CheckNo contributes.
        cs_strg = customer & LicNo & ProductID & demo & NoOfLicences & computername & properties
        sum = 1
        For idx = 1 To Len(cs_strg)
            sum = sum * Asc(Mid(cs_strg, idx, 1))
        Next
        ' The format gives four integer digits, a separator and thirteen decimals, so position 16
        ' is the eleventh decimal digit.
        cs_dez = Format(Math.Log(sum * Math.Sqrt(2)), "0000.0000000000000")
        cs_dez = Mid(cs_dez, 16, 1)

        If CheckNo = cs_dez Then
            If isDemo() Then
                ' The date is saved only if none is stored, so Expired counts from the first
                ' successful check.
                If Not GetSettingLicenceDate(ldate) Then SaveSettingLicenceDate(Now)
            End If
            Return True
        Else
            Return False
        End If


L0:
        Return False
    End Function

    ''' <summary>
    ''' Returns True at the first character outside 0-9 and A-Z; an empty string returns False.
    ''' </summary>
    Private Function nib(ByVal str As String) As Boolean
        Dim cnt As Integer
        Dim sChar As String
        For cnt = 1 To Len(str)
            sChar = Mid(str, cnt, 1)
            If (sChar >= "0" And sChar <= "9") Or (sChar >= "A" And sChar <= "Z") Then
                nib = False
            Else
                nib = True
                Exit Function
            End If
        Next
        nib = False
    End Function

    Private Function Decode(ByVal licstr As String) As String
        If licstr.Length < 4 Then Return ""
        Dim idx As Integer, tmp As String
        Dim offset As Integer, pos As Integer, checksum As Integer
        Dim StrItoDecode As String
        Try
            ReDim arrByte(Len(licstr))
            customer = licstr

            licstr = customer & DeScramble(Mid(licstr, 5, Len(licstr) - 5 + 1))

            StrItoDecode = customer

            ' One plus the sum of the four customer character codes; only its parity and its
            ' remainder by the decoded length are used.
            checksum = 1
            For idx = 1 To Len(StrItoDecode)
                checksum = checksum + Asc(Mid(StrItoDecode, idx, 1))
            Next

            'geradzahlig/ungeradzahlig
            Select Case checksum Mod 2
                ' An even checksum applies table 2 then table 1, and an odd one the reverse. Codes
                ' above 90 index past arrCrypt and end in the Catch with an empty result, while
                ' unset codes within range map to 0.
                Case 0
                    For idx = 5 To Len(licstr)
                        arrByte(idx) = arrCrypt(2, Asc(Mid(licstr, idx, 1)))
                        arrByte(idx) = arrCrypt(1, arrByte(idx))
                    Next
                Case 1
                    For idx = 5 To Len(licstr)
                        arrByte(idx) = arrCrypt(1, Asc(Mid(licstr, idx, 1)))
                        arrByte(idx) = arrCrypt(2, arrByte(idx))
                    Next
            End Select

            'Länge String 1 bis 36
            StrItoDecode = ""
            For idx = 5 To Len(licstr)
                StrItoDecode = StrItoDecode & Chr(arrByte(idx))
            Next

            'Checksum Position, Modul (maximale Dekodier-Position), BitPosition
            offset = checksum Mod Len(StrItoDecode) + 1
            ' (L - 4) - (L - 15) = 11 in this substring, which is position 15 of the result, where
            ' CheckNo reads the check digit.
            pos = Len(StrItoDecode) - PROPERTYLEN
            'swap CheckSum-Pos al letzte Position
            tmp = Mid(StrItoDecode, offset, 1)
            Mid(StrItoDecode, offset, 1) = Mid(StrItoDecode, pos, 1)
            Mid(StrItoDecode, pos, 1) = tmp
            Decode = customer & StrItoDecode
        Catch ex As Exception
            Decode = ""
        End Try
    End Function

    Friend Sub New()
        'Initialize Arrays
        'Base36-Tabelle
        ReDim arrB36(35)
        ReDim arrCrypt(4, 90)

        'Enkrypt-Tabelle
        arrCrypt(1, 48) = 80 'Asc("P")
        arrCrypt(1, 49) = 75 'Asc("K")
        arrCrypt(1, 50) = 77 'Asc("M")
        arrCrypt(1, 51) = 76 'Asc("L")
        arrCrypt(1, 52) = 78
        arrCrypt(1, 53) = 79
        arrCrypt(1, 54) = 84
        arrCrypt(1, 55) = 74
        arrCrypt(1, 56) = 81
        arrCrypt(1, 57) = 83
        arrCrypt(1, 65) = 82
        arrCrypt(1, 66) = 86
        arrCrypt(1, 67) = 87
        arrCrypt(1, 68) = 85
        arrCrypt(1, 69) = 88
        arrCrypt(1, 70) = 90
        arrCrypt(1, 71) = 89
        arrCrypt(1, 72) = 73
        arrCrypt(1, 73) = 72
        arrCrypt(1, 74) = 55
        arrCrypt(1, 75) = 49
        arrCrypt(1, 76) = 51
        arrCrypt(1, 77) = 50
        arrCrypt(1, 78) = 52
        arrCrypt(1, 79) = 53
        arrCrypt(1, 80) = 48
        arrCrypt(1, 81) = 56
        arrCrypt(1, 82) = 65 'Asc("A")
        arrCrypt(1, 83) = 57
        arrCrypt(1, 84) = 54
        arrCrypt(1, 85) = 68
        arrCrypt(1, 86) = 66
        arrCrypt(1, 87) = 67
        arrCrypt(1, 88) = 69
        arrCrypt(1, 89) = 71
        arrCrypt(1, 90) = 70
        Dim i As Integer

        For i = 48 To 57
            arrB36(i - 48) = i
        Next

        For i = 65 To 90
            arrB36(i - 55) = i
        Next

        'Decode Tabelle
        For i = 48 To 57
            ' Row 2 mirrors each range; code 49 for 1 gives 57 - 49 + 48 = 56, which is 8.
            arrCrypt(2, i) = 57 - i + 48
        Next

        For i = 65 To 90
            arrCrypt(2, i) = 90 - i + 65
        Next
    End Sub

    Friend Function B36ToDez(ByVal vB36 As String) As Long
        ' convert number from base 36 
        Dim pos As Integer, idx As Integer
        Dim swap As String, index As Long
        ReDim arrByte(35)
        For idx = 1 To Len(vB36)
            swap = Mid(vB36, idx, 1)
            ' A character that is not a digit counts as Asc - 55, so A is 10 and Z is 35.
            If swap >= "0" And swap <= "9" Then
                arrByte(idx) = Asc(swap) - 48
            Else
                arrByte(idx) = Asc(swap) - 55
            End If
        Next

        'arrByte im Stelleninhalt in die Arraystelle umrechnen und anschließend als CHar
        'die neue Zeichenfolge generieren

        pos = 0
        ' The last character is the least significant: 1Z gives 35 + 1 * 36 = 71. arrByte is
        ' shared with Decode.
        For idx = Len(vB36) To 1 Step -1
            index = index + arrByte(idx) * 36 ^ (pos)
            pos = pos + 1
        Next
        Return index

    End Function

    Friend Function GetNoOfLicences() As Long
        GetNoOfLicences = B36ToDez(NoOfLicences)
    End Function

    Friend Function Expired() As Boolean
        Dim licDate As Date

        On Error GoTo L0

        ' Full licences never expire; a demo with no stored date counts as expired.
        If isDemo() = False Then Return False


        If GetSettingLicenceDate(licDate) = False Then Return True

        Dim days As Long
        ' The difference is absolute, so a future stored date counts like a past one; demo 2
        ' allows 14 days and A allows 70.
        days = Math.Abs(DateDiff("d", Now, licDate))
        If days > (B36ToDez(demo) * 7) Then Return True
        Return False
L0:
        Beep()
        Return True
    End Function

    Friend Function GetSettingLicenceDate(ByRef vDate As Date) As Boolean
        On Error GoTo L0

        Dim tmp As String, D As String, M As String, Y As String


        ' The value is stored under a section named after the licence string. Numeric text is used
        ' as is, and anything else goes through codedecode.Decrypt.
        tmp = General.fld2str(GetSetting("HIReg", Licencestring, "REGDATE", ""))
        If tmp <> "" Then If IsNumeric(tmp) = False Then tmp = codedecode.Decrypt(tmp)

        If tmp = "" Then
            GetSettingLicenceDate = False
            vDate = System.DateTime.MinValue
            Exit Function
        End If

        ' Three zero-padded four-digit fields, day, month, year, as SaveSettingLicenceDate writes
        ' them.
        D = Mid(tmp, 1, 4)
        M = Mid(tmp, 5, 4)
        Y = Mid(tmp, 9, 4)
        vDate = DateSerial(Val(Y), Val(M), Val(D))
        GetSettingLicenceDate = True
        Exit Function
L0:
        vDate = System.DateTime.MinValue
        Return False
    End Function

    Private Sub SaveSettingLicenceDate(ByVal vLDate As Date)
        Dim tmp As String
        Dim D As String, M As String, Y As String
        ' Day 7 becomes 0007, and so on, giving twelve digits before encryption.
        D = Format(DateAndTime.Day(vLDate), "0000")
        M = Format(Month(vLDate), "0000")
        Y = Format(Year(vLDate), "0000")
        tmp = D & M & Y
        Call SaveSetting("HIReg", Licencestring, "REGDATE", codedecode.Encrypt(tmp))
    End Sub

    Friend Function isDemo() As Boolean
        If demo <> "0" Then isDemo = True Else isDemo = False
    End Function

    Friend Function PropertiesAsBool(ByVal BitPos As Integer) As Boolean
        Dim MaxArraySize As Long
        On Error GoTo L0
        ' PROPERTYLEN 3 gives log2(46655) ≈ 15.51, which rounds to 16 on assignment to Long, so
        ' BitPos up to 17 passes.
        MaxArraySize = Math.Log((36 ^ PROPERTYLEN) - 1) / Math.Log(2)
        If ((BitPos - 1) > MaxArraySize Or BitPos < 0) Then Return False
        Dim propVal As Long
        propVal = PropertiesAsLong()
        ' BitPos is 1-based: BitPos 1 tests the lowest bit.
        If ((Math.Pow(2, BitPos - 1)) And propVal) = (Math.Pow(2, BitPos - 1)) Then
            Return True
        End If
        Return False
L0:
        MsgBox(Err.Source & ": " & Err.Description)
    End Function

    Friend Function PropertiesAsLong() As Long
        PropertiesAsLong = B36ToDez(properties)
    End Function

    Private Function DeScramble(ByVal s As String) As String
        Dim i As Integer, j As Integer, Temp As Integer, checksum As Double, L As Integer
        L = 3 * Len(s)

        ReDim arrRND(L), arrSCRBYTE(Len(s))
        'calculate checksum
        For j = 1 To Len(s)
            arrSCRBYTE(j) = Asc(Mid(s, j, 1))
            checksum = checksum + arrSCRBYTE(j)
        Next

        'initialize the random-number generator
        Rnd(-1)

        'Initialize seed to some fixed number depending on customer and licencekey
        Randomize(checksum)

        'generate array of random number 1...Len(S)
        For i = 1 To L
            ' Rnd(-1) followed by Randomize with a fixed seed makes the sequence repeatable. The
            ' seed is a sum of character codes, which reordering does not change, so a scrambled
            ' string and its original yield the same sequence.
            arrRND(i) = Fix(Rnd() * Len(s) + 1)
        Next

        'scramble bytes
        For j = L To 1 Step -1
            ' Each step swaps position 1 with the chosen index, walking the list from last to
            ' first.
            Temp = arrSCRBYTE(1)
            arrSCRBYTE(1) = arrSCRBYTE(arrRND(j))
            arrSCRBYTE(arrRND(j)) = Temp
        Next

        DeScramble = ""
        For j = 1 To Len(s)
            DeScramble = DeScramble & Chr(arrSCRBYTE(j))
        Next

    End Function

    Friend Sub extract_lizinfo(ByVal vlic As String)
        Dim sstr As String

        ' No product or check-digit test is made here, and setter errors are not caught.
        PROPERTYLEN = vlic.Length - 15

        If vlic <> "" Then
            Licencestring = UCase(vlic)
        End If

        sstr = Decode(Licencestring)
        ProductID = sstr
        CheckNo = sstr
        LicNo = sstr
        demo = sstr
        NoOfLicences = sstr
        computername = sstr
        customer = sstr
        properties = sstr

    End Sub

    Private privLicenceString As String
    Private privProductID As String
    Private privCheckNo As String
    Private privLicNo As String
    Private privDemo As String
    Private privProperties As String
    Private privNoOfLicences As String
    Private privComputername As String
    Private privDummy As String
    ''' <summary>
    ''' arrByte is scratch space shared by Decode and B36ToDez; arrCrypt and arrB36 are filled once
    ''' in the constructor.
    ''' </summary>
    Private arrByte() As Byte, arrB36() As Byte, arrCrypt(,) As Byte
    Private privCustomer As String
    Private arrRND() As Byte, arrSCRBYTE() As Byte
End Class
