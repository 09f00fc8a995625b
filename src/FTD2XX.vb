''' <summary>
''' Wraps the D2XX driver in FTD2XX.DLL for the rest of the program and keeps the module-level state
''' that callers share between calls. Several declarations bind one native entry point under
''' different names: FT_ListDevices serves both as a count and as a per-index query, and FT_Write
''' and FT_Read take strings as byte buffers. A handle filled by FT_OpenBySerialNumber is passed to
''' every later call until FT_Close.
''' </summary>
Module FTD2XX

    ' Shared state of the open device and the last call.
    Public FT_Status As Integer
    ''' <summary>
    ''' Filled by reference by FT_OpenBySerialNumber and passed to each other call that takes a
    ''' handle.
    ''' </summary>
    Public FT_Handle As IntPtr
    Public FT_Serial_Number As String = ""
    Public FT_Description As String
    ''' <summary>
    ''' Filled by FT_GetQueueStatus with the count of received bytes waiting to be read.
    ''' </summary>
    Public FT_RxQ_Bytes As Integer

    ' D2XX values.
    Public Const FT_OK As Integer = 0
    ''' <summary>
    ''' These match the Byte parameters of FT_SetDataCharacteristics and together give 8 data bits,
    ''' one stop bit and no parity.
    ''' </summary>
    Public Const FT_BITS_8 As Byte = 8
    Public Const FT_STOP_BITS_1 As Byte = 0
    Public Const FT_PARITY_NONE As Byte = 0
    ''' <summary>
    ''' Short to match the intFlowControl parameter of FT_SetFlowControl.
    ''' </summary>
    Public Const FT_FLOW_NONE As Short = 0

    ' FT_ListDevices with the count flag (&H80000000) or with a list-by-index flag and a field.
    Public Declare Function FT_GetNumberOfDevices Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByRef lngNumDevices As Integer, ByVal lpszBuffer As String, ByVal lngFlags As Integer) As Integer
    ''' <summary>
    ''' The index goes by value where FT_GetNumberOfDevices passes its count by reference, so one
    ''' native function serves both calls.
    ''' </summary>
    Public Declare Function FT_GetDeviceString Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByVal lngDeviceIndex As IntPtr, ByVal lpszBuffer As String, ByVal lngFlags As Integer) As Integer

    Public Declare Function FT_OpenBySerialNumber Lib "FTD2XX.DLL" Alias "FT_OpenEx" (ByVal SerialNumber As String, ByVal lngFlags As Integer, ByRef lngHandle As IntPtr) As Integer
    Public Declare Function FT_Close Lib "FTD2XX.DLL" (ByVal lngHandle As IntPtr) As Integer
    Public Declare Function FT_ResetDevice Lib "FTD2XX.DLL" (ByVal lngHandle As IntPtr) As Integer
    Public Declare Function FT_Purge Lib "FTD2XX.DLL" (ByVal lngHandle As IntPtr, ByVal lngMask As Integer) As Integer
    Public Declare Function FT_SetBaudRate Lib "FTD2XX.DLL" (ByVal lngHandle As IntPtr, ByVal lngBaudRate As Integer) As Integer
    Public Declare Function FT_SetDataCharacteristics Lib "FTD2XX.DLL" (ByVal lngHandle As IntPtr, ByVal byWordLength As Byte, ByVal byStopBits As Byte, ByVal byParity As Byte) As Integer
    Public Declare Function FT_SetFlowControl Lib "FTD2XX.DLL" (ByVal lngHandle As IntPtr, ByVal intFlowControl As Short, ByVal byXonChar As Byte, ByVal byXoffChar As Byte) As Integer
    Public Declare Function FT_Write_String Lib "FTD2XX.DLL" Alias "FT_Write" (ByVal lngHandle As IntPtr, ByVal lpszBuffer As String, ByVal lngBufferSize As Integer, ByRef lngBytesWritten As Integer) As Integer
    Public Declare Function FT_GetQueueStatus Lib "FTD2XX.DLL" (ByVal lngHandle As IntPtr, ByRef lngRxBytes As Integer) As Integer
    ''' <summary>
    ''' The string is passed as the receive buffer, and lngBytesReturned tells how many of its bytes
    ''' were filled.
    ''' </summary>
    Public Declare Function FT_Read_String Lib "FTD2XX.DLL" Alias "FT_Read" (ByVal lngHandle As IntPtr, ByVal lpszBuffer As String, ByVal lngBufferSize As Integer, ByRef lngBytesReturned As Integer) As Integer

    ' Waits the given milliseconds.
    Public Sub Sleep(ByVal dwMilliseconds As Integer)
        ' Blocks the calling thread for the whole wait.
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Module
