Imports System.ComponentModel

Namespace SystemInfo
''' <summary>
''' Applies a form's own resources (the .resx beside it) to the form and to each of its controls,
''' matched by name.
''' </summary>
Module ResourceLoader
    Public Sub load_resources(ByVal form As Form)
        Dim resources As New ComponentResourceManager(form.GetType)
        resources.ApplyResources(form, "$this")
        ApplyToControls(resources, form.Controls)
    End Sub

    Private Sub ApplyToControls(ByVal resources As ComponentResourceManager, ByVal controls As Control.ControlCollection)
        For Each ctrl As Control In controls
            resources.ApplyResources(ctrl, ctrl.Name)
            ApplyToControls(resources, ctrl.Controls)
        Next
    End Sub
End Module
End Namespace
