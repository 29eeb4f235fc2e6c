' Stand-in for the outside image services of com.sap.bi.et.common: one shared image list that starts
' with a blank placeholder image for each built-in icon of BExIcons and then takes loaded image files.
Imports System.Drawing

Namespace common

  ''' <summary>
  ''' Built-in icons, by their index in the shared image list.
  ''' </summary>
  Public Enum BExIcons
    ICON_DUMMY
    ICON_RELATIONSHIP
    ICON_ACTION_SUCCESS
    ICON_WORD_PROCESSING
    ICON_INFORMATION
    ICON_SYSTEM_EXTENDED_HELP
    ICON_FAILURE
  End Enum

  Public Class BExImageServices

    Private Shared ReadOnly sImages As New List(Of Image)
    Private Shared ReadOnly sIndexByURN As New Dictionary(Of String, Integer)

    Shared Sub New()
      For Each icon As BExIcons In [Enum].GetValues(GetType(BExIcons))
        sImages.Add(New Bitmap(16, 16))
      Next
    End Sub

    ''' <summary>
    ''' Loads the image file that the URN resolves to on the first call; throws when it can't be loaded.
    ''' </summary>
    Public Shared Function SAPImageListIndex(ByVal iURN As String) As Integer
      SyncLock sImages
        If Not sIndexByURN.ContainsKey(iURN) Then
          sImages.Add(Image.FromFile(BExFileServices.ResolveFilename(iURN)))
          sIndexByURN.Add(iURN, sImages.Count - 1)
        End If
        Return sIndexByURN(iURN)
      End SyncLock
    End Function

    Public Shared Function SAPImageByImageListIndex(ByVal iIndex As Integer) As Image
      SyncLock sImages
        Return sImages(iIndex)
      End SyncLock
    End Function

    Public Shared Function SAPIconByImageListIndex(ByVal iIndex As Integer) As Icon
      Return Icon.FromHandle(New Bitmap(SAPImageByImageListIndex(iIndex)).GetHicon())
    End Function

    Public Shared Function SAPImage(ByVal iIconName As String) As Image
      Return SAPImageByImageListIndex(CType([Enum].Parse(GetType(BExIcons), iIconName), Integer))
    End Function

  End Class

End Namespace
