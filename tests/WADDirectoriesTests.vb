Imports System.IO
Imports com.sap.bi.et.common
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst
Imports Xunit

Public Class WADDirectoriesTests

  <Fact>
  Public Sub SetMetadataURNWithoutConnectionUsesTheDefaultSystem()
    Dim temp As String = NewTempDir()
    Try
      CommunicationFactory.SAPConnection = Nothing
      ' With no connection, the system folder is DEFAULT and the language folder is EN.
      WADDirectories.SetMetadataURN(temp)
      Dim lang As String = LangDir(temp)
      Assert.Equal(lang, BExFileServices.ResolveFilename(WADDirectories.WADMDLANG))
      Assert.True(WADDirectories.isDefaultSystem)
      Assert.Equal(lang & "a.xml", BExFileServices.ResolveFilename(WADDirectories.WADMDLANGToURN("a.xml")))
      ' WADMDLANGMIME_FN is already a resolved filename, so it is compared without
      ' ResolveFilename.
      Assert.Equal(lang & "MIME" & Path.DirectorySeparatorChar, WADDirectories.WADMDLANGMIME_FN)
    Finally
      UseShipped()
    End Try
  End Sub

  <Fact>
  Public Sub SetMetadataURNWithConnectionUsesItsSystemAndLanguage()
    Dim temp As String = NewTempDir()
    Try
      ' A connection selects its own system folder, Q01 here, and upper-cases its language, so de
      ' becomes DE.
      CommunicationFactory.SAPConnection = New SAPConnection With {.ServerVersion = "70015/abcd", .BWLanguage = "de", .BWSystem = "Q01"}
      WADDirectories.SetMetadataURN(temp)
      Dim lang As String = Path.Combine(temp, "Q01", "WADMD", "V1", "DE") & Path.DirectorySeparatorChar
      Assert.Equal(lang, BExFileServices.ResolveFilename(WADDirectories.WADMDLANG))
      Assert.False(WADDirectories.isDefaultSystem)
      Assert.Equal(lang & "a.xml", BExFileServices.ResolveFilename(WADDirectories.WADMDLANGToURN("a.xml")))
    Finally
      UseShipped()
    End Try
  End Sub

  ''' <summary>
  ''' In a fresh domain, this is the first use of WADDirectories, so its setup from
  ''' BEXWAD_METADATADIR runs here.
  ''' </summary>
  Private Shared Sub FirstUseJob()
    AppDomain.CurrentDomain.SetData("result", BExFileServices.ResolveFilename(WADDirectories.WADMDLANG))
  End Sub

  ''' <summary>
  ''' The first use of WADDirectories registers the folder of BEXWAD_METADATADIR, and ignores one
  ''' that does not exist.
  ''' </summary>
  <Fact>
  Public Sub FirstUseRegistersTheEnvironmentsFolder()
    Dim before As String = Environment.GetEnvironmentVariable("BEXWAD_METADATADIR")
    Dim temp As String = NewTempDir()
    Try
      ' Environment variables belong to the process, so the new domain sees this value.
      Environment.SetEnvironmentVariable("BEXWAD_METADATADIR", temp)
      Assert.Equal(LangDir(temp),
                   InNewDomain(AddressOf FirstUseJob, Nothing))

      ' A folder that does not exist is not registered, so the result must not contain temp.
      Environment.SetEnvironmentVariable("BEXWAD_METADATADIR", temp & "missing")
      Assert.DoesNotContain(temp, CStr(InNewDomain(AddressOf FirstUseJob, Nothing)))
    Finally
      ' Setting the variable back to Nothing removes it when it was not set before.
      Environment.SetEnvironmentVariable("BEXWAD_METADATADIR", before)
    End Try
  End Sub

End Class
