' STAND-IN for the Windows shell's scripting object (COM ProgId "WScript.Shell"), which is not here. It is compiled
' into the setup: CreateObject("WScript.Shell") finds this class by its ProgId. Only the shortcut members the
' setup calls. Save writes the link's fields as a desktop entry text file at the link's path, because the binary
' shell-link format needs the Windows shell.
Imports System.Runtime.InteropServices

Namespace Global.Stubs.Shell
  <ProgId("WScript.Shell")>
  Public Class WshShell
    Public Function CreateShortcut(ByVal pPath As String) As WshShortcut
      Return New WshShortcut With {.FullName = pPath}
    End Function
  End Class

  Public Class WshShortcut
    Public Property FullName As String
    Public Property TargetPath As String
    Public Property Description As String
    Public Property WorkingDirectory As String
    Public Property IconLocation As String

    ''' <summary>
    ''' Writes the link; the desktop folder is made when missing, as the shell's desktop always exists.
    ''' </summary>
    Public Sub Save()
      IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FullName))
      IO.File.WriteAllLines(FullName, {"[Desktop Entry]", "Type=Application", "Name=" & Description, "Exec=" & TargetPath, "Path=" & WorkingDirectory, "Icon=" & IconLocation})
    End Sub
  End Class
End Namespace
