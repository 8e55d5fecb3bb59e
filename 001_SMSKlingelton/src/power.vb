Imports System.Runtime.InteropServices

Module power


    ''' <summary>
    ''' D0 to D4 take the values 0 to 4 and PwrDeviceMaximum is 5, matching the DeviceState values
    ''' of SetDevicePower.
    ''' </summary>
    Public Enum PowerState
        PwrDeviceUnspecified = (-1)
        D0
        D1
        D2
        D3
        D4
        PwrDeviceMaximum
    End Enum


    <Runtime.InteropServices.DllImport("Coredll", CharSet:=CharSet.Ansi, EntryPoint:="SetSystemPowerState", ExactSpelling:=True, SetLastError:=True)> _
    Public Function SetSystemPowerState(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef psState As String, ByVal StateFlags As Integer, ByVal Options As Integer) As Integer
    End Function

    <DllImport("coredll.dll", CharSet:=CharSet.Ansi, EntryPoint:="SetDevicePower", ExactSpelling:=True, SetLastError:=True)> _
    Public Function SetDevicePower(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef pvDevice As String, _
  ByVal dwDeviceFlags As Integer, ByVal DeviceState As Integer) As Int32
    End Function
    Public Const POWER_NAME As Integer = &H1
    Public Const POWER_STATE_ON As Integer = &H10000
    Public Const POWER_STATE_OFF As Integer = &H20000
    Public Const POWER_STATE_SUSPEND As Integer = &H200000
    Public Const POWER_FORCE As Integer = &H1000

    Public Sub displayON()
        Dim bstate As String = ""
        ' The state name is empty, so the power state comes from the flags alone. POWER_FORCE
        ' makes the change without asking running applications.
        SetSystemPowerState(bstate, POWER_STATE_ON, POWER_FORCE)
    End Sub

    Public Sub displayOFF()
        ' The wait comes before the power-off call, so the display stays on for that time.
        cerun402.Sleep(15000)
        Dim bstate As String = Nothing
        SetSystemPowerState(bstate, POWER_STATE_OFF, POWER_FORCE)
    End Sub
End Module
