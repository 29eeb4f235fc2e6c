' Stand-in for the outside application log of com.sap.bi.et.common.appl: every call writes one line
' to standard error.
Namespace common.appl

  Public Class Log

    Public Shared ReadOnly Trace As New LogChannel("Trace")
    Public Shared ReadOnly Debug As New LogChannel("Debug")

    Public Shared Sub Push(ByVal iText As String)
      Console.Error.WriteLine(iText)
    End Sub

  End Class

  Public Class LogChannel

    Private ReadOnly mName As String

    Friend Sub New(ByVal iName As String)
      mName = iName
    End Sub

    Public Sub Fail(ByVal iMessage As String, ByVal iDetail As String)
      Log.Push(mName & " Fail: " & iMessage & " " & iDetail)
    End Sub

    Public Sub Assert(ByVal iCondition As Boolean, ByVal iMessage As String)
      Assert(iCondition, iMessage, "")
    End Sub

    Public Sub Assert(ByVal iCondition As Boolean, ByVal iMessage As String, ByVal iDetail As String)
      If Not iCondition Then Log.Push(mName & " Assert: " & iMessage & " " & iDetail)
    End Sub

    Public Sub Exception(ByVal iException As System.Exception, ByVal iContext As Object)
      Log.Push(mName & " Exception: " & iException.Message & " " & Convert.ToString(iContext))
    End Sub

    Public Sub Exception(ByVal iException As System.Exception)
      Exception(iException, Nothing)
    End Sub

    Public Sub Exception(ByVal iMessage As String, ByVal iException As System.Exception)
      Exception(iException, iMessage)
    End Sub

  End Class

End Namespace
