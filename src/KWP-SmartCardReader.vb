''' <summary>
''' The PC/SC calls of winscard.dll, declared with the Windows types (DWORD and LONG 32-bit, context
''' and card handles pointer-sized), and the APDU exchange with the card on the reader.
''' </summary>
Module ModWinsCard

    Public Const SCARD_S_SUCCESS As Integer = 0
    Public Const SCARD_SCOPE_USER As Integer = 0
    Public Const SCARD_SHARE_SHARED As Integer = 2
    Public Const SCARD_PROTOCOL_T0 As Integer = 1
    Public Const SCARD_PROTOCOL_T1 As Integer = 2
    Public Const SCARD_LEAVE_CARD As Integer = 0

    Public Declare Function SCardEstablishContext Lib "winscard.dll" (ByVal dwScope As Integer, ByVal pvReserved1 As IntPtr, ByVal pvReserved2 As IntPtr, ByRef phContext As IntPtr) As Integer
    Public Declare Function SCardReleaseContext Lib "winscard.dll" (ByVal hContext As IntPtr) As Integer
    Public Declare Function SCardListReaders Lib "winscard.dll" Alias "SCardListReadersA" (ByVal hContext As IntPtr, ByVal mszGroups As String, ByVal mszReaders() As Byte, ByRef pcchReaders As Integer) As Integer
    Public Declare Function SCardConnect Lib "winscard.dll" Alias "SCardConnectA" (ByVal hContext As IntPtr, ByVal szReaderName As String, ByVal dwShareMode As Integer, ByVal dwPrefProtocol As Integer, ByRef phCard As IntPtr, ByRef ActiveProtocol As Integer) As Integer
    Public Declare Function SCardDisconnect Lib "winscard.dll" (ByVal hCard As IntPtr, ByVal Disposition As Integer) As Integer
    Public Declare Function SCardTransmit Lib "winscard.dll" (ByVal hCard As IntPtr, ByRef pioSendRequest As SCARD_IO_REQUEST, ByRef SendBuff As Byte, ByVal SendBuffLen As Integer, ByRef pioRecvRequest As SCARD_IO_REQUEST, ByRef RecvBuff As Byte, ByRef RecvBuffLen As Integer) As Integer

    ''' <summary>
    ''' Sends the command of Apdu (with bP3 bytes of Data when ForSend); the answer fills Apdu.Data,
    ''' its length DataLength, and its status words Apdu.SW.
    ''' </summary>
    Public Function TransmitAPDU(hCard As IntPtr, Protocol As Integer, ByRef Apdu As APDURec, ByRef DataLength As Integer) As Integer
        ' The five header bytes are CLA, INS, P1, P2 and P3. When ForSend is set, P3 is also the
        ' count of Data bytes appended, so bP3 = 4 sends 9 bytes.
        Dim SendLength As Integer = If(Apdu.ForSend, 5 + Apdu.bP3, 5)
        Dim SendBuff(SendLength - 1) As Byte
        SendBuff(0) = Apdu.bCLA
        SendBuff(1) = Apdu.bINS
        SendBuff(2) = Apdu.bP1
        SendBuff(3) = Apdu.bP2
        SendBuff(4) = Apdu.bP3
        If Apdu.ForSend Then Array.Copy(Apdu.Data, 0, SendBuff, 5, Apdu.bP3)
        Dim SendRequest, RecvRequest As SCARD_IO_REQUEST
        SendRequest.dwProtocol = Protocol
        ' This is 8 bytes, the size of the two 32-bit fields of the Windows SCARD_IO_REQUEST
        ' header.
        SendRequest.cbPciLength = 8
        RecvRequest = SendRequest
        ' The buffer holds 258 bytes: up to 256 data bytes plus the two status bytes.
        Dim RecvBuff(257) As Byte
        Dim RecvLength As Integer = RecvBuff.Length
        ' The first elements are passed ByRef so winscard gets each buffer's address. RecvLength
        ' goes in as the capacity and comes back as the count received.
        Dim Result As Integer = SCardTransmit(hCard, SendRequest, SendBuff(0), SendLength, RecvRequest, RecvBuff(0), RecvLength)
        ' On failure, or an answer too short for status words, Apdu and DataLength are left as
        ' they were.
        If Result <> SCARD_S_SUCCESS Or RecvLength < 2 Then Return Result
        DataLength = RecvLength - 2
        ' Data and SW are reallocated on every good answer. SW has three slots, and only the first
        ' two are written.
        ReDim Apdu.Data(255)
        ReDim Apdu.SW(2)
        Array.Copy(RecvBuff, Apdu.Data, DataLength)
        ' The status words are the last two bytes received. For example, RecvLength 9 gives
        ' DataLength 7 and SW from bytes 7 and 8.
        Apdu.SW(0) = RecvBuff(DataLength)
        Apdu.SW(1) = RecvBuff(DataLength + 1)
        Return Result
    End Function

    ''' <summary>
    ''' The UID (GET UID: FF CA 00 00 00) of the card on the first reader as hex text, or "" when no
    ''' card is there.
    ''' </summary>
    Public Function ReadCardUID() As String
        Dim hContext, hCard As IntPtr
        Dim Size, Protocol, DataLength As Integer
        ' The outer Finally releases the context only once it exists, so this early return skips
        ' it.
        If SCardEstablishContext(SCARD_SCOPE_USER, IntPtr.Zero, IntPtr.Zero, hContext) <> SCARD_S_SUCCESS Then Return ""
        Try
            ' With no buffer, the first call only reports the size needed, and the second call
            ' fills the buffer.
            If SCardListReaders(hContext, "", Nothing, Size) <> SCARD_S_SUCCESS Then Return ""
            Dim Readers(Size - 1) As Byte
            If SCardListReaders(hContext, "", Readers, Size) <> SCARD_S_SUCCESS Then Return ""
            ' The reply is a list of names separated by null characters, and only the first reader
            ' is used.
            Dim ReaderName As String = Text.Encoding.ASCII.GetString(Readers).Split(Chr(0))(0)
            ' Protocol receives whichever of T0 or T1 the card settles on, and TransmitAPDU writes
            ' it into the request header.
            If SCardConnect(hContext, ReaderName, SCARD_SHARE_SHARED, SCARD_PROTOCOL_T0 Or SCARD_PROTOCOL_T1, hCard, Protocol) <> SCARD_S_SUCCESS Then Return ""
            Try
                ' P1, P2 and P3 default to 0 and ForSend to False, so exactly FF CA 00 00 00 is
                ' sent.
                Dim Apdu As New APDURec With {.bCLA = &HFF, .bINS = &HCA}
                ' Only SW1 = 90 is checked, and SW2 is ignored.
                If TransmitAPDU(hCard, Protocol, Apdu, DataLength) <> SCARD_S_SUCCESS OrElse Apdu.SW(0) <> &H90 Then Return ""
                ' BitConverter joins bytes with dashes. Removing them leaves two hex digits per
                ' byte.
                Return BitConverter.ToString(Apdu.Data, 0, DataLength).Replace("-", "")
            Finally
                SCardDisconnect(hCard, SCARD_LEAVE_CARD)
            End Try
        Finally
            SCardReleaseContext(hContext)
        End Try
    End Function

End Module
