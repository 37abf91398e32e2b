' Declares the TUSBSIN.DLL entry points Form1 uses to open and close a device by ID and read two
' input bytes.
Option Explicit On 

Module TUSB_S02IN

    Public Declare Function Tusbs02in_Device_Open Lib "TUSBSIN.DLL" (ByVal id As Short) As Short
    Public Declare Sub Tusbs02in_Device_Close Lib "TUSBSIN.DLL" (ByVal id As Short)
    Public Declare Function Tusbs02in_Read Lib "TUSBSIN.DLL" (ByVal id As Short, ByRef in1 As Byte, ByRef in2 As Byte) As Short
End Module
