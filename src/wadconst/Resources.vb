' Gives the rest of the program the locations of its metadata, configuration, transform and
' validation files, and a few of those files already loaded. Most properties append a relative
' name to WADDirectories.WADMDLANG on every call. The result therefore follows the current
' connection language instead of being fixed at startup. Loaded documents are cached in shared
' fields. The dialog configuration documents load on first get, OnceClass's shared constructor
' loads the metadata document once and MDXDOC hands it out, and TagListFile loads its tag document
' when the nested class is first used. WADImages turns item type names into preview paths, icon
' URNs and image-list indices, and remembers icon URNs that failed so they are not retried.
Imports System.Resources
Imports com.sap.bi.et.common
Imports System.IO
Imports System.Threading
Imports com.sap.bi.et.common.BExXMLServices
Imports System.Xml
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.info.Backend


Namespace wadconst
Public Class Resources

    ''' <summary>
    ''' Returns the literal name itself rather than a path, unlike the other string properties of
    ''' this class.
    ''' </summary>
    Public Shared ReadOnly Property RSWADREPORT() As String
        Get
            Return "RSWADREPORT"
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' TimeStampFile
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Const cTimeStampFile As String = "TMSTMP"
    ''' <summary>
    ''' Like the other file properties, the result is a name built on WADMDLANG, which starts with a
    ''' URN prefix and is not a plain disk path. The loaders below pass such names through
    ''' BExFileServices.ResolveFilename before touching the disk; OnceClass passes MDFile to
    ''' LoadFile unchanged.
    ''' </summary>
    Public Shared ReadOnly Property TimeStampFile() As String
        Get
            Return WADDirectories.WADMDLANG & cTimeStampFile
        End Get
    End Property

    ''' <summary>
    '''  RevisionFile
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Const cRevisionFile As String = "WADREV"
    Public Shared ReadOnly Property RevisionFile() As String
        Get
            Return WADDirectories.WADMDLANG & cRevisionFile
        End Get
    End Property

    Private Const cDownloadUserFile As String = "DNLUSR"
    Public Shared ReadOnly Property DownloadUserFile() As String
        Get
            Return WADDirectories.WADMDLANG & cDownloadUserFile
        End Get
    End Property

    Private Const cDownloadDummyFile As String = "DNLDUM"
    Public Shared ReadOnly Property DownloadDumyFile() As String
        Get
            Return WADDirectories.WADMDLANG & cDownloadDummyFile
        End Get
    End Property

    'temporary file used for storing the highest seen timestamp while processing downloaded md-files
    Private Const cDownloadTempFile As String = "TEMP.TMP"
    Public Shared ReadOnly Property DownloadTempFile() As String
        Get
            Return WADDirectories.WADMDLANG & cDownloadTempFile
        End Get
    End Property

    Public Shared ReadOnly Property DTSISHandcrafted() As String
        Get
            Const cDTSIS As String = "CONFIG\DTSISHandcrafted.xml"
            Return WADDirectories.WADMDLANG & cDTSIS
        End Get
    End Property

    Public Shared ReadOnly Property xxxMDMetadata() As String
        Get
            Const cMDMetadata As String = "CONFIG\MDMetadata.xml"
            Return WADDirectories.WADMDLANG & cMDMetadata
        End Get
    End Property

    Public Shared ReadOnly Property HTMLInsertions() As String
        Get
            Const cHTMLInsertions As String = "CONFIG\HTMLInsertions.xml"
            Return WADDirectories.WADMDLANG & cHTMLInsertions
        End Get
    End Property

    ''' <summary>
    ''' Lives under CONFIG\GENERATED; DialogConfigNewXDoc loads it once and caches the result.
    ''' </summary>
    Public Shared ReadOnly Property DialogConfigNewFile() As String
        Get
            Const cDialogConfigNew As String = "CONFIG\GENERATED\DialogConfigNew.xml"
            Return WADDirectories.WADMDLANG & cDialogConfigNew
        End Get
    End Property


    ''' <summary>
    ''' Cache behind DialogConfigNewXDoc; it stays Nothing until the first get and is never
    ''' reassigned afterwards.
    ''' </summary>
    Private Shared sDialogConfigNewXDoc As XmlDocument
    Public Shared ReadOnly Property DialogConfigNewXDoc() As XmlDocument
        Get
            ' The new document is stored before Load runs. If loading throws, the empty BExXMLDoc
            ' stays cached and later gets return it without another attempt.
            If sDialogConfigNewXDoc Is Nothing Then
                sDialogConfigNewXDoc = New BExXMLDoc()
                Try
                    sDialogConfigNewXDoc.Load(BExFileServices.ResolveFilename(DialogConfigNewFile))

                    'for WAD713, PT_CASUAL_USER dialog is not supported...

                    If Not isMinimumSP10 Then
                        ' SelectSingleNode finds at most the first layoutnode whose typename is
                        ' PT_CASUAL_USER, so only that one is removed. The tw prefix must be
                        ' declared in BINamespaceManager.xmlnsmgr for the XPath to evaluate.
                        Dim xn As XmlNode = sDialogConfigNewXDoc.SelectSingleNode("//tw:layoutnode[@typename='PT_CASUAL_USER']", BINamespaceManager.xmlnsmgr)

                        If Not xn Is Nothing Then
                            ' A failed removal is only logged; the document is still cached and
                            ' returned with the node in place.
                            Try
                                xn.ParentNode.RemoveChild(xn)
                            Catch e As Exception
                                Log.Debug.Exception(e)
                            End Try
                        End If
                    End If
                Catch exc As Exception
                    ' Catches a missing or unparsable file as well as an XPath failure. The
                    ' property still returns the possibly empty document and never Nothing,
                    ' because the field was assigned before the Try.
                    Log.Debug.Exception("DialogConfig not found ", exc)
                End Try
            End If
            Return sDialogConfigNewXDoc
        End Get
    End Property

    Public Shared ReadOnly Property DialogConfigCommandFile() As String
        Get
            Const cDialogConfigCommand As String = "CONFIG\GENERATED\DialogConfigCommand.xml"
            Return WADDirectories.WADMDLANG & cDialogConfigCommand
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' DialogConfigCommand stores names and numbers of commands which are triggered from a Template Composite.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Shared sDialogConfigCommandXDoc As XmlDocument
    ''' <summary>
    ''' Uses the same load-once pattern as DialogConfigNewXDoc, without the service-pack filtering;
    ''' a failed load leaves an empty document cached.
    ''' </summary>
    Public Shared ReadOnly Property DialogConfigCommandXDoc() As XmlDocument
        Get
            If sDialogConfigCommandXDoc Is Nothing Then
                sDialogConfigCommandXDoc = New BExXMLDoc()
                Try
                    sDialogConfigCommandXDoc.Load(BExFileServices.ResolveFilename(DialogConfigCommandFile))
                Catch exc As Exception
                    Log.Debug.Exception("DialogConfig not found ", exc)
                End Try
            End If
            Return sDialogConfigCommandXDoc
        End Get
    End Property

    Public Shared ReadOnly Property DTSIS() As String
        Get
            Const cDTSIS As String = "CONFIG\DTSISgenerated.xml"
            Return WADDirectories.WADMDLANG & cDTSIS
        End Get
    End Property

    Public Shared ReadOnly Property T35PARAMMAP() As String
        Get
            Const cT35ParamMap As String = "transform\rules\T35Template2BISP\T35PARAMMAP.xml"
            Return WADDirectories.WADMDLANG & cT35ParamMap
        End Get
    End Property

    ''' <summary>
    ''' PT_VALIDATION_RULES_T
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Shared ReadOnly Property PT_VALIDATION_RULES_T() As String
        Get
            Const cPT_VALIDATION_RULES_T As String = "TRANSFORM\VALIDATION\PT_TEMPLATE_VALIDATION.xml"
            Return WADDirectories.WADMDLANG & cPT_VALIDATION_RULES_T
        End Get
    End Property

    ''' <summary>
    ''' Built on WADDirectories.WADVALIDATION, which is WADMDLANG plus TRANSFORM\VALIDATION\, rather
    ''' than on WADMDLANG directly. The .xml and .xmlt variants share that folder.
    ''' </summary>
    Public Shared ReadOnly Property VALIDATION_TEMPLATE_XML() As String
        Get
            Const cVALIDATION_TEMPLATE_XML As String = "TEMPLATE_VALIDATION.xml"
            Return WADDirectories.WADVALIDATION & cVALIDATION_TEMPLATE_XML
        End Get
    End Property

    Public Shared ReadOnly Property VALIDATION_TEMPLATE_XMLT() As String
        Get
            Const cVALIDATION_TEMPLATE_XML As String = "TEMPLATE_VALIDATION.xmlt"
            Return WADDirectories.WADVALIDATION & cVALIDATION_TEMPLATE_XML
        End Get
    End Property


    Private Const cItemTree0xml As String = "CONFIG\ITEMTREE_TAB.xml"
    Private Const cItemTree0 As String = "CONFIG\ITEMTREE_TAB.html"
    Private Const cItemTree1 As String = "CONFIG\ITEMTREE_TREE.html"
    Private Const cItemTree2 As String = "CONFIG\ITEMTREE_SQUARE.html"
    ''' <summary>
    ''' Four item tree resources share the CONFIG folder: one XML file and three HTML layouts (tab,
    ''' tree and square), each exposed by its own property.
    ''' </summary>
    Public Shared ReadOnly Property ItemTree0xml() As String
        Get
            Return WADDirectories.WADMDLANG & cItemTree0xml
        End Get
    End Property
    Public Shared ReadOnly Property ItemTree0() As String
        Get
            Return WADDirectories.WADMDLANG & cItemTree0
        End Get
    End Property
    Public Shared ReadOnly Property ItemTree1() As String
        Get
            Return WADDirectories.WADMDLANG & cItemTree1
        End Get
    End Property
    Public Shared ReadOnly Property ItemTree2() As String
        Get
            Return WADDirectories.WADMDLANG & cItemTree2
        End Get
    End Property

    ''' <summary>
    ''' WADMDUSERLANG currently returns WADMDLANG, so the USER and SYSTEM variants differ only by
    ''' their USER or SYSTEM subfolder.
    ''' </summary>
    Public Shared ReadOnly Property DTSTableStylesUSER() As String
        Get
            Const cDTSTableStyles As String = "CONFIG\USER\DTSTableStyles.xml"
            Return WADDirectories.WADMDUSERLANG & cDTSTableStyles
        End Get
    End Property

    Public Shared ReadOnly Property DTSTableStylesSYSTEM() As String
        Get
            Const cDTSTableStyles As String = "CONFIG\SYSTEM\DTSTableStyles.xml"
            Return WADDirectories.WADMDLANG & cDTSTableStyles
        End Get
    End Property

    Public Shared ReadOnly Property DTSMimeDirectoriesUSER() As String
        Get
            Const cDTSMimeDirectories As String = "CONFIG\USER\DTSMimeDirectories.xml"
            Return WADDirectories.WADMDUSERLANG & cDTSMimeDirectories
        End Get
    End Property

    Public Shared ReadOnly Property DTSMimeDirectoriesSYSTEM() As String
        Get
            Const cDTSMimeDirectories As String = "CONFIG\SYSTEM\DTSMimeDirectories.xml"
            Return WADDirectories.WADMDLANG & cDTSMimeDirectories
        End Get
    End Property


    ''' <summary>
    ''' WAD version and language specific MD pattern, dtssyntax, dtscore and wadconst files 
    ''' NOT user specific
    ''' </summary>
    ''' <remarks>
    ''' </remarks>

    Private Const cRSWADMDSchemaExplicit As String = "CONFIG\GENERATED\RSWADMDSchemaExplicit.xsd"
    Public Shared ReadOnly Property RSWADMDSchemaExplicit() As String
        Get
            Return WADDirectories.WADMDLANG & cRSWADMDSchemaExplicit
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' XSLT_IDENTITY_STRING
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Const cXSLT_IDENTITY As String = "transform\rules\Compact2Generic\RSWAD_XSLT_Identity.xsl"
    ''' <summary>
    ''' Reads the file on every get, with no caching. On any read failure it logs and returns an
    ''' empty string, so callers receive "" rather than an exception.
    ''' </summary>
    Public Shared ReadOnly Property XSLT_IDENTITY_STRING() As String
        Get
            Try
                Return BExFileServices.FileToString(WADDirectories.WADMDLANG & cXSLT_IDENTITY)
            Catch exc As Exception
                Log.Debug.Exception("Fatal, file missing: " & WADDirectories.WADMDLANG & cXSLT_IDENTITY, exc)
                Return ""
            End Try
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' RSWADMDMetadata
    ''' </summary>
    ''' <remarks>       
    ''' </remarks>
    Private Const cRSWADMDFile As String = "CONFIG\GENERATED\RSWADMDMetadata.xml"

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' RSWADMDMetadata: XSD Schema in reverse order so that it fits into WAD MD rows
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Const cMDFile As String = "CONFIG\GENERATED\RSWADMetadata.xml"
    ''' <summary>
    ''' This is the name OnceClass loads to fill MDXDOC.
    ''' </summary>
    Public Shared ReadOnly Property MDFile() As String
        Get
            Return WADDirectories.WADMDLANG & cMDFile
        End Get
    End Property

    ''' <summary>
    ''' Cache for MDXDOC, copied from OnceClass the first time the property is read.
    ''' </summary>
    Private Shared smMDDoc As BExXMLDoc
    Public Shared ReadOnly Property MDXDOC() As BExXMLDoc
        Get
            ' The first call to OnceClass.GetDocN runs OnceClass's shared constructor, which the
            ' runtime executes only once. If that load failed, GetDocN yields an empty document,
            ' which is cached here and never reloaded.
            If smMDDoc Is Nothing Then
                smMDDoc = OnceClass.GetDocN
                smXMLDocInitialized = True
            End If
            Return smMDDoc
        End Get
    End Property

    ''' <summary>
    ''' Takes the first child of the metadata document's root element. If the load failed and the
    ''' document has no root, DocumentElement is Nothing and this get throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Shared ReadOnly Property MDXDocNode() As XmlNode
        Get
            Return MDXDOC.DocumentElement.FirstChild
        End Get
    End Property

    ''' <summary>
    ''' Builds a file path inside the pattern's folder under MDITEM. For example, pattern CHART
    ''' gives WADMDLANG &amp; "MDITEM\CHART\DIALOGPATH.xml", because the constant supplies the
    ''' leading backslash. An empty pattern name leaves a doubled backslash.
    ''' </summary>
    Public Shared ReadOnly Property DialogPath(ByVal iMDPatternname As String) As String
        Get
            Const cDialogPath As String = "\DIALOGPATH.xml"
            Return WADDirectories.WADMDLANGMDITEM() & iMDPatternname & cDialogPath
        End Get
    End Property

    ''' <summary>
    ''' Same layout as DialogPath, but ends in WIZARDEXPAND.xml inside the pattern's folder.
    ''' </summary>
    Public Shared ReadOnly Property PatternStyle(ByVal iMDPatternname As String) As String
        Get
            Const cPatternStyle As String = "\WIZARDEXPAND.xml"
            Return WADDirectories.WADMDLANGMDITEM() & iMDPatternname & cPatternStyle
        End Get
    End Property


    ''' <summary>
    ''' OnceClass sets this to True after a successful load. MDXDOC also sets it to True on its
    ''' first read, whatever the load outcome.
    ''' </summary>
    Private Shared smXMLDocInitialized As Boolean = False


    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' TagListFile
    ''' </summary>
    ''' <remarks>
    ''' used in TreeNodeChildren_from_Template with some generic settings from 
    ''' outside. Some conditions only apply to certain situations and items, so the
    ''' conditions are hard coded, not data driven.
    ''' </remarks>
    Public Class TagListFile
#Region "TagListFile"
        ''' <summary>
        ''' Holds the parsed tag file. It stays Nothing until a load finds the file, and a later
        ''' reload that finds no file keeps the earlier document.
        ''' </summary>
        Private Shared smTagListFileDoc As BExXMLDoc

        Private Const cTagListFileDoc As String = "CONFIG\tagfile.xml"

        ''' <summary>
        ''' Loads the tag file the first time any TagListFile member is used, so TagListFileDoc
        ''' normally finds the document already present.
        ''' </summary>
        Shared Sub New()
            LoadTagListFileDoc()
        End Sub

        Public Shared ReadOnly Property FullTagListFileName() As String
            Get
                Return BExFileServices.ResolveFilename(TagListFileLocation)
            End Get
        End Property

        ''' <summary>
        ''' Resolves the location again for the load or for the log entry. A missing file is only
        ''' logged, with a leading $ marker, and smTagListFileDoc is left unchanged.
        ''' </summary>
        Private Shared Sub LoadTagListFileDoc()
            If File.Exists(BExFileServices.ResolveFilename(TagListFileLocation)) Then
                smTagListFileDoc = New BExXMLDoc()
                smTagListFileDoc.LoadFileFN(BExFileServices.ResolveFilename(TagListFileLocation))
            Else
                Log.Push("$ Missing TagListFile : " & BExFileServices.ResolveFilename(TagListFileLocation))
            End If
        End Sub

        ''' <summary>
        ''' Rereads the tag file from disk. If the file is now missing, the previously loaded
        ''' document is kept.
        ''' </summary>
        Public Shared Sub ResetResources()
            LoadTagListFileDoc()
        End Sub

        Public Shared ReadOnly Property TagListFileDoc() As BExXMLDoc
            Get
                ' Tries one load, then one more after a 100 ms pause. If both fail, the assertion
                ' fires and the property still returns Nothing, so callers must handle a missing
                ' document.
                If smTagListFileDoc Is Nothing Then
                    LoadTagListFileDoc()
                    If smTagListFileDoc Is Nothing Then
                        System.Threading.Thread.Sleep(100)
                        LoadTagListFileDoc()
                    End If

                    Log.Debug.Assert(Not smTagListFileDoc Is Nothing, "No information provided", "")
                End If

                Return smTagListFileDoc
            End Get
        End Property

        ''' <summary>
        ''' Both loading and FullTagListFileName go through this property, so they follow the
        ''' current WADMDLANG each time.
        ''' </summary>
        Public Shared ReadOnly Property TagListFileLocation() As String
            Get
                Return WADDirectories.WADMDLANG & cTagListFileDoc
            End Get
        End Property
#End Region
    End Class


    ''' <summary>
    ''' Keeps the metadata document in a class of its own so that its shared constructor performs
    ''' the single load on the first GetDocN call.
    ''' </summary>
    Private Class OnceClass
        Private Shared sXDocN As BExXMLDoc
        ''' <summary>
        ''' The document object is created before loading, so on failure GetDocN still returns a
        ''' non-Nothing empty document. The failure is logged and also shown to the user in a
        ''' message box.
        ''' </summary>
        Shared Sub New()
            sXDocN = New BExXMLDoc
            Try
                sXDocN.LoadFile(Resources.MDFile)
                smXMLDocInitialized = True
            Catch exc As Exception
                Log.Debug.Exception("Metadata file missing @ " & Resources.MDFile, exc)
                Message.MsgBox("Resource #001 missing:" & Chr(13) & Chr(10) _
                           & Resources.MDFile)
            End Try
        End Sub
        Friend Shared Function GetDocN() As BExXMLDoc
            Return sXDocN
        End Function
    End Class

    ''' <summary>
    ''' Maps item types and categories to preview paths, icon URNs, image-list indices and images.
    ''' The icon methods share sFailedURNs, so a type whose icon failed once goes straight to the
    ''' unknown icon.
    ''' </summary>
    Public Class WADImages

        Public Const Icon_urn_Unknown As String = "ICON_DUMMY"

        Shared Sub New()
        End Sub

        ''' <summary>
        ''' Picks the _BG.gif preview when isMinimumSP8 holds and the _PREV.gif preview otherwise.
        ''' For example, CHART gives the resolved form of WADMDLANG &amp;
        ''' "MDITEM/CHART/CHART_BG.gif". WADMDItemInitialPreviewPath builds exactly the same paths.
        ''' </summary>
        Public Shared Function WADMDItemPreviewPath(ByVal iTypeName As String) As String
            If isMinimumSP8 Then
                Return BExFileServices.ResolveFilename(WADDirectories.WADMDLANG & "MDITEM/" & iTypeName & "/" & iTypeName & "_BG.gif")
            Else
                Return BExFileServices.ResolveFilename(WADDirectories.WADMDLANG & "MDITEM/" & iTypeName & "/" & iTypeName & "_PREV.gif")
            End If
        End Function

        Public Shared Function WADMDItemInitialPreviewPath(ByVal iTypeName As String) As String
            If isMinimumSP8 Then
                Return BExFileServices.ResolveFilename(WADDirectories.WADMDLANG & "MDITEM/" & iTypeName & "/" & iTypeName & "_BG.gif")
            Else
                Return BExFileServices.ResolveFilename(WADDirectories.WADMDLANG & "MDITEM/" & iTypeName & "/" & iTypeName & "_PREV.gif")
            End If
        End Function

        ''' <summary>
        ''' Cache of icon URNs that were missing on disk or rejected by the image list. Entries are
        ''' only ever added, and the synchronized wrapper serializes each single call.
        ''' </summary>
        Private Shared sFailedURNs As Hashtable = System.Collections.Hashtable.Synchronized(New Hashtable())

        Public Shared Function WADMDIconIndex(ByVal iItemType As String) As Integer
            Dim IconURN As String = WADDirectories.WADMDLANGToURN("MDITEM/" & iItemType & "/" & iItemType & "_icon.gif")

            If sFailedURNs.ContainsKey(IconURN) Then
                Return IconIndex_unknown
            End If

            'can happen after an upgrade
            If Not File.Exists(BExFileServices.ResolveFilename(IconURN)) Then
                Try

                    ' ContainsKey and Add are separate calls, so another thread can add the same
                    ' key in between. Hashtable.Add then throws for the duplicate, which is
                    ' ignored because the key is already recorded.
                    sFailedURNs.Add(IconURN, "")
                Catch e As Exception

                End Try
                Return IconIndex_unknown
            End If

            Try
                ' A URN the image list accepts is not cached here, so each call repeats the file
                ' check and the lookup.
                Return BExImageServices.SAPImageListIndex(IconURN)
            Catch e As Exception
                Try

                    sFailedURNs.Add(IconURN, "")
                Catch ee As Exception

                End Try
                Return IconIndex_unknown
            End Try

        End Function

        ''' <summary>
        ''' Runs the same checks and failure recording as WADMDIconIndex but returns the URN itself,
        ''' or the ICON_DUMMY constant on failure.
        ''' </summary>
        Public Shared Function WADMDIconURN(ByVal iItemType As String) As String
            Dim IconURN As String = WADDirectories.WADMDLANGToURN("MDITEM/" & iItemType & "/" & iItemType & "_icon.gif")

            If sFailedURNs.ContainsKey(IconURN) Then
                Return Icon_urn_Unknown
            End If

            'can happen after an upgrade
            If Not File.Exists(BExFileServices.ResolveFilename(IconURN)) Then
                Try

                    sFailedURNs.Add(IconURN, "")
                Catch e As Exception

                End Try
                Return Icon_urn_Unknown
            End If

            Try
                ' The returned index is discarded; the call only confirms that the image list
                ' accepts the URN before the URN is returned.
                BExImageServices.SAPImageListIndex(IconURN)
                Return IconURN
            Catch e As Exception
                Try

                    sFailedURNs.Add(IconURN, "")
                Catch ee As Exception

                End Try
                Return Icon_urn_Unknown
            End Try
        End Function

        ''' <summary>
        ''' Types whose icon failed map to the IconIndex_unknown icon through WADMDIconIndex.
        ''' </summary>
        Public Shared Function WADMDIcon(ByVal iItemType As String) As System.Drawing.Icon
            Return BExImageServices.SAPIconByImageListIndex(WADMDIconIndex(iItemType))
        End Function

        Public Shared Function WADMDImage(ByVal iItemType As String) As System.Drawing.Image
            Return BExImageServices.SAPImageByImageListIndex(WADMDIconIndex(iItemType))
        End Function

        ''' <summary>
        ''' Only item uses the per-type icon; data_provider and command get fixed icons. Any other
        ''' category, including Nothing, falls to the ICON_DUMMY image.
        ''' </summary>
        Public Shared Function WADMDImage(ByVal iItemCat As String, ByVal iItemType As String) As System.Drawing.Image
            Select Case iItemCat

                Case "item"
                    Return WADMDImage(iItemType)

                Case "data_provider"
                    Return BExImageServices.SAPImageByImageListIndex(IconIndex_bidata_provider)

                Case "command"
                    Return BExImageServices.SAPImageByImageListIndex(IconIndex_bicommand)

                Case Else
                    Return BExImageServices.SAPImage(Icon_urn_Unknown)
            End Select
        End Function

        ''' <summary>
        ''' These properties return fixed BExIcons indices for the non-item categories and for the
        ''' unknown fallback.
        ''' </summary>
        Public Shared ReadOnly Property IconIndex_bidata_provider() As Integer
            Get
                Return BExIcons.ICON_RELATIONSHIP
            End Get
        End Property

        Public Shared ReadOnly Property IconIndex_bicommand() As Integer
            Get
                Return BExIcons.ICON_ACTION_SUCCESS
            End Get
        End Property


        Public Shared ReadOnly Property IconIndex_bitext() As Integer
            Get
                Return BExIcons.ICON_WORD_PROCESSING
            End Get
        End Property

        Public Shared ReadOnly Property IconIndex_biitem() As Integer
            Get
                Return BExIcons.ICON_INFORMATION
            End Get
        End Property

        Public Shared ReadOnly Property IconIndex_bikeyword() As Integer
            Get
                Return BExIcons.ICON_SYSTEM_EXTENDED_HELP
            End Get
        End Property

        Public Shared ReadOnly Property IconIndex_unknown() As Integer
            Get
                Return BExIcons.ICON_FAILURE
            End Get
        End Property

    End Class

    ''' <summary>
    ''' initial Err page
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Const InitialErrorPane As String = "transform\rules\Template2ErrorItemTree\Temp\GLOBALOUTPUT.html"

    Private Shared smXMLDocRSWADMDNEWFILE As BExXMLDoc
End Class
End Namespace
