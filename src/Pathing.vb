' Turns a drive-letter path on a mapped network drive into the remote share path for that drive.
' It returns the input unchanged when there is no drive letter or when the drive has no network
' connection.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO

Module Pathing
Declare Unicode Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnection" ( _
  <MarshalAs(UnmanagedType.LPTStr)> ByVal localName As String, _
  <MarshalAs(UnmanagedType.LPTStr)> ByVal remoteName As StringBuilder, _
  ByRef length As Integer) As Integer

  Public Function GetUNCPath2(ByVal originalPath As String) As String
    Dim adminShare As StringBuilder = New StringBuilder(512)
    Dim length As Integer = adminShare.Capacity

    ' Check if root is a drive letter
    If originalPath.Length < 2 OrElse originalPath(1) <> ":"c Then
      Return originalPath
    Else
      Dim letter As Char = originalPath(0)
      If (letter < "a"c OrElse letter > "z"c) AndAlso _
         (letter < "A"c OrElse letter > "Z"c) Then
        Return originalPath
      ElseIf WNetGetConnection(originalPath.Substring(0, 2), adminShare, length) <> 0 Then
        Return originalPath
      End If
    End If

    Dim info As DirectoryInfo = New DirectoryInfo(originalPath)
    ' For example, Z:\a\b with Z: mapped to \\srv\share leaves \a\b here, which is trimmed to a\b
    ' and joined as \\srv\share\a\b.
    Dim remaining As String = Path.GetFullPath(originalPath).Substring(Path.GetPathRoot(originalPath).Length)

    Return Path.Combine(adminShare.ToString().Trim(), remaining.TrimStart("\"c))
  End Function

End Module
