Imports System.Diagnostics
Imports System.Reflection
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.info
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests share the Shared SAPConnection, the registered metadata folder and environment
''' variables, so the assembly attribute above turns off parallel runs.
''' </summary>
Public Class BackendTests

  <Fact>
  Public Sub WithoutConnectionTheReleaseIsSP15()
    ' A connection left set by another test would change the result.
    CommunicationFactory.SAPConnection = Nothing
    Assert.True(Backend.isMinimumSP15)
    Assert.False(Backend.isMinimumSP16)
  End Sub

  <Fact>
  Public Sub ServerVersionGivesTheRelease()
    Try
      ' Per the asserts, the digits before the slash give the release: 70009 reaches SP9 but not
      ' SP10.
      CommunicationFactory.SAPConnection = Connect("70009/abcd")
      Assert.True(Backend.isMinimumSP8)
      Assert.True(Backend.isMinimumSP9)
      Assert.False(Backend.isMinimumSP10)
    Finally
      ' Finally clears the connection so later tests start unconnected even when an assert fails.
      CommunicationFactory.SAPConnection = Nothing
    End Try
  End Sub

  <Fact>
  Public Sub ServerVersionThatIsNoNumberFailsEveryCheck()
    Try
      ' A version that is not a number fails every level, even SP15, which passes with no
      ' connection.
      CommunicationFactory.SAPConnection = Connect("7000x/abcd")
      Assert.False(Backend.isMinimumSP8)
      Assert.False(Backend.isMinimumSP15)
    Finally
      CommunicationFactory.SAPConnection = Nothing
    End Try
  End Sub

  <Fact>
  Public Sub RevisionIsTheRunningProgramsFilePrivatePart()
    Dim entry As [Assembly] = [Assembly].GetEntryAssembly()
    Dim expected As Integer = -1
    ' With no entry assembly, as under some test hosts, Revision is expected to give -1.
    If entry IsNot Nothing Then expected = FileVersionInfo.GetVersionInfo(entry.Location).FilePrivatePart
    Assert.Equal(expected, Frontend.Revision())
  End Sub

End Class
