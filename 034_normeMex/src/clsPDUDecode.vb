''' <summary>
''' Reads a hex PDU as the modem lists it (AT+CMGL in PDU mode). The helpers take the PDU ByRef and
''' cut off what they read, so the fields are read in PDU order.
''' </summary>
Public MustInherit Class clsPDUDecode
    Enum SMSType
        SMS_RECEIVED = 0
        SMS_SUBMIT = 1
        SMS_STATUS_REPORT = 2
        EMS_RECEIVED = 3
        EMS_SUBMIT = 4
    End Enum

    Public Type As SMSType
    Public SCAddressLength As Byte
    Public SCAddressType As Byte
    Public SCAddressValue As String
    Public FirstOctet As Byte
    Public TP_PID As Byte
    Public TP_DCS As Byte
    Public TP_UDL As Byte
    Public TP_UD As String
    Private cls7Bit As New cls7BitAinsi

    Public Sub New(ByVal PDUCode As String)
        GetOrignalData(PDUCode)
    End Sub

    Public MustOverride Sub GetOrignalData(ByVal PDUCode As String)

    ''' <summary>
    ''' The message type is in the two low bits of the first octet after the service-centre address;
    ''' bit 6 (a user data header) makes it an EMS.
    ''' </summary>
    Public Shared Function GetSMSType(ByVal PDUCode As String) As SMSType
        Dim SCLength As Integer = GetByte(PDUCode)
        GetString(PDUCode, SCLength * 2)
        Dim First As Integer = GetByte(PDUCode)
        Select Case First And 3
            Case 0
                If First And &H40 Then Return SMSType.EMS_RECEIVED
                Return SMSType.SMS_RECEIVED
            Case 1
                If First And &H40 Then Return SMSType.EMS_SUBMIT
                Return SMSType.SMS_SUBMIT
            Case Else
                Return SMSType.SMS_STATUS_REPORT
        End Select
    End Function

    Public Shared Function GetByte(ByRef PDUCode As String) As Byte
        Return Convert.ToByte(GetString(PDUCode, 2), 16)
    End Function

    Public Shared Function GetString(ByRef PDUCode As String, ByVal Length As Integer) As String
        GetString = Mid(PDUCode, 1, Length)
        PDUCode = Mid(PDUCode, Length + 1)
    End Function

    ''' <summary>
    ''' Swaps the digits of each octet back and drops the F padding: "214365F7" gives "1234567".
    ''' </summary>
    Public Shared Function GetAddress(ByVal Address As String) As String
        Dim s As String = ""
        For i As Integer = 1 To Len(Address) - 1 Step 2
            s = s & Mid(Address, i + 1, 1) & Mid(Address, i, 1)
        Next
        Return s.Replace("F", "")
    End Function

    ''' <summary>
    ''' Seven semi-octet pairs: year, month, day, hour, minute, second, time zone (ignored).
    ''' </summary>
    Public Shared Function GetDate(ByVal SCTS As String) As Date
        Dim d As String = GetAddress(SCTS)
        Return New Date(2000 + CInt(Mid(d, 1, 2)), CInt(Mid(d, 3, 2)), CInt(Mid(d, 5, 2)), CInt(Mid(d, 7, 2)), CInt(Mid(d, 9, 2)), CInt(Mid(d, 11, 2)))
    End Function

    ''' <summary>
    ''' Unpacks UDL septets from the octets (the first character in the lowest bits) and maps each
    ''' 7-bit code, or ESC and an extended code, back to its Ansi character.
    ''' </summary>
    Public Function decode7bit(ByVal UD As String, ByVal UDL As Integer) As String
        Dim bytes(Len(UD) \ 2) As Integer
        For i As Integer = 0 To Len(UD) \ 2 - 1
            bytes(i) = Convert.ToInt32(Mid(UD, i * 2 + 1, 2), 16)
        Next
        Dim s As String = ""
        Dim extended As Boolean = False
        For i As Integer = 0 To UDL - 1
            Dim bit As Integer = i * 7
            Dim code As Integer = ((bytes(bit \ 8) >> (bit Mod 8)) Or (bytes(bit \ 8 + 1) << (8 - bit Mod 8))) And &H7F
            If code = 27 Then
                extended = True
            Else
                s = s & Chr(cls7Bit.GetAinsiCodeFrom7BitCode(code, extended))
                extended = False
            End If
        Next
        Return s
    End Function

    Public Function DecodeUnicode(ByVal UD As String) As String
        Dim s As String = ""
        For i As Integer = 1 To Len(UD) - 3 Step 4
            s = s & ChrW(Convert.ToInt32(Mid(UD, i, 4), 16))
        Next
        Return s
    End Function
