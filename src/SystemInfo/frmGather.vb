Namespace SystemInfo
''' <summary>
''' Borderless notice window; its panel, text and layout come from InitializeComponent.
''' </summary>
Public Class frmGather


End Class
End Namespace
