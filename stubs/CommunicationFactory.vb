' Plain stand-in for the connection to the backend server of com.sap.bi.et.Communication, which is
' not rebuilt: a caller sets SAPConnection, and with none set Connected is False.
Namespace Communication

  Public Class CommunicationFactory

    Public Shared Property SAPConnection As SAPConnection

    Public Shared ReadOnly Property Connected() As Boolean
      Get
        Return SAPConnection IsNot Nothing
      End Get
    End Property

  End Class

  Public Class SAPConnection

    Public Property ServerVersion As String
    Public Property BWLanguage As String
    Public Property BWSystem As String

  End Class

End Namespace
