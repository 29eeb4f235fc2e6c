Imports System.Windows.Forms
Imports com.sap.bi.et.common.appl

Namespace ui.navigator

  ''' <summary>
  ''' The object navigator: the ui.Forms wrappers report every mouse and key press on themselves here.
  ''' </summary>
  Public Class ObjectInformator

    ''' <summary>
    ''' Shows the info of the pressed object as one log line: its type, its Name, the wrapper's ID
    ''' and the event, a mouse button with its position or the key data.
    ''' </summary>
    Public Shared Sub ShowObjectInfo(ByVal iObject As Object, ByVal iEvent As EventArgs, ByVal iID As String)
      Dim info As String = "ObjectInformator: " & iObject.GetType().Name
      If TypeOf iObject Is Control Then info &= " Name=" & CType(iObject, Control).Name
      info &= " ID=" & iID

      If TypeOf iEvent Is MouseEventArgs Then
        Dim mouse As MouseEventArgs = CType(iEvent, MouseEventArgs)
        info &= " MouseDown " & mouse.Button.ToString() & " at " & mouse.X & "," & mouse.Y
      ElseIf TypeOf iEvent Is KeyEventArgs Then
        info &= " KeyDown " & CType(iEvent, KeyEventArgs).KeyData.ToString()
      End If

      Log.Push(info)
    End Sub

  End Class

End Namespace
