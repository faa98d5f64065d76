''' <summary>
''' Decodes an outgoing SMS-SUBMIT PDU whose user data starts with a header length. The message
''' reference and destination address are read before the validity period. The size of the validity
''' period depends on the first octet.
''' </summary>
Public Class EMS_SUBMIT
    Inherits SMS_SUBMIT
    Public TP_UDHL As Byte
    Public IE() As EMS_RECEIVED.InfoElem
    Public Sub New(ByVal PDUCode As String)
        MyBase.New(PDUCode)
        Type = clsPDUDecode.SMSType.EMS_SUBMIT
    End Sub
    Public Overrides Sub GetOrignalData(ByVal PDUCode As String)
        Try
            SCAddressLength = clsPDUDecode.GetByte(PDUCode)
            SCAddressType = clsPDUDecode.GetByte(PDUCode)
            SCAddressValue = clsPDUDecode.GetAddress(clsPDUDecode.GetString(PDUCode, (SCAddressLength - 1) * 2))
            FirstOctet = clsPDUDecode.GetByte(PDUCode)
            TP_MR = clsPDUDecode.GetByte(PDUCode)
            DesAddressLength = clsPDUDecode.GetByte(PDUCode)
            DesAddressType = clsPDUDecode.GetByte(PDUCode)
            DesAddressLength += DesAddressLength Mod 2
            DesAddressValue = clsPDUDecode.GetAddress(clsPDUDecode.GetString(PDUCode, DesAddressLength))
            TP_PID = clsPDUDecode.GetByte(PDUCode)
            TP_DCS = clsPDUDecode.GetByte(PDUCode)
            ' Bits 3–4 of the first octet select the validity-period format: 2 means one octet, 1
            ' or 3 mean seven octets (14 hex characters, skipped), and 0 means none.
            Select Case (FirstOctet >> 3) And 3
                Case 2
                    TP_VP = clsPDUDecode.GetByte(PDUCode)
                Case 1, 3
                    clsPDUDecode.GetString(PDUCode, 14)
            End Select
            TP_UDL = clsPDUDecode.GetByte(PDUCode)
            TP_UDHL = clsPDUDecode.GetByte(PDUCode)
            ' The rest of the user data is read as TP_UDL - 1 octets, which is two hex characters each.
            TP_UD = clsPDUDecode.GetString(PDUCode, (TP_UDL - 1) * 2)
        Catch

        End Try
    End Sub
End Class
