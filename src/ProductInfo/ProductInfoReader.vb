Imports Microsoft.Win32

Namespace ProductInfo
''' <summary>
''' Reads the name, id and product key of Windows and of the Office versions from the registry. Each
''' step reads one product; a step whose product is absent leaves the last product read in place.
''' </summary>
Public Class ProductInfoReader
    Public Enum ProductInfoStep
        First
        Second
        Third
        Fourth
        Fifth
        Sixth
    End Enum

    Public Class ProductData
        Public Name As String = ""
        Public Key As String = ""
        Public Id As String = ""
    End Class

    Private Const KeyChars As String = "BCDFGHJKMPQRTVWXY2346789"

    Public Property Product As New ProductData

    Public Sub Reset()
        Product = New ProductData
    End Sub

    ''' <summary>
    ''' First is Windows; Second to Sixth are Office 2003, XP, 2007, 2010 and 2013, read from the
    ''' first product registered under that version's Registration key.
    ''' </summary>
    Public Sub ReadProduct(ByVal [step] As ProductInfoStep)
        If [step] = ProductInfoStep.First Then
            ReadFromKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion", "DigitalProductId", "ProductId")
            Exit Sub
        End If
        Dim officeVersion As String = {"11.0", "10.0", "12.0", "14.0", "15.0"}([step] - ProductInfoStep.Second)
        Dim registrationPath As String = "SOFTWARE\Microsoft\Office\" & officeVersion & "\Registration"
        Dim subKeyNames As String() = {}
        Using registration As RegistryKey = Registry.LocalMachine.OpenSubKey(registrationPath)
            If registration IsNot Nothing Then subKeyNames = registration.GetSubKeyNames()
        End Using
        For Each subKeyName As String In subKeyNames
            If ReadFromKey(registrationPath & "\" & subKeyName, "DigitalProductID", "ProductID") Then Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' The key is closed again at once, so a later read sees changes made by another process.
    ''' </summary>
    Private Function ReadFromKey(ByVal path As String, ByVal digitalIdName As String, ByVal idName As String) As Boolean
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(path)
            If key Is Nothing Then Return False
            Dim digitalId As Byte() = TryCast(key.GetValue(digitalIdName), Byte())
            Dim name As String = CStr(key.GetValue("ProductName", ""))
            If digitalId Is Nothing OrElse digitalId.Length < 67 OrElse name = "" Then Return False
            Product = New ProductData With {.Name = name, .Key = DecodeProductKey(digitalId), .Id = CStr(key.GetValue(idName, ""))}
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Bytes 52 to 66 hold the key as a base-24 number, least significant byte first. It is written
    ''' as 25 characters of KeyChars in five groups of five, so fifteen zero bytes give
    ''' BBBBB-BBBBB-BBBBB-BBBBB-BBBBB.
    ''' </summary>
    Private Shared Function DecodeProductKey(ByVal digitalProductId As Byte()) As String
        Dim digits(14) As Byte
        Array.Copy(digitalProductId, 52, digits, 0, 15)
        Dim result As String = ""
        For position As Integer = 24 To 0 Step -1
            Dim remainder As Integer = 0
            For index As Integer = 14 To 0 Step -1
                remainder = remainder * 256 + digits(index)
                digits(index) = CByte(remainder \ 24)
                remainder = remainder Mod 24
            Next
            result = KeyChars(remainder) & result
            If position Mod 5 = 0 AndAlso position <> 0 Then result = "-" & result
        Next
        Return result
    End Function
End Class
End Namespace