End Class

''' <summary>
''' A received message (SMS-DELIVER): service centre, sender, timestamp and user data.
''' </summary>
Public Class SMS_RECEIVED
    Inherits clsPDUDecode
    Public SrcAddressLength As Byte
    Public SrcAddressType As Byte
    Public SrcAddressValue As String
    Public TP_SCTS As Date

    Public Sub New(ByVal PDUCode As String)
        MyBase.New(PDUCode)
        Type = SMSType.SMS_RECEIVED
    End Sub

    Public Overrides Sub GetOrignalData(ByVal PDUCode As String)
        SCAddressLength = GetByte(PDUCode)
        SCAddressType = GetByte(PDUCode)
        SCAddressValue = GetAddress(GetString(PDUCode, (SCAddressLength - 1) * 2))
        FirstOctet = GetByte(PDUCode)
        SrcAddressLength = GetByte(PDUCode)
        SrcAddressType = GetByte(PDUCode)
        SrcAddressLength += SrcAddressLength Mod 2
        SrcAddressValue = GetAddress(GetString(PDUCode, SrcAddressLength))
        If SrcAddressType = &H91 Then SrcAddressValue = "+" & SrcAddressValue
        TP_PID = GetByte(PDUCode)
        TP_DCS = GetByte(PDUCode)
        TP_SCTS = GetDate(GetString(PDUCode, 14))
        TP_UDL = GetByte(PDUCode)
        TP_UD = PDUCode
    End Sub
End Class

''' <summary>
''' A message to send (SMS-SUBMIT), as clsPDUEncode builds it: destination, validity period, user data.
''' </summary>
Public Class SMS_SUBMIT
    Inherits clsPDUDecode
    Public TP_MR As Byte
    Public DesAddressLength As Byte
    Public DesAddressType As Byte
    Public DesAddressValue As String
    Public TP_VP As Byte

    Public Sub New(ByVal PDUCode As String)
        MyBase.New(PDUCode)
        Type = SMSType.SMS_SUBMIT
    End Sub

    Public Overrides Sub GetOrignalData(ByVal PDUCode As String)
        SCAddressLength = GetByte(PDUCode)
        If SCAddressLength > 0 Then
            SCAddressType = GetByte(PDUCode)
            SCAddressValue = GetAddress(GetString(PDUCode, (SCAddressLength - 1) * 2))
        End If
        FirstOctet = GetByte(PDUCode)
        TP_MR = GetByte(PDUCode)
        DesAddressLength = GetByte(PDUCode)
        DesAddressType = GetByte(PDUCode)
        DesAddressLength += DesAddressLength Mod 2
        DesAddressValue = GetAddress(GetString(PDUCode, DesAddressLength))
        TP_PID = GetByte(PDUCode)
        TP_DCS = GetByte(PDUCode)
        If (FirstOctet And &H18) = &H10 Then TP_VP = GetByte(PDUCode)
        If FirstOctet And 8 Then GetString(PDUCode, 14)
        TP_UDL = GetByte(PDUCode)
        TP_UD = PDUCode
    End Sub
End Class
