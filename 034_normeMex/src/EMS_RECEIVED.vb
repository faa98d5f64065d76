''' <summary>
''' Decodes a received PDU hex string that carries a user data header. Fields are read in PDU order:
''' the service centre and originating addresses, protocol and coding bytes, and the 7-octet
''' timestamp. Then the header length is read, GetIE splits that many header octets into information
''' elements, and what remains becomes TP_UD.
''' </summary>
Public Class EMS_RECEIVED
    Inherits SMS_RECEIVED
    Structure InfoElem
        Dim Identifier As Byte
        Dim Length As Byte
        Dim Data As String
    End Structure
    Public TP_UDHL As Byte
    Public IE() As InfoElem
    Public Sub New(ByVal PDUCode As String)
        MyBase.New(PDUCode)
    End Sub
    Public Overrides Sub GetOrignalData(ByVal PDUCode As String)
        Try
            SCAddressLength = clsPDUDecode.GetByte(PDUCode)
            SCAddressType = clsPDUDecode.GetByte(PDUCode)
            ' The length counts octets including the type byte already read, so (length - 1) * 2
            ' hex characters remain; 7 gives 12.
            SCAddressValue = clsPDUDecode.GetAddress(clsPDUDecode.GetString(PDUCode, (SCAddressLength - 1) * 2))
            FirstOctet = clsPDUDecode.GetByte(PDUCode)
            SrcAddressLength = clsPDUDecode.GetByte(PDUCode)
            SrcAddressType = clsPDUDecode.GetByte(PDUCode)
            ' An odd digit count is rounded up because digits are packed two per octet, so 11
            ' digits occupy 12 hex characters.
            SrcAddressLength += SrcAddressLength Mod 2
            SrcAddressValue = clsPDUDecode.GetAddress(clsPDUDecode.GetString(PDUCode, SrcAddressLength))
            TP_PID = clsPDUDecode.GetByte(PDUCode)
            TP_DCS = clsPDUDecode.GetByte(PDUCode)
            TP_SCTS = clsPDUDecode.GetDate(clsPDUDecode.GetString(PDUCode, 14))
            TP_UDL = clsPDUDecode.GetByte(PDUCode)
            TP_UDHL = clsPDUDecode.GetByte(PDUCode)
            IE = GetIE(clsPDUDecode.GetString(PDUCode, TP_UDHL * 2))
            ' CInt keeps the subtraction out of Byte arithmetic; TP_UDL includes the length octet
            ' and header, so UDL 40 with UDHL 5 leaves 34 octets.
            TP_UD = clsPDUDecode.GetString(PDUCode, (CInt(TP_UDL) - TP_UDHL - 1) * 2)
        Catch
            Throw
        End Try
    End Sub
    Public Shared Function GetIE(ByVal IECode As String) As InfoElem()
        Dim IEs() As InfoElem
        Try
            Dim ii As Integer
            Dim TempIECode As String = IECode
            ii = 0
            ' Each pass reads identifier, length, then length octets of data, growing the array by
            ' one; an empty header returns Nothing.
            While IECode <> ""
                ReDim Preserve IEs(ii)
                With IEs(ii)
                    .Identifier = clsPDUDecode.GetByte(IECode)
                    .Length = clsPDUDecode.GetByte(IECode)
                    .Data = clsPDUDecode.GetString(IECode, .Length * 2)
                End With
                ii += 1
            End While
            GetIE = IEs
        Catch
            Throw
        End Try
    End Function
End Class
