Namespace My.Resources
    ' The program's images, read from Resources.resx. The art is missing: every entry is one blank placeholder.
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Audio24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Audio24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bios24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Bios24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CDRom24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CDRom24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CDWithDisk24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CDWithDisk24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CPU24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CPU24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cache24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cache24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Chip24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Chip24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Collapse24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Collapse24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Computer24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Computer24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cursor24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cursor24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Date24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Date24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Desktop24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Desktop24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DirectX24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DirectX24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DisplayCard24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DisplayCard24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Drive24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Drive24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Environment24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Environment24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Error24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Error24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Expend24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Expend24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ExternalDevice24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ExternalDevice24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property File24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("File24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FloppyRom24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FloppyRom24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Folder24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Folder24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Hardware24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Hardware24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Host24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Host24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HotFix24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HotFix24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IDEController24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IDEController24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IE24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IE24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IP24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("IP24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Icon24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Icon24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Information24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Information24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Installed24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Installed24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Interface24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Interface24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Key24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Key24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Keyboard24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Keyboard24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property License24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("License24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Log24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Log24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogicalDisk24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogicalDisk24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Memory24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Memory24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Modem24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Modem24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MotherBoard24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MotherBoard24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Mouse24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Mouse24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Network24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Network24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NetworkAD24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NetworkAD24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OS24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OS24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Office200324() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Office200324", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Office200724() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Office200724", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Office201024() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Office201024", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Office201324() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Office201324", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OfficeXP24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OfficeXP24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ParallelPort24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ParallelPort24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Power24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Power24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Printer24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Printer24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Registry24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Registry24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Report24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Report24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Saver24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Saver24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Score24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Score24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SerialPort24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SerialPort24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Share24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Share24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Size24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Size24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Software24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Software24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Speed24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Speed24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SystemFolder24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SystemFolder24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TimeZone24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TimeZone24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property USB24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("USB24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Usage24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Usage24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UserAccount24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UserAccount24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Video24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Video24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Voltage24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Voltage24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Wallpaper24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Wallpaper24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Warning24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Warning24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Yes24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Yes24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
