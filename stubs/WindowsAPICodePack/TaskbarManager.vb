' Stand-in for the Windows API Code Pack's taskbar (Microsoft.WindowsAPICodePack.Shell): there is no
' Windows taskbar on this machine, so this plain stand-in only keeps the progress values it is given.
Namespace Microsoft.WindowsAPICodePack.Taskbar

    Public Class TaskbarManager
        Public Shared ReadOnly Instance As New TaskbarManager
        ' The stand-in taskbar is always present.
        Public Shared ReadOnly IsPlatformSupported As Boolean = True

        Public CurrentValue As Integer
        Public MaximumValue As Integer

        Public Sub SetProgressValue(ByVal currentValue As Integer, ByVal maximumValue As Integer)
            Me.CurrentValue = currentValue
            Me.MaximumValue = maximumValue
        End Sub
    End Class

End Namespace
