' Stand-in for the outside message service of com.sap.bi.et.common: a modal message box.
Imports System.Windows.Forms

Namespace common

  Public Class Message

    Public Shared Sub MsgBox(ByVal iText As String)
      MessageBox.Show(iText)
    End Sub

  End Class

End Namespace
