Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Forms = com.sap.bi.et.wad.ui.Forms

Public Class FormsTests

  ''' <summary>
  ''' The base Control method is looked up by name, and Invoke dispatches virtually, so the
  ''' wrapper's override of the protected handler runs.
  ''' </summary>
  Private Shared Sub Raise(ByVal iControl As Control, ByVal iHandler As String, ByVal iEvent As EventArgs)
    GetType(Control).GetMethod(iHandler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(iControl, New Object() {iEvent})
  End Sub

  ''' <summary>
  ''' DoEvents lets the shown window process its queued messages; the 10 ms sleep keeps the loop
  ''' from spinning.
  ''' </summary>
  Private Shared Sub Pump(ByVal iMilliseconds As Integer)
    Dim watch As Stopwatch = Stopwatch.StartNew()
    While watch.ElapsedMilliseconds < iMilliseconds
      Application.DoEvents()
      Threading.Thread.Sleep(10)
    End While
  End Sub

  ''' <summary>
  ''' Types the keys into the window through xdotool, then lets the window handle them.
  ''' </summary>
  Private Shared Sub Press(ByVal iWindow As Form, ByVal iKeys As String)
    ' This needs an X display and xdotool on the path; windowfocus --sync waits until the window
    ' has focus before the keys are sent.
    Process.Start("xdotool", "windowfocus --sync " & iWindow.Handle.ToInt64() & " key " & iKeys).WaitForExit()
    ' The keys arrive asynchronously after xdotool exits, so the window gets 300 ms to handle
    ' them.
    Pump(300)
  End Sub

  <Fact>
  Public Sub PressesReachTheNavigator()
    Dim box As New Forms.TextBox With {.Name = "box"}
    Dim errors As TextWriter = Console.Error
    Dim captured As New StringWriter()
    ' The navigator logs through Log.Push, which writes to standard error, so the lines are
    ' captured here and the writer is restored in Finally.
    Console.SetError(captured)
    Try
      Raise(box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 3, 4, 0))
      Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.A))
    Finally
      Console.SetError(errors)
    End Try
    Dim lines() As String = captured.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    ' Nothing follows ID= because no ID reaches the navigator. The mouse event's X=3 and Y=4
    ' appear as 3,4, and Control Or A prints as A, Control.
    Assert.Equal(New String() {"ObjectInformator: TextBox Name=box ID= MouseDown Left at 3,4",
                               "ObjectInformator: TextBox Name=box ID= KeyDown A, Control"}, lines)
  End Sub

  <Fact>
  Public Sub TextSettersResetTheAlignment()
    ' The initializer sets TextAlign before Text, so the asserts show that the Text setter
    ' overrides an earlier alignment.
    Dim label As New Forms.Label With {.TextAlign = ContentAlignment.BottomRight}
    label.Text = "label"
    Assert.Equal(ContentAlignment.MiddleLeft, label.TextAlign)

    ' AccessibleLabel resets to TopLeft rather than MiddleLeft, and it also turns TabStop back on.
    Dim accessible As New Forms.AccessibleLabel With {.TextAlign = ContentAlignment.BottomRight, .TabStop = False}
    accessible.Text = "accessible"
    Assert.Equal(ContentAlignment.TopLeft, accessible.TextAlign)
    Assert.True(accessible.TabStop)

    Dim link As New Forms.LinkLabel With {.TextAlign = ContentAlignment.BottomRight, .TabStop = False}
    link.Text = "link"
    Assert.Equal(ContentAlignment.MiddleLeft, link.TextAlign)
    Assert.True(link.TabStop)
  End Sub

  ''' <summary>
  ''' Real keys under the X display: xdotool focuses the window and types the keys. An exception
  ''' in a key handler is collected instead of reaching the framework's error dialog.
  ''' </summary>
  <Fact>
  Public Sub CtrlTabMovesOnePageAndWraps()
    Dim window As New Form()
    Dim tabs As New Forms.TabControl()
    For page As Integer = 0 To 2
      tabs.TabPages.Add(New Forms.TabPage With {.Text = "Page " & page})
    Next
    ' A TabControl with no pages, set apart at Left 250, tests Ctrl+Tab when there is no page to
    ' move to.
    Dim empty As New Forms.TabControl With {.Left = 250}
    window.Controls.Add(tabs)
    window.Controls.Add(empty)
    Dim failures As New List(Of Exception)
    ' Exceptions from key handlers run by the message loop go to ThreadException and are collected
    ' here, not left to the framework's error dialog.
    Dim collect As New Threading.ThreadExceptionEventHandler(Sub(sender, e) failures.Add(e.Exception))
    AddHandler Application.ThreadException, collect
    Try
      window.Show()
      ' Starting at 1, Ctrl+Tab gives 2, then wraps to 0, and Ctrl+Shift+Tab wraps back to 2.
      tabs.SelectedIndex = 1
      tabs.Focus()
      Pump(300)
      Dim seen As New List(Of Integer)
      For Each typed As String In New String() {"ctrl+Tab", "ctrl+Tab", "ctrl+shift+Tab"}
        Press(window, typed)
        seen.Add(tabs.SelectedIndex)
      Next
      Assert.Equal(New Integer() {2, 0, 2}, seen)

      empty.Focus()
      Press(window, "ctrl+Tab")
      ' Mono's own TabControl also divides by zero here; only the wrapper's handler is checked.
      Assert.DoesNotContain(failures, Function(f) f.TargetSite.DeclaringType Is GetType(Forms.TabControl))
    Finally
      ' The handler is removed and the window closed so that later tests get neither.
      RemoveHandler Application.ThreadException, collect
      window.Close()
    End Try
  End Sub

End Class
