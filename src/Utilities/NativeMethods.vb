Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Calls that were Win32 API calls. PathRelativePathTo is done in managed code so it runs on every
''' platform. The clipboard calls (user32) and the memory and printer calls (kernel32, winspool)
''' stay platform calls: they serve code paths that only exist on Windows - an enhanced metafile
''' on the clipboard (callers check DataFormats.EnhancedMetafile first, which never appears on
''' Mono's clipboard) and the printer driver's own DEVMODE dialog - and have no managed equivalent.
''' </summary>
Friend NotInheritable Class NativeMethods

    Private Sub New()
    End Sub

    ''' <summary>Clipboard format of an enhanced metafile.</summary>
    Friend Const CF_ENHMETAFILE As UInteger = 14

    Private Const FILE_ATTRIBUTE_DIRECTORY As Integer = &H10

#Region "Paths (managed)"

    ''' <summary>
    ''' The relative path from one file or folder (fromAttr tells which: FILE_ATTRIBUTE_DIRECTORY
    ''' for a folder) to another, written into path. Returns 1 on success and 0 when no relative
    ''' path exists (different roots), like the shell function of the same name.
    ''' </summary>
    Friend Shared Function PathRelativePathTo(ByVal path As StringBuilder, ByVal from As String, ByVal fromAttr As Integer, ByVal [to] As String, ByVal toAttr As Integer) As Integer
        If path Is Nothing OrElse String.IsNullOrEmpty(from) OrElse String.IsNullOrEmpty([to]) Then Return 0
        Dim separator As Char = IO.Path.DirectorySeparatorChar
        Dim fromFull As String = IO.Path.GetFullPath(from)
        Dim toFull As String = IO.Path.GetFullPath([to])
        ' The base must name a folder, so a file's own folder is used.
        If (fromAttr And FILE_ATTRIBUTE_DIRECTORY) = 0 Then
            fromFull = IO.Path.GetDirectoryName(fromFull)
        End If
        If Not fromFull.EndsWith(separator.ToString(), StringComparison.Ordinal) Then fromFull &= separator
        If Not String.Equals(IO.Path.GetPathRoot(fromFull), IO.Path.GetPathRoot(toFull), StringComparison.OrdinalIgnoreCase) Then Return 0

        Dim fromUri As New Uri(fromFull)
        Dim toUri As New Uri(toFull)
        Dim relative As String = Uri.UnescapeDataString(fromUri.MakeRelativeUri(toUri).ToString())
        relative = relative.Replace("/"c, separator)
        If Not relative.StartsWith("..", StringComparison.Ordinal) Then
            relative = "." & separator & relative
        End If
        path.Length = 0
        path.Append(relative)
        Return 1
    End Function

#End Region

#Region "Clipboard (Windows only)"

    <DllImport("user32.dll", SetLastError:=True)> _
    Friend Shared Function OpenClipboard(ByVal hWndNewOwner As IntPtr) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    <DllImport("user32.dll", SetLastError:=True)> _
    Friend Shared Function IsClipboardFormatAvailable(ByVal format As UInteger) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    <DllImport("user32.dll", SetLastError:=True)> _
    Friend Shared Function GetClipboardData(ByVal uFormat As UInteger) As IntPtr
    End Function

    <DllImport("user32.dll", SetLastError:=True)> _
    Friend Shared Function CloseClipboard() As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

#End Region

#Region "Printer driver settings (Windows only)"

    <DllImport("kernel32.dll", ExactSpelling:=True)> _
    Friend Shared Function GlobalLock(ByVal handle As IntPtr) As IntPtr
    End Function

    <DllImport("kernel32.dll", ExactSpelling:=True)> _
    Friend Shared Function GlobalUnlock(ByVal handle As IntPtr) As Integer
    End Function

    <DllImport("kernel32.dll", ExactSpelling:=True)> _
    Friend Shared Function GlobalFree(ByVal handle As IntPtr) As IntPtr
    End Function

    <DllImport("winspool.drv", CharSet:=CharSet.Unicode, ExactSpelling:=False, SetLastError:=True)> _
    Friend Shared Function DocumentProperties(ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr, <MarshalAs(UnmanagedType.LPWStr)> ByVal pDeviceName As String, ByVal pDevModeOutput As IntPtr, ByVal pDevModeInput As IntPtr, ByVal fMode As Integer) As Integer
    End Function

#End Region

End Class
