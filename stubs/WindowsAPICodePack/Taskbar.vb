' Stand-in for the taskbar part of Microsoft.WindowsAPICodePack.Shell, which no package registry
' serves: only the members the program calls, done through WPF's own Window.TaskbarItemInfo.
Imports System.Windows
Imports System.Windows.Shell

Namespace Microsoft.WindowsAPICodePack.Taskbar
    Public Enum TaskbarProgressBarState
        NoProgress = TaskbarItemProgressState.None
        Indeterminate = TaskbarItemProgressState.Indeterminate
        Normal = TaskbarItemProgressState.Normal
        [Error] = TaskbarItemProgressState.Error
        Paused = TaskbarItemProgressState.Paused
    End Enum

    Public Class TaskbarManager
        ''' <summary>
        ''' Unlike the code pack, whose Instance throws PlatformNotSupportedException before Windows
        ''' 7, this instance is made on any system.
        ''' </summary>
        Public Shared ReadOnly Property Instance As New TaskbarManager

        Private Shared Function Item(ByVal window As Window) As TaskbarItemInfo
            If window.TaskbarItemInfo Is Nothing Then window.TaskbarItemInfo = New TaskbarItemInfo
            Return window.TaskbarItemInfo
        End Function

        Public Sub SetProgressState(ByVal state As TaskbarProgressBarState, ByVal window As Window)
            Item(window).ProgressState = CType(state, TaskbarItemProgressState)
        End Sub

        Public Sub SetProgressValue(ByVal currentValue As Integer, ByVal maximumValue As Integer, ByVal window As Window)
            Item(window).ProgressValue = currentValue / maximumValue
        End Sub
    End Class
End Namespace
