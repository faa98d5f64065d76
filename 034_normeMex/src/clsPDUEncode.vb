''' <summary>
''' Builds an SMS-SUBMIT PDU as a hex string for one number and message. Any character outside
''' printable ASCII (CR and LF excepted) switches the message from 7-bit packing to UCS2. The
''' finished PDU and its octet count are stored in PDU and PDU_Len. Encode7Bit relies on
''' StringTo7Bits and BitsToHex. MessageEncode and Rev pack septets by bit-reversing them.
''' </summary>
Public Class clsPDUEncode
    Enum enumDestination
        Unknown = 0
        InternationalNumber = 1
        National = 2
        NetworkSpecific = 3
    End Enum


    Private m_PDU As String
    Private m_PDU_Len As Integer
    Private cls7Bit As New cls7BitAinsi
    Public Property PDU() As String
        Get

            Return m_PDU

        End Get
        Set(ByVal Value As String)
            m_PDU = Value
        End Set

    End Property
    Public Property PDU_Len() As Integer
        Get
            Return m_PDU_Len
        End Get
        Set(ByVal Value As Integer)
            m_PDU_Len = Value
        End Set

    End Property

    Sub EncodeOutgoingSMS(ByVal Number As String, ByVal Message As String, ByVal Destination As enumDestination)
        Dim CodingType As Integer

        Try
            Dim strTemp As String
            Dim strNumber As String
            Dim iCount As Integer
            Dim coded As String
            Dim Length As Integer

            strNumber = Number


            ' A leading plus is stripped, and it forces the international type of address whatever
            ' the caller passed.
            If Left$(strNumber, 1) = "+" Then
                strNumber = Mid(strNumber, 2)
                Destination = enumDestination.InternationalNumber
            End If

            'PDU = NUMBEROFSCADDRESCTETS + SCADDRESS + PDUTYPE + MESSAGEREFERENCE + NUMBEROFDESTTETS + DESTADDRESS + TP-PID + DATACODINGSCHEME + VALIDITYPERIOD + USERDATALENGTH + USERDATA 
            ' + = concatenate
            strTemp = "00"        'SCADDRESS length = 0 = use SCADDRESS stored in ME/TA
            ' First octet 0x11 marks SMS-SUBMIT with a relative validity period, which is why "FF"
            ' follows the coding byte below.
            strTemp = strTemp & "11"   'TP-MTI,TP-VPF
            strTemp = strTemp & ASCIIHex(0)    'TP-MR
            ' The address length is the digit count before any F padding.
            strTemp = strTemp & ASCIIHex(Len(strNumber))
            Select Case Destination

                Case enumDestination.InternationalNumber
                    strTemp = strTemp & "91"
                Case enumDestination.National
                    strTemp = strTemp & "81"
                Case enumDestination.NetworkSpecific
                    strTemp = strTemp & "B1"
                Case Else
                    strTemp = strTemp & "81"
            End Select

            If Len(strNumber) / 2 <> Int(Len(strNumber) / 2) Then
                strNumber = strNumber & "F"
            End If

            ' Digits are swapped in pairs, so "12345" padded to "12345F" becomes "2143F5".
            For iCount = 1 To Len(strNumber) / 2
                strTemp = strTemp & Mid(strNumber, iCount * 2, 1) & Mid(strNumber, iCount * 2 - 1, 1)
            Next


            strTemp = strTemp & ASCIIHex(0)     'TP-PID

            ' unc returns 1 for "é" (233) but 0 for plain text with line breaks.
            CodingType = unc(Message)

            If CodingType = 0 Then
                strTemp = strTemp & "00FF" 'messages will be 7 bit coded

                Message = Mid(Message, 1, 160)
            End If

            If CodingType = 1 Then
                strTemp = strTemp & "08FF"   'UCS2 coded PDU

                Message = Mid(Message, 1, 70)


            End If

            Length = 0


            Length = Len(Message)
            If CodingType = 0 Then
                coded = Encode7Bit(Message, Length)
                ' Escaped characters take two septets, so characters are dropped from the end
                ' until the user data fits in 160 septets.
                Do While Length > 160
                    Message = Mid(Message, 1, Len(Message) - 1)
                    coded = Encode7Bit(Message, Length)
                Loop

                ' For 7-bit text the user data length is in septets rather than octets.
                strTemp = strTemp & ASCIIHex(Length)

            Else

                coded = EncodeUCS2(Message)
                ' UCS2 uses two octets per character, so 70 characters give a length of 140.
                strTemp = strTemp & ASCIIHex(Length * 2)

            End If
            CodingType = 0

            strTemp = strTemp & coded
            Me.PDU = strTemp
            ' The leading "00" service centre octet is left out of the count.
            Me.PDU_Len = (Len(strTemp) / 2) - 1
            pdmsg = Me.PDU
            pdn = Me.PDU_Len

        Catch

        End Try
    End Sub
    Function unc(ByVal message1 As String) As Integer
        Try

            Dim i As Integer
            unc = 0
            For i = 1 To Len(message1)

                If (AscW(Mid$(message1, i, 1)) < 32 Or AscW(Mid$(message1, i, 1)) > 126) AndAlso (AscW(Mid$(message1, i, 1)) <> 13) And (AscW(Mid$(message1, i, 1)) <> 10) Then
                    unc = 1
                    Exit For
                End If
            Next i
            i = 0
        Catch

        End Try

    End Function

    Private Function Encode7Bit(ByVal Content As String, ByRef Length As Integer) As String
        Try
            Dim ch As Char
            ' Each character is turned into 7 bits and prepended, so the first character ends up
            ' in the rightmost, least significant bits.
            Dim cAr() As Char = Content.ToCharArray
            Dim i As Integer
            Dim s As String
            Dim sTemp As String = ""
            For Each ch In cAr
                sTemp = StringTo7Bits(cls7Bit.Get7BitFromAinsi(ch)) & sTemp
            Next
            ' Length becomes the septet count, which the caller uses as the user data length.
            Length = sTemp.Length \ 7
            If sTemp.Length Mod 8 <> 0 Then
                For i = 1 To 8 - (sTemp.Length Mod 8)
                    sTemp = "0" & sTemp
                Next
            End If


            s = ""
            ' Octets are read from the right, so "hi" gives bits 0011010011101000 and encodes to
            ' "E834".
            For i = sTemp.Length - 8 To 0 Step -8
                s = s & BitsToHex(Mid(sTemp, i + 1, 8))
            Next
            Return s
        Catch
        End Try
    End Function
    Private Function BitsToHex(ByVal Bits As String) As String
        Dim i As Integer
        Dim Value As Integer
        Dim s As String
        Try
            For i = 0 To Bits.Length - 1
                ' Bits are weighted most significant first, so "11101000" gives 232, which is
                ' "E8".
                Value += Val(Mid(Bits, i + 1, 1)) * 2 ^ (7 - i)
            Next
            s = Format(Value, "X")
            If s.Length = 1 Then s = "0" & s
            Return s
        Catch
        End Try
    End Function


    Private Function CharTo7Bits(ByVal c As Char) As String
        Try
            Dim b As Integer
            Dim s As String = ""
            For b = 0 To 6
                If (Asc(c) And 2 ^ b) > 0 Then
                    s = "1" & s
                Else
                    s = "0" & s
                End If
            Next
            Return s
        Catch
        End Try
    End Function
    Private Function StringTo7Bits(ByVal content As String) As String
        Try
            Dim c As Char
            Dim b As Integer
            Dim s As String = ""
            Dim cCA() As Char = content.ToCharArray

            For Each c In cCA
                For b = 0 To 6
                    ' The seven low bits of each character are prepended from bit 0 upward, giving
                    ' a most-significant-first string; higher bits are dropped.
                    If (Asc(c) And 2 ^ b) > 0 Then
                        s = "1" & s
                    Else
                        s = "0" & s
                    End If
                Next
            Next
            Return s
        Catch
        End Try
    End Function

    Shared Function EncodeUCS2(ByVal Content As String) As String
        Dim i As Integer
        Dim sTemp As String
        Try
            Dim n As Integer
            Dim s As String

            For i = 1 To Content.Length

                ' AscW takes the first character of the substring, so only character i is encoded
                ' as four big-endian hex digits, "é" giving "00E9".
                n = AscW(Mid(Content, i, 4))
                s = Format(n, "X4")
                sTemp = sTemp & s


            Next i
            Return sTemp
        Catch

        End Try
    End Function


    Private Function MessageEncode(ByVal InMsg As String) As String
        Dim b As Integer
        Dim c As Integer
        Try
            Dim a As Integer
            Dim n As Integer

            Dim outmsg As String

            outmsg = ""
            For a = 1 To Len(InMsg)

                ' c accumulates bit-reversed septets; whenever 8 or more bits are pending, the top
                ' octet is split off, reversed back and emitted as hex.
                c = c * 128
                c = c + Rev(Asc(Mid$(InMsg, a, 1)), 7)
                b = b + 7
                While (b >= 8)
                    n = Int(c / (2 ^ (b - 8)))
                    c = c - (n * (2 ^ (b - 8)))
                    b = b - 8
                    outmsg = outmsg + ASCIIHex(Rev(n, 8))
                End While
            Next a
            ' Leftover bits are shifted up by seven zero bits and flushed as a final octet.
            If b > 0 Then
                c = c * 128
                b = b + 7
                n = Int(c / (2 ^ (b - 8)))
                outmsg = outmsg + ASCIIHex(Rev(n, 8))
            End If

            MessageEncode = outmsg
        Catch

        End Try
    End Function
    ''' <summary>
    ''' Mirrors the lowest B bits, so Rev(&amp;H68, 7) turns 1101000 into 0001011, which is 11.
    ''' </summary>
    Function Rev(ByVal Byted As Integer, ByVal B As Integer) As Integer
        Dim a As Integer
        Dim c As Integer
        Try


            For a = 0 To B - 1

                If (Byted And 2 ^ a) Then
                    c = c + 2 ^ (B - 1 - a)
                End If

            Next a

            Rev = c
        Catch

        End Try
    End Function


    Private Function ASCIIHex(ByVal Value As String) As String
        Try
            ' The hex is left-padded to two digits and cut to the last two, so 5 gives "05" and
            ' 300 gives "2C".
            Return Right$("0" & Hex$(Value), 2)
        Catch

        End Try
    End Function


End Class
