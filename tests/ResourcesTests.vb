Imports System.IO
Imports System.Xml
Imports System.Xml.Xsl
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst
Imports Xunit

Public Class ResourcesTests

  <Fact>
  Public Sub PathPropertiesResolveUnderTheLanguageFolder()
    UseShipped()
    ' With no connection, the tag file lies under DEFAULT/WADMD/V1/EN/CONFIG of the shipped tree.
    Assert.Equal(LangDir(Dir) & Path.Combine("CONFIG", "tagfile.xml"), Resources.TagListFile.FullTagListFileName)
    Assert.Equal(LangDir(Dir) & Path.Combine("MDITEM", "P", "DIALOGPATH.xml"), BExFileServices.ResolveFilename(Resources.DialogPath("P")))
  End Sub

  ''' <summary>
  ''' DialogConfigNewXDoc is cached once per application domain, so each server version needs a
  ''' fresh domain; the version arrives as "data", and Nothing means no connection.
  ''' </summary>
  Private Shared Sub LayoutNodesJob()
    UseShipped()
    Dim serverVersion As String = CStr(AppDomain.CurrentDomain.GetData("data"))
    If serverVersion IsNot Nothing Then CommunicationFactory.SAPConnection = Connect(serverVersion)
    Dim names As New List(Of String)
    For Each node As XmlElement In Resources.DialogConfigNewXDoc.SelectNodes("//tw:layoutnode", BINamespaceManager.xmlnsmgr)
      names.Add(node.GetAttribute("typename"))
    Next
    ' The typenames are returned joined with commas, in document order.
    AppDomain.CurrentDomain.SetData("result", String.Join(",", names))
  End Sub

  <Fact>
  Public Sub DialogConfigNewDropsTheCasualUserLayoutBelowSP10()
    Assert.Equal("PT_TEMPLATE,PT_CASUAL_USER", InNewDomain(AddressOf LayoutNodesJob, Nothing))
    ' A 70009 server is below SP10, so the casual-user layout node is dropped.
    Assert.Equal("PT_TEMPLATE", InNewDomain(AddressOf LayoutNodesJob, "70009/abcd"))
  End Sub

  <Fact>
  Public Sub DialogConfigCommandIsLoaded()
    UseShipped()
    Assert.Equal("commands", Resources.DialogConfigCommandXDoc.DocumentElement.Name)
  End Sub

  <Fact>
  Public Sub XsltIdentityIsReadAndEmptyWhenMissing()
    UseShipped()
    Dim transform As New XslCompiledTransform()
    transform.Load(XmlReader.Create(New StringReader(Resources.XSLT_IDENTITY_STRING)))
    Dim output As New StringWriter()
    transform.Transform(XmlReader.Create(New StringReader("<a x=""1""><b/></a>")), Nothing, output)
    ' EndsWith allows for an XML declaration at the start of the output; the empty element is
    ' written as <b />.
    Assert.EndsWith("<a x=""1""><b /></a>", output.ToString())

    Try
      ' An empty temporary folder has no identity file, and the property then gives "" instead of
      ' throwing.
      WADDirectories.SetMetadataURN(NewTempDir())
      Assert.Equal("", Resources.XSLT_IDENTITY_STRING)
    Finally
      UseShipped()
    End Try
  End Sub

  <Fact>
  Public Sub MetadataDocumentGivesItsFirstNode()
    UseShipped()
    ' A missing file would open OnceClass's message box.
    Assert.True(File.Exists(BExFileServices.ResolveFilename(Resources.MDFile)))
    ' The document's root is metadata, and MDXDocNode is its first node, items.
    Assert.Equal("metadata", Resources.MDXDOC.DocumentElement.Name)
    Assert.Equal("items", Resources.MDXDocNode.Name)
  End Sub

  <Fact>
  Public Sub TagListFileKeepsItsDocumentWhenTheFileIsGone()
    UseShipped()
    Dim doc As BExXMLDoc = Resources.TagListFile.TagListFileDoc
    Assert.Equal("tagfile", doc.DocumentElement.Name)
    Try
      ' After switching to an empty folder and resetting, the failed reload leaves the earlier
      ' document instance in place.
      WADDirectories.SetMetadataURN(NewTempDir())
      Resources.TagListFile.ResetResources()
      Assert.Same(doc, Resources.TagListFile.TagListFileDoc)
    Finally
      UseShipped()
    End Try
  End Sub

End Class
