' Declares the Windows CE CreateProcess call from coredll.dll. The sequentially laid out class has
' four handle and ID fields that line up with the process information the call fills in when an
' instance is passed as pi.
Namespace Utils
<System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
Public Class PocketChefHelp

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="CreateProcess")> _
    Public Shared Function CreateProcess( _
       ByVal imageName As String, _
       ByVal cmdLine As String, _
       ByVal lpProcessAttribute As IntPtr, _
       ByVal lpThreadAttributes As IntPtr, _
       ByVal boolInheritHandles As Integer, _
       ByVal dwCreationFlags As Integer, _
       ByVal lpEnvironment As IntPtr, _
       ByVal lpCurrentDir As IntPtr, _
       ByVal si() As Byte, _
       ByVal pi As PocketChefHelp _
    ) As Integer
    End Function

    Public hProcess As IntPtr
    Public hThread As IntPtr
    Public ProcessID As IntPtr
    Public ThreadID As IntPtr

    ''' <summary>
    ''' Device path of the help folder, exposed read-only through FilePath.
    ''' </summary>
    Private Shared mFilePath As String = "\Program Files\PocketChef\Help"

    Public Shared ReadOnly Property FilePath() As String
        Get
            Return mFilePath
        End Get
    End Property

End Class
End Namespace
