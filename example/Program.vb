Imports System.Windows.Forms
Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.info
Imports com.sap.bi.et.wad.wadconst
Imports Forms = com.sap.bi.et.wad.ui.Forms

''' <summary>
''' Writes what the library computes with no backend connection, then opens one window of the
''' ui.Forms wrappers, whose presses the navigator logs on standard error.
''' </summary>
Module Program

  Sub Main()
    Console.WriteLine("Frontend.Revision: " & Frontend.Revision())
    For level As Integer = 8 To 16
      ' The property is found by name and read with a Nothing target because it is Shared;
      ' GetProperty gives Nothing for a name it lacks, so a missing isMinimumSP level would throw
      ' here. With no SAPConnection set, BackendTests shows SP15 reporting True and SP16 False.
      Console.WriteLine("Backend.isMinimumSP" & level & ": " & GetType(Backend).GetProperty("isMinimumSP" & level).GetValue(Nothing))
    Next
    Console.WriteLine("WADDirectories.WADMDLANG: " & WADDirectories.WADMDLANG)
    ' ResolveFilename swaps a registered URN prefix for its folder and then normalizes both slash
    ' kinds, so this prints the language folder that the first use of WADDirectories registered.
    Console.WriteLine("resolved: " & BExFileServices.ResolveFilename(WADDirectories.WADMDLANG))
    ' The tw prefix only resolves through BINamespaceManager.xmlnsmgr; SelectNodes with an unbound
    ' prefix throws. With no connection, ResourcesTests expects PT_TEMPLATE and PT_CASUAL_USER
    ' here.
    For Each node As XmlElement In Resources.DialogConfigNewXDoc.SelectNodes("//tw:layoutnode", BINamespaceManager.xmlnsmgr)
      Console.WriteLine("layout node: " & node.GetAttribute("typename"))
    Next
    Console.WriteLine("XSLT_IDENTITY_STRING length: " & Resources.XSLT_IDENTITY_STRING.Length)
    Console.WriteLine("MDXDocNode: " & Resources.MDXDocNode.Name)
    Console.WriteLine("TagListFileDoc: " & Resources.TagListFile.TagListFileDoc.DocumentElement.Name)
    For Each itemType As String In New String() {"TEXT_ITEM", "CHART_ITEM"}
      Console.WriteLine(itemType & " icon: " & Resources.WADImages.WADMDIconURN(itemType))
      Console.WriteLine(itemType & " preview: " & Resources.WADImages.WADMDItemPreviewPath(itemType))
    Next

    ' Application.Run blocks until the window closes, and its message loop is what delivers mouse
    ' and key presses to the wrappers.
    Application.Run(CreateWindow())
  End Sub

  Private Function CreateWindow() As Form
    Dim window As New Form With {.Text = "com.sap.bi.et.wad example", .Width = 420, .Height = 400}
    Dim tabs As New Forms.TabControl With {.Name = "tabs", .Left = 10, .Top = 130, .Width = 380, .Height = 80}
    For page As Integer = 1 To 3
      tabs.TabPages.Add(New Forms.TabPage With {.Name = "page" & page, .Text = "Page " & page})
    Next
    Dim tree As New Forms.TreeView With {.Name = "tree", .Left = 10, .Top = 220, .Width = 380, .Height = 120}
    ' The array constructor gives the Template node its two child nodes in one step.
    tree.Nodes.Add(New Forms.TreeNode("Template", New Forms.TreeNode() {New Forms.TreeNode("Item 1"), New Forms.TreeNode("Item 2")}))
    tree.ExpandAll()
    ' A Form has no layout of its own, so every control is placed by its explicit Left and Top, 30
    ' pixels apart.
    window.Controls.AddRange(New Control() {
      New Forms.Label With {.Name = "label", .Text = "Label", .Left = 10, .Top = 10},
      New Forms.AccessibleLabel With {.Name = "accessibleLabel", .Text = "AccessibleLabel", .Left = 10, .Top = 40, .Width = 200},
      New Forms.TextBox With {.Name = "textBox", .Text = "TextBox", .Left = 10, .Top = 70},
      New Forms.CheckBox With {.Name = "checkBox", .Text = "CheckBox", .Left = 10, .Top = 100},
      tabs, tree})
    Return window
  End Function

End Module
