Imports System.Runtime.InteropServices

''' <summary>
''' The basic information block NtQueryInformationProcess fills for information class 0.
''' </summary>
<StructLayout(LayoutKind.Sequential)>
Public Structure ProcessBasicInfo
    Public ExitStatus As IntPtr
    Public PebBaseAddress As IntPtr
    Public AffinityMask As IntPtr
    Public BasePriority As IntPtr
    Public UniqueProcessId As IntPtr
    Public InheritedFromUniqueProcessId As IntPtr

    Public Function Size() As Integer
        Return Marshal.SizeOf(Me)
    End Function
End Structure

''' <summary>
''' The callback SetConsoleCtrlHandler registers.
''' </summary>
Public Delegate Function ConsoleCtrlHandler(ctrlType As CtrlTypes) As Boolean

''' <summary>
''' The console control events GenerateConsoleCtrlEvent sends.
''' </summary>
Public Enum CtrlTypes As UInteger
    CTRL_C_EVENT = 0
    CTRL_BREAK_EVENT = 1
End Enum
