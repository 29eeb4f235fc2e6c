' Stand-in for the outside XML services of com.sap.bi.et.common.BExXMLServices: an XmlDocument that
' loads URNs, and the namespace manager that binds the metadata files' tw prefix.
Imports System.Xml

Namespace common.BExXMLServices

  Public Class BExXMLDoc
    Inherits XmlDocument

    Public Sub LoadFile(ByVal iURN As String)
      LoadFileFN(BExFileServices.ResolveFilename(iURN))
    End Sub

    Public Sub LoadFileFN(ByVal iFilename As String)
      Load(iFilename)
    End Sub

  End Class

  Public Class BINamespaceManager

    Public Shared ReadOnly xmlnsmgr As XmlNamespaceManager = CreateManager()

    Private Shared Function CreateManager() As XmlNamespaceManager
      Dim manager As New XmlNamespaceManager(New NameTable())
      manager.AddNamespace("tw", "urn:bexwad:tw")
      Return manager
    End Function

  End Class

End Namespace
