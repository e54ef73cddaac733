Namespace Global.CalviTor.RealWeather.Setup.Supporters
  Public Class FileSystemSupporter

#Region "Public class methods"
    ''' <summary>
    ''' Puts a shortcut named after pDescription on the user's desktop, made by the shell's
    ''' shortcut object (COM "WScript.Shell"). An existing shortcut of that name is replaced.
    ''' </summary>
    Friend Shared Sub CreateShortCut(ByVal pTargetPath As String, ByVal pDescription As String, ByVal pWorkingDirectory As String, ByVal pIconPath As String)
      Dim desktopPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
      Dim shell As Object = CreateObject("WScript.Shell")
      Dim shortCut As Object = shell.CreateShortcut(IO.Path.Combine(desktopPath, pDescription & ".lnk"))

      shortCut.TargetPath = pTargetPath
      shortCut.Description = pDescription
      shortCut.WorkingDirectory = pWorkingDirectory
      ' The first icon of the file.
      shortCut.IconLocation = pIconPath & ",0"
      shortCut.Save()
    End Sub
#End Region
  End Class
End Namespace
