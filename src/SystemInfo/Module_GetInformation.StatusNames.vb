' Translates numeric status and type codes into short English display strings, one lookup function
' per kind of code. Each function is a single Select Case that returns on the first matching value
' and falls back to "Unknown" for anything not listed. None of them keeps state or depends on
' another, so they can be called in any order and any number of times. Being Private, they are
' reachable only from code inside the GetHardwareInfo class.
Namespace SystemInfo
Partial Module Module_GetInformation
    Partial Public Class GetHardwareInfo
        ''' <summary>
        ''' Matches the code as text rather than as a number, so only the exact strings "0" through
        ''' "31" hit a case; "05", " 5" or "5.0" fall through to "Unknown". A Nothing argument
        ''' compares equal to an empty string in Visual Basic, so it also ends up as "Unknown"
        ''' instead of throwing.
        ''' </summary>
        Private Function GetDeviceErrorCode(ByVal ErrorCode As String) As String
            Select Case ErrorCode
                Case "0"
                    Return "Device is working properly."
                Case "1"
                    Return "Device is not configured correctly."
                Case "2"
                    Return "Windows cannot load the driver for this device."
                Case "3"
                    Return "Driver for this device might be corrupted, or the system may be low on memory or other resources."
                Case "4"
                    Return "Device is not working properly.One of its drivers or the registry might be corrupted."
                Case "5"
                    Return "Driver for the device requires a resource that Windows cannot manage."
                Case "6"
                    Return "Boot configuration for the device conflicts with other devices."
                Case "7"
                    Return "Cannot filter."
                Case "8"
                    Return "Driver loader for the device is missing."
                Case "9"
                    Return "Device is not working properly.The controlling firmware is incorrectly reporting the resources for the device."
                Case "10"
                    Return "Device cannot start."
                Case "11"
                    Return "Device failed."
                Case "12"
                    Return "Device cannot find enough free resources to use.If you want to use this device, you will need to disable one of the other devices on this system."
                Case "13"
                    Return "Windows cannot verify the device's resources."
                Case "14"
                    Return "Device cannot work properly until the computer is restarted."
                Case "15"
                    Return "Device is not working properly due to a possible re-enumeration problem."
                Case "16"
                    Return "Windows cannot identify all of the resources that the device uses."
                Case "17"
                    Return "Device is requesting an unknown resource type."
                Case "18"
                    Return "Device drivers must be reinstalled."
                Case "19"
                    Return "Failure using the VxD loader."
                Case "20"
                    Return "Registry might be corrupted."
                Case "21"
                    Return "System failure.If changing the device driver is ineffective, see the hardware documentation.Windows is removing the device."
                Case "22"
                    Return "Device is disabled."
                Case "23"
                    Return "System failure.If changing the device driver is ineffective, see the hardware documentation."
                Case "24"
                    Return "Device is not present, not working properly, or does not have all of its drivers installed."
                Case "25"
                    Return "Windows is still setting up the device."
                ' Codes 25 and 26 return identical text, so the caller cannot tell these two codes
                ' apart from the result alone.
                Case "26"
                    Return "Windows is still setting up the device."
                Case "27"
                    Return "Device does not have valid log configuration."
                Case "28"
                    Return "Device drivers are not installed."
                Case "29"
                    Return "Device is disabled.The device firmware did not provide the required resources."
                Case "30"
                    Return "Device is using an IRQ resource that another device is using."
                Case "31"
                    Return "Device is not working properly.Windows cannot load the required device drivers."
                ' Catches every string outside "0" to "31", including negative numbers and an
                ' empty string.
                Case Else
                    Return "Unknown"
            End Select
        End Function

        ''' <summary>
        ''' Known values run from 1 to 24. Code 2 and every unlisted value, such as 0 or 25, both
        ''' return "Unknown", so the string alone cannot show whether a value was reported as
        ''' unknown or was simply not in the table.
        ''' </summary>
        Private Function GetChassisTypes(ByVal ChassisTypesValue As UInt16) As String
            Select Case ChassisTypesValue
                Case 1
                    Return "Other"
                Case 2
                    Return "Unknown"
                Case 3
                    Return "Desktop"
                Case 4
                    Return "Low Profile Desktop"
                Case 5
                    Return "Pizza Box"
                Case 6
                    Return "Mini Tower"
                Case 7
                    Return "Tower"
                Case 8
                    Return "Portable"
                Case 9
                    Return "Laptop"
                Case 10
                    Return "Notebook"
                Case 11
                    Return "Hand Held"
                Case 12
                    Return "Docking Station"
                Case 13
                    Return "All in One"
                Case 14
                    Return "Sub Notebook"
                Case 15
                    Return "Space-Saving"
                Case 16
                    Return "Lunch Box"
                Case 17
                    Return "Main System Chassis"
                Case 18
                    Return "Expansion Chassis"
                Case 19
                    Return "SubChassis"
                Case 20
                    Return "Bus Expansion Chassis"
                Case 21
                    Return "Peripheral Chassis"
                Case 22
                    Return "Storage Chassis"
                Case 23
                    Return "Rack Mount Chassis"
                Case 24
                    Return "Sealed-Case PC"
                ' Covers 0 and every value from 25 up to the UInt16 maximum of 65535.
                Case Else
                    Return "Unknown"
            End Select
        End Function

        ''' <summary>
        ''' Values 1 to 5 are mapped. As with the chassis lookup, code 2 and unlisted values such as
        ''' 0 or 6 all produce "Unknown".
        ''' </summary>
        Private Function GetSecurityStatus(ByVal SecurityStatusValue As UInt16) As String
            Select Case SecurityStatusValue
                Case 1
                    Return "Other"
                Case 2
                    Return "Unknown"
                Case 3
                    Return "None"
                Case 4
                    Return "External Interface Locked Out"
                Case 5
                    Return "External Interface Enabled"
                Case Else
                    Return "Unknown"
            End Select
        End Function

        ''' <summary>
        ''' Takes a Byte, so only 0 to 255 can arrive here. A caller holding a wider integer must
        ''' narrow it first, and a value above 255 fails during that conversion rather than reaching
        ''' Case Else. Unlike the other lookups, 0 is a real entry here, "Hardware not present".
        ''' </summary>
        Private Function GetNetworkStatus(ByVal Number As Byte) As String
            Select Case Number
                Case 0
                    Return "Hardware not present"
                ' This text differs from the plain "Unknown" fallback, so code 1 can still be told
                ' apart from an unmapped value.
                Case 1
                    Return "Unknown hardware error"
                Case 2
                    Return "Unknown IRQ"
                Case 3
                    Return "In Use"
                Case 4
                    Return "In Service"
                Case 5
                    Return "Not Ready"
                Case 6
                    Return "Settings Problem"
                Case 7
                    Return "Communication problem"
                Case 8
                    Return "Driver Notstalled"
                Case 9
                    Return "Disabled"
                Case 10
                    Return "Disconnected"
                ' Reached for 11 through 255. For example, 11 returns "Unknown", while 10 returns
                ' "Disconnected".
                Case Else
                    Return "Unknown"
            End Select
        End Function

    End Class

End Module
End Namespace
