' Stands in for the Windows slmgr.vbs licensing script: /cpky clears the product key from the
' registry, -dlv shows the license details and -xpr shows the activation state.

Imports Microsoft.Win32

Module Program

    Private Const CurrentVersionKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    Private Const KeyStart As Integer = 52
    Private Const KeyEnd As Integer = 66

    Function Main(ByVal args As String()) As Integer
        Dim command As String = If(args.Length > 0, args(0).ToLowerInvariant().TrimStart("/"c, "-"c), "")

        Select Case command
            Case "cpky"
                Return ClearProductKey()
            Case "dlv"
                Return DisplayLicenseInfo()
            Case "xpr"
                Return DisplayExpiration()
            Case Else
                Console.WriteLine("Usage: slmgr.vbs [/cpky | -dlv | -xpr]")
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Unlike slmgr.vbs, which asks the Windows licensing service over WMI to clear the key, this
    ''' stub overwrites bytes KeyStart to KeyEnd of DigitalProductId with zeros itself.
    ''' </summary>
    Private Function ClearProductKey() As Integer
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(CurrentVersionKey, True)
            If key Is Nothing Then
                Console.WriteLine("Error: registry key HKLM\" & CurrentVersionKey & " not found.")
                Return 1
            End If

            Dim digitalProductId As Byte() = TryCast(key.GetValue("DigitalProductId"), Byte())
            If digitalProductId Is Nothing OrElse digitalProductId.Length <= KeyEnd Then
                Console.WriteLine("Error: DigitalProductId is missing or too short.")
                Return 1
            End If

            For i As Integer = KeyStart To KeyEnd
                digitalProductId(i) = 0
            Next
            key.SetValue("DigitalProductId", digitalProductId, RegistryValueKind.Binary)
        End Using

        Console.WriteLine("Product key from registry cleared successfully.")
        Return 0
    End Function

    Private Function DisplayLicenseInfo() As Integer
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(CurrentVersionKey)
            If key Is Nothing Then
                Console.WriteLine("Error: registry key HKLM\" & CurrentVersionKey & " not found.")
                Return 1
            End If

            Console.WriteLine("Name: " & CStr(key.GetValue("ProductName", "")))
            Console.WriteLine("Description: " & CStr(key.GetValue("EditionID", "")))
            Console.WriteLine("Product ID: " & CStr(key.GetValue("ProductId", "")))
            If IsKeyInstalled(key) Then
                Console.WriteLine("Product key: installed")
            Else
                Console.WriteLine("Product key: not installed")
            End If
        End Using
        Return 0
    End Function

    Private Function DisplayExpiration() As Integer
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(CurrentVersionKey)
            If key Is Nothing Then
                Console.WriteLine("Error: registry key HKLM\" & CurrentVersionKey & " not found.")
                Return 1
            End If

            Console.WriteLine(CStr(key.GetValue("ProductName", "")))
            If IsKeyInstalled(key) Then
                ' The real -xpr reports the licensing service's activation state; here the message
                ' follows only from IsKeyInstalled.
                Console.WriteLine("The machine is permanently activated.")
            Else
                Console.WriteLine("No product key is installed.")
            End If
        End Using
        Return 0
    End Function

    ''' <summary>A key is installed when any of bytes 52 to 66 of DigitalProductId is not zero.</summary>
    Private Function IsKeyInstalled(ByVal key As RegistryKey) As Boolean
        Dim digitalProductId As Byte() = TryCast(key.GetValue("DigitalProductId"), Byte())
        If digitalProductId Is Nothing Then
            Return False
        End If
        For i As Integer = KeyStart To Math.Min(KeyEnd, digitalProductId.Length - 1)
            If digitalProductId(i) <> 0 Then
                Return True
            End If
        Next
        Return False
    End Function

End Module
