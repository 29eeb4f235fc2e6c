' Reports version information for both ends of the program: the private build part of the running
' executable's file version, and whether the connected server's version number reaches a series of
' thresholds. Every isMinimumSP property reads SPLevel afresh, and SPLevel asks
' Communication.CommunicationFactory again on each read, so nothing is cached and results follow
' the current connection.
Imports System.Reflection
Imports com.sap.bi.et.common.appl

Namespace info

  Public Class Frontend
    Public Shared Function Revision() As Integer

      Dim thisAssembly As [Assembly] = Assembly.GetEntryAssembly()

      If thisAssembly IsNot Nothing Then
        Return System.Diagnostics.FileVersionInfo.GetVersionInfo(thisAssembly.Location).FilePrivatePart
      Else
        ' Log trace on invalid assembly
        Log.Trace.Fail("Assembly is Nothing. Not an option.", "")
        ' -1 lies outside the 0 to 65535 range that FilePrivatePart can return, so callers can
        ' tell this case apart from a real revision.
        Return -1
      End If

    End Function

  End Class

  Public Class Backend

#Region "Check Backend Service Release"

    ''' <summary>
    ''' Returns 70015 while disconnected, so isMinimumSP15 and every lower check answer True and
    ''' isMinimumSP16 answers False; when connected, it parses the text before the slash, and 70012
    ''' there makes the checks up to isMinimumSP12 True and the later ones False.
    ''' </summary>
    Private Shared ReadOnly Property SPLevel() As Integer
      Get
        If Communication.CommunicationFactory.Connected = False Then Return 70015

        Dim ServerVersionString As String = Communication.CommunicationFactory.SAPConnection.ServerVersion

        Dim VersionArray() As String = ServerVersionString.Split("/"c)

        Log.Trace.Assert(ServerVersionString.Length = 10, "No information provided")
        Log.Trace.Assert(VersionArray.Length = 2, "No information provided")
        Log.Trace.Assert(VersionArray(0).Length = 5, "No information provided")
        Log.Trace.Assert(VersionArray(1).Length = 4, "No information provided")

        ' discard format errors
        Dim VersionNumber As Integer
        ' A first piece that is not a whole number, such as 7001A, is passed to
        ' Log.Trace.Exception and yields -1, which makes every isMinimumSP property False.
        Try
          VersionNumber = Integer.Parse(VersionArray(0))
        Catch ex As Exception
          Log.Trace.Exception(ex, Nothing)
          Return -1
        End Try

        Return VersionNumber
      End Get
    End Property

#Region "Check Simplificaiton"
    Public Shared ReadOnly Property isMinimumSP8() As Boolean
      Get
        If SPLevel >= 70008 Then
          Return True
        End If
        Return False
      End Get
    End Property
    Public Shared ReadOnly Property isMinimumSP9() As Boolean
      Get
        If SPLevel >= 70009 Then
          Return True
        End If
        Return False
      End Get
    End Property
    Public Shared ReadOnly Property isMinimumSP10() As Boolean
      Get
        If SPLevel >= 70010 Then
          Return True
        End If
        Return False
      End Get
    End Property
    Public Shared ReadOnly Property isMinimumSP11() As Boolean
      Get
        If SPLevel >= 70011 Then
          Return True
        End If
        Return False
      End Get
    End Property
    Public Shared ReadOnly Property isMinimumSP12() As Boolean
      Get
        If SPLevel >= 70012 Then
          Return True
        End If
        Return False
      End Get
    End Property
    Public Shared ReadOnly Property isMinimumSP13() As Boolean
      Get
        If SPLevel >= 70013 Then
          Return True
        End If
        Return False
      End Get
    End Property

    Public Shared ReadOnly Property isMinimumSP14() As Boolean
      Get
        If SPLevel >= 70014 Then
          Return True
        End If
        Return False
      End Get
    End Property

    Public Shared ReadOnly Property isMinimumSP15() As Boolean
      Get
        If SPLevel >= 70015 Then
          Return True
        End If
        Return False
      End Get
    End Property

    Public Shared ReadOnly Property isMinimumSP16() As Boolean
      Get
        If SPLevel >= 70016 Then
          Return True
        End If
        Return False
      End Get
    End Property

#End Region

#End Region

  End Class

End Namespace
