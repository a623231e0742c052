Imports Microsoft.Win32

''' <summary>
''' Product keys read from the registry, and clearing the Windows key with slmgr.vbs /cpky.
''' </summary>
Public Class ProductKeyTests
    Private Const WindowsKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ''' <summary>
    ''' Deleting the whole SOFTWARE\Microsoft tree (False: no error if it is absent) leaves each
    ''' test with only the two products written here.
    ''' </summary>
    Public Sub New()
        UseWmi("machine.wmi")
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft", False)
        ' Factors 1 and 16 give the two products different key bytes, so their masked keys differ.
        WriteProduct(WindowsKey, "Windows 7 Ultimate", "ProductId", "00426-OEM-8992662-00006", "DigitalProductId", 1)
        WriteProduct("SOFTWARE\Microsoft\Office\14.0\Registration\{90140000-0011-0000-0000-0000000FF1CE}", "Microsoft Office Professional Plus 2010", "ProductID", "82503-OEM-0000011-00000", "DigitalProductID", 16)
    End Sub

    ''' <summary>
    ''' A DigitalProductId whose key bytes 52 to 66 are factor times 1 to 15.
    ''' </summary>
    Private Shared Sub WriteProduct(ByVal path As String, ByVal name As String, ByVal idName As String, ByVal id As String, ByVal digitalIdName As String, ByVal factor As Integer)
        ' 164 bytes (indexes 0 to 163), all zero except the key bytes set below.
        Dim digitalId(163) As Byte
        For i As Integer = 0 To 14
            ' Mod 256 keeps each value within a byte. Factor 1 gives 1 to 15; factor 16 gives 16,
            ' 32 up to 240 at i = 14.
            digitalId(52 + i) = CByte((i + 1) * factor Mod 256)
        Next
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(path)
            key.SetValue("ProductName", name)
            key.SetValue(idName, id)
            key.SetValue(digitalIdName, digitalId, RegistryValueKind.Binary)
        End Using
    End Sub

    <Fact>
    Public Sub WindowsAndOfficeShowTheirMaskedKeysAndAbsentProductsNone()
        Run(Sub()
                Dim window As New MainWindow
                window.SelectCategory("microsoftkey")
                ' Each product gives three lines: its name on the root, and the key and ID
                ' indented.
                Assert.Equal({"Product Name: Windows 7 Ultimate",
                              "  Product Key: QWXBG-9RBY2-MCG7P-KT6GW-[Trial Version]",
                              "  Product ID: 00426-OEM-8992662-00006",
                              "Product Name: Microsoft Office Professional Plus 2010",
                              "  Product Key: C3BFK-XMRFV-M4JJH-BVRC3-[Trial Version]",
                              "  Product ID: 82503-OEM-0000011-00000"}, window.Lines())
                ' One root node for each product: image 1 for Windows and 5 for Office.
                Assert.Equal({1, 5}, window.Details.Nodes.Cast(Of TreeNode).Select(Function(n) n.ImageIndex))
                Assert.True(CType(Member(window.Form, "BICWPK"), DevComponents.DotNetBar.ButtonItem).Visible)
                ' Deleting the keys after the window has shown them, then selecting the category
                ' again, proves the window reads the registry anew and shows nothing for absent
                ' products.
                Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Microsoft", False)
                window.SelectCategory("microsoftkey")
                Assert.Empty(window.Lines())
                ' The details tree paints again: Mono counts BeginUpdate calls not yet ended here.
                Assert.Equal(0, CInt(Member(window.Details, "update_stack")))
            End Sub)
    End Sub

    <Fact>
    Public Sub ClearingTheWindowsKeyLeavesItAllBs()
        ' Lets the window's clear action reach the slmgr stub, which zeroes the Windows key bytes
        ' in DigitalProductId.
        PutSlmgrOnPath()
        Run(Sub()
                Dim window As New MainWindow
                window.SelectCategory("microsoftkey")
                ' Raises the click handler directly and answers each modal box with Yes. Single()
                ' then requires exactly one box.
                Dim boxes As List(Of Form) = WithModalWindows(Sub() Raise(window.Form, "BICWPK_Click", EventArgs.Empty),
                                                              Sub(box) box.DialogResult = DialogResult.Yes)
                Assert.Contains("Windows", MessageText(boxes.Single()))
                ' After the clear, the category is read again: the Windows key changes, while
                ' Office's key, at line index 4, stays as it was.
                Assert.Equal("  Product Key: BBBBB-BBBBB-BBBBB-BBBBB-[Trial Version]", window.Lines()(1))
                Assert.Equal("  Product Key: C3BFK-XMRFV-M4JJH-BVRC3-[Trial Version]", window.Lines()(4))
            End Sub)
    End Sub
End Class
