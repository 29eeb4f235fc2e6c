' Stand-in for the outside file services of com.sap.bi.et.common: the table of URN prefixes and
' their folders, and the resolving of URNs and Windows-style paths to this machine's files.
Imports System.IO
Imports System.Reflection

Namespace common

  Public Class BExFileServices

    ''' <summary>
    ''' URN prefix to folder. Callers change it under SyncLock.
    ''' </summary>
    Public Shared ReadOnly BExURNs As New Dictionary(Of String, String)

    ''' <summary>
    ''' Replaces a registered prefix by its folder, then turns \ and / into this machine's separator.
    ''' </summary>
    Public Shared Function ResolveFilename(ByVal iPath As String) As String
      Dim resolved As String = iPath
      SyncLock BExURNs
        For Each urn As KeyValuePair(Of String, String) In BExURNs
          If iPath.StartsWith(urn.Key, StringComparison.Ordinal) Then
            resolved = urn.Value & iPath.Substring(urn.Key.Length)
            Exit For
          End If
        Next
      End SyncLock
      Return resolved.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
    End Function

    Public Shared Function FileToString(ByVal iPath As String) As String
      Return File.ReadAllText(ResolveFilename(iPath))
    End Function

    Public Shared Function ExtractFile(ByVal iPath As String) As String
      Return Path.GetFileName(ResolveFilename(iPath))
    End Function

    Public Shared Function GetEntryAssemblyFilename() As String
      Dim entry As [Assembly] = [Assembly].GetEntryAssembly()
      If entry Is Nothing Then Return ""
      Return entry.Location
    End Function

    Public Shared Function GetEntryAssemblyDirectory() As String
      Dim filename As String = GetEntryAssemblyFilename()
      If filename = "" Then Return ""
      Return Path.GetDirectoryName(filename) & Path.DirectorySeparatorChar
    End Function

  End Class

End Namespace
