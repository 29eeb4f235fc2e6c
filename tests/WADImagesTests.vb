Imports System.IO
Imports com.sap.bi.et.common
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst
Imports Xunit
Imports WADImages = com.sap.bi.et.wad.wadconst.Resources.WADImages

Public Class WADImagesTests

  ''' <summary>
  ''' This gives the item file's path: the language folder, then MDITEM/type/type plus the suffix.
  ''' </summary>
  Private Shared Function ItemFile(ByVal iDir As String, ByVal iType As String, ByVal iSuffix As String) As String
    Return iDir & Path.Combine("MDITEM", iType, iType & iSuffix)
  End Function

  <Fact>
  Public Sub PreviewIsTheBackgroundFromSP8AndThePreviewBelow()
    UseShipped()
    ' With no connection (SP15), both preview paths give the _BG.gif background as a resolved
    ' filename, not a URN, which File.Exists checks.
    Assert.Equal(ItemFile(LangDir(Dir), "TEXT_ITEM", "_BG.gif"), WADImages.WADMDItemPreviewPath("TEXT_ITEM"))
    Assert.Equal(ItemFile(LangDir(Dir), "TEXT_ITEM", "_BG.gif"), WADImages.WADMDItemInitialPreviewPath("TEXT_ITEM"))
    Assert.True(File.Exists(WADImages.WADMDItemPreviewPath("TEXT_ITEM")))
    Try
      ' A 70007 server is below SP8, so both paths switch to _PREV.gif.
      CommunicationFactory.SAPConnection = Connect("70007/abcd")
      Assert.Equal(ItemFile(LangDir(Dir), "TEXT_ITEM", "_PREV.gif"), WADImages.WADMDItemPreviewPath("TEXT_ITEM"))
      Assert.Equal(ItemFile(LangDir(Dir), "TEXT_ITEM", "_PREV.gif"), WADImages.WADMDItemInitialPreviewPath("TEXT_ITEM"))
    Finally
      UseShipped()
    End Try
  End Sub

  <Fact>
  Public Sub ShippedItemTypeHasItsIcon()
    UseShipped()
    Dim urn As String = WADDirectories.WADMDLANGToURN("MDITEM/TEXT_ITEM/TEXT_ITEM_icon.gif")
    Assert.Equal(urn, WADImages.WADMDIconURN("TEXT_ITEM"))
    ' SAPImageListIndex caches each URN's index, so asking again with the same URN must give the
    ' index that WADMDIconIndex returned.
    Assert.Equal(BExImageServices.SAPImageListIndex(urn), WADImages.WADMDIconIndex("TEXT_ITEM"))
    Assert.NotEqual(WADImages.IconIndex_unknown, WADImages.WADMDIconIndex("TEXT_ITEM"))
  End Sub

  ''' <summary>
  ''' A missing or broken icon gives the fallbacks, and is remembered as failed even once a good
  ''' file stands there.
  ''' </summary>
  <Fact>
  Public Sub MissingAndBrokenIconsFallBackAndStayFailed()
    Dim temp As String = NewTempDir()
    Dim langTemp As String = LangDir(temp)
    ' Unique names keep results remembered earlier in this domain from affecting these types.
    Dim missing As String = "MISSING_" & Guid.NewGuid().ToString("N")
    Dim broken As String = "BROKEN_" & Guid.NewGuid().ToString("N")
    Try
      WADDirectories.SetMetadataURN(temp)
      Directory.CreateDirectory(Path.GetDirectoryName(ItemFile(langTemp, broken, "_icon.gif")))
      ' Text in a .gif file makes the image load fail, unlike the missing file, which does not
      ' exist at all.
      File.WriteAllText(ItemFile(langTemp, broken, "_icon.gif"), "no image")

      Assert.Equal(WADImages.Icon_urn_Unknown, WADImages.WADMDIconURN(missing))
      Assert.Equal(WADImages.IconIndex_unknown, WADImages.WADMDIconIndex(missing))
      Assert.Equal(WADImages.IconIndex_unknown, WADImages.WADMDIconIndex(broken))

      For Each type As String In New String() {missing, broken}
        Directory.CreateDirectory(Path.GetDirectoryName(ItemFile(langTemp, type, "_icon.gif")))
        ' A good icon copied in afterwards still gives Icon_urn_Unknown, because the earlier
        ' failure is remembered.
        File.Copy(ItemFile(LangDir(Dir), "TEXT_ITEM", "_icon.gif"), ItemFile(langTemp, type, "_icon.gif"), True)
        Assert.Equal(WADImages.Icon_urn_Unknown, WADImages.WADMDIconURN(type))
      Next
    Finally
      UseShipped()
    End Try
  End Sub

  <Fact>
  Public Sub ImageFollowsTheCategory()
    UseShipped()
    ' The category chooses the image: item uses the type's own icon, data_provider gives
    ' ICON_RELATIONSHIP, command gives ICON_ACTION_SUCCESS, and text gives ICON_DUMMY; Assert.Same
    ' requires the same instance from the shared list.
    Assert.Same(BExImageServices.SAPImageByImageListIndex(WADImages.WADMDIconIndex("TEXT_ITEM")), WADImages.WADMDImage("item", "TEXT_ITEM"))
    Assert.Same(BExImageServices.SAPImageByImageListIndex(BExIcons.ICON_RELATIONSHIP), WADImages.WADMDImage("data_provider", "TEXT_ITEM"))
    Assert.Same(BExImageServices.SAPImageByImageListIndex(BExIcons.ICON_ACTION_SUCCESS), WADImages.WADMDImage("command", "TEXT_ITEM"))
    Assert.Same(BExImageServices.SAPImage("ICON_DUMMY"), WADImages.WADMDImage("text", "TEXT_ITEM"))
  End Sub

End Class
