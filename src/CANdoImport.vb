Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' The structures and entries of the adapter's API DLL, CANdo.dll, as Form1 uses them. Every
''' entry returns 0 on success.
''' </summary>
Public Class CANdoImport

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TCANdoDevice
        Public HardwareType As Integer
        Public SerialNo As Integer
    End Structure

    ''' <summary>
    ''' The handle every call on an open adapter takes. No is the adapter's number, which CANdoGetPID takes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TCANdoUSB
        Public OpenFlag As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=20)> Public Description As String
        Public SerialNo As Integer
        Public No As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TCANdoStatus
        Public HardwareVersion As Byte
        Public SoftwareVersion As Byte
        Public Status As Byte
        Public BusState As Byte
        Public TimeStamp As UInt32
        Public NewFlag As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TCANdoCAN
        Public IDE As Byte
        Public ID As UInt32
        Public RTR As Byte
        Public DLC As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> Public Data() As Byte
        Public TimeStamp As UInt32
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure TCANdoCANBufferControl
        Public WriteIndex As Integer
        Public ReadIndex As Integer
        Public FullFlag As Integer
    End Structure

    ''' <summary>
    ''' NoOfDevices goes in as the array's capacity and comes back as the number found.
    ''' </summary>
    Public Declare Function CANdoGetDevices Lib "CANdo.dll" (<[In](), Out()> ByVal CANdoDevices() As TCANdoDevice, ByRef NoOfDevices As UInt32) As Integer
    Public Declare Function CANdoOpenDevice Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB, ByRef CANdoDevice As TCANdoDevice) As Integer
    Public Declare Function CANdoClose Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB) As Integer
    Public Declare Function CANdoSetBaudRate Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB, ByVal SJW As Byte, ByVal BRP As Byte, ByVal PHSEG1 As Byte, ByVal PHSEG2 As Byte, ByVal PROPSEG As Byte, ByVal SAM As Byte) As Integer
    Public Declare Function CANdoSetMode Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB, ByVal Mode As Byte) As Integer
    ''' <summary>
    ''' Two receive buffers: a mask and two filters for the first, a mask and four filters for the
    ''' second, each filter an IDE flag and an ID.
    ''' </summary>
    Public Declare Function CANdoSetFilters Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB, _
        ByVal Rx1Mask As UInt32, ByVal Rx1IDE1 As Byte, ByVal Rx1Filter1 As UInt32, ByVal Rx1IDE2 As Byte, ByVal Rx1Filter2 As UInt32, _
        ByVal Rx2Mask As UInt32, ByVal Rx2IDE1 As Byte, ByVal Rx2Filter1 As UInt32, ByVal Rx2IDE2 As Byte, ByVal Rx2Filter2 As UInt32, _
        ByVal Rx2IDE3 As Byte, ByVal Rx2Filter3 As UInt32, ByVal Rx2IDE4 As Byte, ByVal Rx2Filter4 As UInt32) As Integer
    Public Declare Function CANdoFlushBuffers Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB) As Integer
    Public Declare Function CANdoSetState Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB, ByVal State As Byte) As Integer
    Public Declare Function CANdoRequestStatus Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB) As Integer
    Public Declare Function CANdoRequestDateStatus Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB) As Integer
    Public Declare Function CANdoRequestBusLoadStatus Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB) As Integer
    Public Declare Function CANdoClearStatus Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB) As Integer
    ''' <summary>
    ''' Moves received frames into the ring at CANBufferPointer and hands on one pending reply in
    ''' CANdoStatus.
    ''' </summary>
    Public Declare Function CANdoReceive Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB, ByVal CANBufferPointer As IntPtr, ByRef CANdoStatus As TCANdoStatus) As Integer
    Public Declare Function CANdoTransmit Lib "CANdo.dll" (ByRef CANdoUSB As TCANdoUSB, ByVal IDExtended As Byte, ByVal ID As UInt32, ByVal RTR As Byte, ByVal DLC As Byte, ByVal Data() As Byte, ByVal BufferNo As Byte, ByVal RepeatTime As Byte) As Integer
    Public Declare Function CANdoGetPID Lib "CANdo.dll" (ByVal CANdoNo As Integer, ByVal PID As StringBuilder) As Integer
    Public Declare Function CANdoGetVersion Lib "CANdo.dll" (ByRef APIVersion As UInt32, ByRef USBVersion As UInt32, ByRef DriverVersion As UInt32) As Integer

End Class
