Imports System.IO
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst

''' <summary>
''' The shipped metadata tree, copied beside the tests, and a new application domain for the jobs
''' whose documents and URNs the library caches once per domain.
''' </summary>
Friend Module Metadata

  Public ReadOnly Property Dir() As String
    Get
      Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MD") & Path.DirectorySeparatorChar
    End Get
  End Property

  ''' <summary>
  ''' The language folder below a metadata root, with no connection.
  ''' </summary>
  Public Function LangDir(ByVal iRoot As String) As String
    Return Path.Combine(iRoot, "DEFAULT", "WADMD", "V1", "EN") & Path.DirectorySeparatorChar
  End Function

  ''' <summary>
  ''' Registers the shipped tree with no connection, as the tests start from.
  ''' </summary>
  Public Sub UseShipped()
    CommunicationFactory.SAPConnection = Nothing
    WADDirectories.SetMetadataURN(Dir)
  End Sub

  Public Function Connect(ByVal iServerVersion As String) As SAPConnection
    Return New SAPConnection With {.ServerVersion = iServerVersion, .BWLanguage = "en", .BWSystem = "DEFAULT"}
  End Function

  Public Function NewTempDir() As String
    Dim temp As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Directory.CreateDirectory(temp)
    Return temp
  End Function

  ''' <summary>
  ''' Runs iJob in a new application domain with iData set there as "data", and returns what the
  ''' job set as "result".
  ''' </summary>
  Public Function InNewDomain(ByVal iJob As CrossAppDomainDelegate, ByVal iData As String) As Object
    Dim domain As AppDomain = AppDomain.CreateDomain("fresh", Nothing, AppDomain.CurrentDomain.SetupInformation)
    Try
      domain.SetData("data", iData)
      domain.DoCallBack(iJob)
      Return domain.GetData("result")
    Finally
      AppDomain.Unload(domain)
    End Try
  End Function

End Module
