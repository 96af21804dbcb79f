Structure SCARD_IO_REQUEST
    Dim dwProtocol As Integer   ' Protocol in use
    Dim cbPciLength As Integer  ' Length of this structure

End Structure
Structure SCARD_READERSTATE
    Private RdrName As String       ' Reader name
    Private UserData As Long        ' Not used by smart card service
    Private RdrCurrState As Long    ' Current state of reader at time of
    ' last call to GetStatusChange
    Private RdrEventState As Long   ' Reader state after state change
    Private ATRLength As Long       ' Number of bytes in returned ATR
    Private ATRValue() As Byte      ' ATR bytes
End Structure
Structure APDURec

    Public ForSend As Boolean
    Public bCLA As Byte
    Public bINS As Byte
    Public bP1 As Byte
    Public bP2 As Byte
    Public bP3 As Byte
    ''' <summary>
    ''' When marshalled, Data is a fixed 256-byte inline block; a new APDURec leaves it Nothing, so
    ''' allocate it before use.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=256)>
    Public Data() As Byte
    ''' <summary>
    ''' SW is likewise marshalled as a fixed 3-byte inline block.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
    Public SW() As Byte

End Structure
