' Stand-in for the outside settings of com.sap.bi.et.common: values from the appSettings of the
' running program's .config.
Imports System.Configuration

Namespace common

  Public Class PubSettings

    Public Class AppSettings

      Public Shared ReadOnly Property MetaDataVersion() As String
        Get
          Return ConfigurationManager.AppSettings("MetaDataVersion")
        End Get
      End Property

    End Class

  End Class

End Namespace
