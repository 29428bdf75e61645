''' <summary>
''' Declares the native entry points of FTD2XX.DLL, the status and flag constants they use,
''' module-wide fields for a handle and results, and a routine that turns a status code into
''' readable text. Calls go straight to the DLL: FT_Open or FT_OpenEx writes back a handle, which is
''' then passed first to the read, write, configuration and status functions, and FT_Close ends its
''' use. Every declared function returns an Integer status that can be compared with FT_OK or handed
''' to FT_Error_Report. FT_GetNumDevices and FT_WriteByte are aliases that bind existing native
''' functions with other argument types.
''' </summary>
Module Module1
    'impor section for the relevant DLL's
    'entry points into the DLL's
    Declare Function FT_ListDevices Lib "FTD2XX.DLL" (ByVal arg1 As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef arg2 As String, ByVal dwFlags As Integer) As Integer
    ''' <summary>
    ''' Binds the same native FT_ListDevices entry but takes arg1 ByRef as an Integer, so the DLL
    ''' writes a number into the caller's variable instead of text; with FT_LIST_BY_NUMBER_ONLY in
    ''' dwFlags that number is the count of attached devices.
    ''' </summary>
    Declare Function FT_GetNumDevices Lib "FTD2XX.DLL" Alias "FT_ListDevices" (ByRef arg1 As Integer, ByRef arg2 As String, ByVal dwFlags As Integer) As Integer
    ''' <summary>
    ''' Opens a device by its zero-based index and writes the new handle into lngHandle; the result
    ''' is a status such as FT_OK or FT_DEVICE_NOT_FOUND.
    ''' </summary>
    Declare Function FT_Open Lib "FTD2XX.DLL" (ByVal intDeviceNumber As Short, ByRef lngHandle As Integer) As Integer
    ''' <summary>
    ''' Opens by name instead of index: arg1 holds a serial number or description, and arg2 says
    ''' which one, using FT_OPEN_BY_SERIAL_NUMBER or FT_OPEN_BY_DESCRIPTION.
    ''' </summary>
    Declare Function FT_OpenEx Lib "FTD2XX.DLL" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef arg1 As String, ByVal arg2 As Integer, ByRef lngHandle As Integer) As Integer
    Declare Function FT_Close Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    ''' <summary>
    ''' VBByRefStr passes the string as a writable character buffer, so the caller should size it to
    ''' at least lngBufferSize characters first; lngBytesReturned tells how many were filled, which
    ''' can be fewer once the read timeout set by FT_SetTimeouts runs out.
    ''' </summary>
    Declare Function FT_Read Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszBuffer As String, ByVal lngBufferSize As Integer, ByRef lngBytesReturned As Integer) As Integer
    Declare Function FT_Write Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszBuffer As String, ByVal lngBufferSize As Integer, ByRef lngBytesWritten As Integer) As Integer
    ''' <summary>
    ''' Second binding of FT_Write that passes the address of one Integer as the buffer; with
    ''' lngBufferSize 1 only the low byte goes out, so a value of &amp;H141 sends the single byte
    ''' &amp;H41.
    ''' </summary>
    Declare Function FT_WriteByte Lib "FTD2XX.DLL" Alias "FT_Write" (ByVal lngHandle As Integer, ByRef lpszBuffer As Integer, ByVal lngBufferSize As Integer, ByRef lngBytesWritten As Integer) As Integer
    Declare Function FT_SetBaudRate Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngBaudRate As Integer) As Integer
    Declare Function FT_SetDataCharacteristics Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal byWordLength As Byte, ByVal byStopBits As Byte, ByVal byParity As Byte) As Integer
    Declare Function FT_SetFlowControl Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal intFlowControl As Short, ByVal byXonChar As Byte, ByVal byXoffChar As Byte) As Integer
    Declare Function FT_SetDtr Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_ClrDtr Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_SetRts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_ClrRts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_GetModemStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngModemStatus As Integer) As Integer
    Declare Function FT_SetChars Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal byEventChar As Byte, ByVal byEventCharEnabled As Byte, ByVal byErrorChar As Byte, ByVal byErrorCharEnabled As Byte) As Integer
    Declare Function FT_Purge Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngMask As Integer) As Integer
    Declare Function FT_SetTimeouts Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal lngReadTimeout As Integer, ByVal lngWriteTimeout As Integer) As Integer
    Declare Function FT_GetQueueStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngRxBytes As Integer) As Integer
    Declare Function FT_SetBreakOn Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_SetBreakOff Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_GetStatus Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef lngRxBytes As Integer, ByRef lngTxBytes As Integer, ByRef lngEventsDWord As Integer) As Integer
    Declare Function FT_SetEventNotification Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal dwEventMask As Integer, ByVal pVoid As Integer) As Integer
    Declare Function FT_ResetDevice Lib "FTD2XX.DLL" (ByVal lngHandle As Integer) As Integer
    Declare Function FT_GetBitMode Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByRef intData As Integer) As Integer
    Declare Function FT_SetBitMode Lib "FTD2XX.DLL" (ByVal lngHandle As Integer, ByVal intMask As Byte, ByVal intMode As Byte) As Integer
    Declare Function FT_SetLatencyTimer Lib "FTD2XX.DLL" (ByVal Handle As Integer, ByVal pucTimer As Byte) As Integer
    Declare Function FT_GetLatencyTimer Lib "FTD2XX.DLL" (ByVal Handle As Integer, ByRef ucTimer As Integer) As Integer

    'enumerator section for the flag and function exit codes
    Public Const FT_OK As Short = 0
    ''' <summary>
    ''' Codes 1 to 18 are the ones FT_Error_Report turns into text; the declared functions return
    ''' them, or FT_OK, as their Integer result.
    ''' </summary>
    Public Const FT_INVALID_HANDLE As Short = 1
    Public Const FT_DEVICE_NOT_FOUND As Short = 2
    Public Const FT_DEVICE_NOT_OPENED As Short = 3
    Public Const FT_IO_ERROR As Short = 4
    Public Const FT_INSUFFICIENT_RESOURCES As Short = 5
    Public Const FT_INVALID_PARAMETER As Short = 6
    Public Const FT_INVALID_BAUD_RATE As Short = 7
    Public Const FT_DEVICE_NOT_OPENED_FOR_ERASE As Short = 8
    Public Const FT_DEVICE_NOT_OPENED_FOR_WRITE As Short = 9
    Public Const FT_FAILED_TO_WRITE_DEVICE As Short = 10
    Public Const FT_EEPROM_READ_FAILED As Short = 11
    Public Const FT_EEPROM_WRITE_FAILED As Short = 12
    Public Const FT_EEPROM_ERASE_FAILED As Short = 13
    Public Const FT_EEPROM_NOT_PRESENT As Short = 14
    Public Const FT_EEPROM_NOT_PROGRAMMED As Short = 15
    Public Const FT_INVALID_ARGS As Short = 16
    Public Const FT_NOT_SUPPORTED As Short = 17
    Public Const FT_OTHER_ERROR As Short = 18

    ''' <summary>
    ''' Values for the second argument of FT_OpenEx, telling it how to read arg1.
    ''' </summary>
    Public Const FT_OPEN_BY_SERIAL_NUMBER As Short = 1
    Public Const FT_OPEN_BY_DESCRIPTION As Short = 2

    ''' <summary>
    ''' Flags for dwFlags of FT_ListDevices; as an Integer, &amp;H80000000 is -2147483648, the value
    ''' with only the top bit set, so the flag keeps its bit pattern when passed ByVal.
    ''' </summary>
    Public Const FT_LIST_BY_NUMBER_ONLY As Integer = &H80000000
    Public Const FT_LIST_BY_INDEX As Integer = &H40000000
    Public Const FT_LIST_ALL As Integer = &H20000000

    Public Const FT_In_Buffer_Size As Short = 1024
    Public Const FT_Out_Buffer_Size As Short = 1024

    ''' <summary>
    ''' Public module fields that any code in the program can read or overwrite; nothing in this
    ''' module sets them, and lngHandle and FT_HANDLE use the Integer handle type of the
    ''' declarations above.
    ''' </summary>
    Public FT_IO_Status As Integer
    Public FT_Result As Integer
    Public FT_Device_Count As Integer

    Public FT_Device_String As String
    Public lngHandle As Integer
    Public FT_HANDLE As Integer

    'procedure to convert the hex FT error status codes to a string report
    Sub FT_Error_Report(ByRef ErrStr As String, ByRef PortStatus As Integer)

        ' a is ErrStr plus the text for the code, e.g. "Open" with status 2 gives "Open - Device
        ' Not Found"; it is handed back through ErrStr.
        Dim a As String
        ' FT_OK and any code outside 1 to 18 match no Case, so a stays Nothing and ErrStr
        ' comes back Nothing.
        Select Case PortStatus
            ' Each Case compares against a named constant, so status 10 matches
            ' FT_FAILED_TO_WRITE_DEVICE and gives ErrStr followed by " - Failed to write Device".
            Case FT_INVALID_HANDLE
                a = ErrStr + " - Invalid Handle"
            Case FT_DEVICE_NOT_FOUND
                a = ErrStr + " - Device Not Found"
            Case FT_DEVICE_NOT_OPENED
                a = ErrStr + " - Device Not Opened"
            Case FT_IO_ERROR
                a = ErrStr + " - General IO Error"
            Case FT_INSUFFICIENT_RESOURCES
                a = ErrStr + " - Insufficient Resources"
            Case FT_INVALID_PARAMETER
                a = ErrStr + " - Invalid Parameter"
            Case FT_INVALID_BAUD_RATE
                a = ErrStr + " - Invalid Baud Rate"
            Case FT_DEVICE_NOT_OPENED_FOR_ERASE
                a = ErrStr + " - Device not opened for Erase"
            Case FT_DEVICE_NOT_OPENED_FOR_WRITE
                a = ErrStr + " - Device not opened for Write"
            Case FT_FAILED_TO_WRITE_DEVICE
                a = ErrStr + " - Failed to write Device"
            Case FT_EEPROM_READ_FAILED
                a = ErrStr + " - EEPROM read failed"
            Case FT_EEPROM_WRITE_FAILED
                a = ErrStr + " - EEPROM write failed"
            Case FT_EEPROM_ERASE_FAILED
                a = ErrStr + " - EEPROM erase failed"
            Case FT_EEPROM_NOT_PRESENT
                a = ErrStr + " - EEPROM not present"
            Case FT_EEPROM_NOT_PROGRAMMED
                a = ErrStr + " - EEPROM not programmed"
            Case FT_INVALID_ARGS
                a = ErrStr + " - Invalid Arguments"
            Case FT_NOT_SUPPORTED
                a = ErrStr + " - not supported"
            Case FT_OTHER_ERROR
                a = ErrStr + " - other error"
        End Select
        ' Because ErrStr is ByRef, this replaces the caller's text with the combined message;
        ' PortStatus is ByRef too but is only read, so the caller's status stays unchanged.
        ErrStr = a

    End Sub

End Module
