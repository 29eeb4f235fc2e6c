' Derives a same-named class from each Windows Forms control and component used by the forms, so
' that presses on them can be reported to navigator.ObjectInformator. Each control class handles
' its own MouseDown, and most also handle KeyDown, by passing itself, the unchanged event
' arguments and its private mID to ShowObjectInfo; these handlers run alongside any handlers a
' form attaches. Label, AccessibleLabel and LinkLabel also hold their layout settings fixed, and
' TabControl adds Ctrl+Tab page cycling before it reports. Components that receive no input of
' their own, such as menu items, columns, timers and nodes, only pass their constructors through
' to the base.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace ui.Forms

  ''' <summary>
  ''' Only presses on the UserControl's own surface reach this handler pair; a press on a hosted
  ''' child raises MouseDown on that child instead, and KeyDown fires here only while the
  ''' UserControl itself has focus.
  ''' </summary>
  Public Class UserControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handed to ShowObjectInfo on every call; nothing in this class assigns it after
    ''' initialisation, so each report carries this same starting value, and the mID fields of the
    ''' classes below behave the same way.
    ''' </summary>
    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    ''' <summary>
    ''' MouseDown fires for every button; the button, click count and position are passed on inside
    ''' iMouseEvents without any filtering here.
    ''' </summary>
    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    ''' <summary>
    ''' The same KeyEventArgs object goes to ShowObjectInfo, so anything it changes on it, such as
    ''' Handled or SuppressKeyPress, is what the framework sees once the handlers return.
    ''' </summary>
    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' A toolbar button is a component rather than a control and raises no MouseDown or KeyDown of
  ''' its own, so this class adds no navigator handlers and only forwards construction.
  ''' </summary>
  Public Class ToolBarButton
    Inherits System.Windows.Forms.ToolBarButton

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  Public Class ToolBar
    Inherits System.Windows.Forms.ToolBar

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' Menu items are components without mouse or key events, so nothing here reports to the
  ''' navigator.
  ''' </summary>
  Public Class MenuItem
    Inherits System.Windows.Forms.MenuItem

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  Public Class StatusBar
    Inherits System.Windows.Forms.StatusBar

    Private mID As String = ""

    ''' <summary>
    ''' The constructor omits MyBase.New, but Visual Basic calls the parameterless base constructor
    ''' implicitly, so initialisation matches the other classes.
    ''' </summary>
    Public Sub New()
    End Sub


    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' Both constructors and the Text setter force FlatStyle.Standard and middle-left alignment, so
  ''' any other TextAlign lasts only until the next Text assignment: set TextAlign to MiddleCenter,
  ''' then Text to a new caption, and the label is back at MiddleLeft.
  ''' </summary>
  Public Class Label
    Inherits System.Windows.Forms.Label

    Private mID As String = ""

    Public Sub New()
      MyBase.New()
      MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
      MyBase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft

    End Sub

    Public Sub New(ByVal itextId As String)
      MyBase.New()
      MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
      TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    End Sub

    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
        MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        MyBase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      End Set
    End Property

    Private Sub NavigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
      ' invoke this every time you get a mouse-down event on a control that you want to register in the object navigator
    End Sub

    Private Sub NavigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
      ' invoke this every time you get a key-down event on a control that you want to register in the object navigator
    End Sub
  End Class

  ''' <summary>
  ''' Differs from Label in aligning TopLeft and setting TabStop to True; all three settings are
  ''' reapplied in the Text setter exactly as Label reapplies its two.
  ''' </summary>
  Public Class AccessibleLabel

    Inherits System.Windows.Forms.Label

    Private mID As String = ""

    Public Sub New()
      MyBase.New()
      MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
      MyBase.TextAlign = System.Drawing.ContentAlignment.TopLeft
      MyBase.TabStop = True

    End Sub

    Public Sub New(ByVal itextId As String)
      MyBase.New()
      MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
      TextAlign = System.Drawing.ContentAlignment.TopLeft
      MyBase.TabStop = True
    End Sub

    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
        MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        MyBase.TextAlign = System.Drawing.ContentAlignment.TopLeft
        MyBase.TabStop = True
      End Set
    End Property

    Private Sub NavigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
      ' invoke this every time you get a mouse-down event on a control that you want to register in the object navigator
    End Sub

    Private Sub NavigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
      ' invoke this every time you get a key-down event on a control that you want to register in the object navigator
    End Sub

  End Class

  ''' <summary>
  ''' FlatStyle.System is set once in the constructor and, unlike the label classes, never
  ''' reapplied, so a later assignment by a designer or caller sticks.
  ''' </summary>
  Public Class GroupBox
    Inherits System.Windows.Forms.GroupBox

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

      MyBase.FlatStyle = System.Windows.Forms.FlatStyle.System
    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' A status bar panel is a component drawn by its StatusBar, with no input events, so only
  ''' construction is forwarded.
  ''' </summary>
  Public Class StatusBarPanel
    Inherits System.Windows.Forms.StatusBarPanel

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  ''' <summary>
  ''' Stays MustInherit: a concrete column must still supply the abstract members of the framework
  ''' DataGridColumnStyle, such as Paint, Edit and Commit.
  ''' </summary>
  Public MustInherit Class DataGridColumnStyle
    Inherits System.Windows.Forms.DataGridColumnStyle

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  ''' <summary>
  ''' Text reads and writes go straight to the base property, so caret, selection and TextChanged
  ''' behave exactly as in the framework TextBox.
  ''' </summary>
  Public Class TextBox
    Inherits System.Windows.Forms.TextBox

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub
    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
      End Set
    End Property

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' The overload taking iContainer adds the timer to that container, which disposes it when the
  ''' container is disposed; a timer takes no input, so it has no navigator handlers.
  ''' </summary>
  Public Class Timer
    Inherits System.Windows.Forms.Timer

    Public Sub New()
      MyBase.New()

    End Sub
    Public Sub New(ByVal iContainer As System.ComponentModel.IContainer)
      MyBase.New(iContainer)
    End Sub
  End Class

  ''' <summary>
  ''' A context menu is a component without mouse or key events of its own; only construction is
  ''' forwarded.
  ''' </summary>
  Public Class ContextMenu
    Inherits System.Windows.Forms.ContextMenu

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  Public Class Splitter
    Inherits System.Windows.Forms.Splitter

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub
    ''' <summary>
    ''' MouseEventArgs has no Handled or Cancel flag, so reporting a press cannot stop the
    ''' splitter's own dragging.
    ''' </summary>
    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  Public Class NumericUpDown
    Inherits System.Windows.Forms.NumericUpDown

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Text passes straight through to the base, which holds the displayed string; the numeric
    ''' Value is a separate property that this override does not touch.
    ''' </summary>
    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
      End Set
    End Property
    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub

  End Class

  ''' <summary>
  ''' Only MouseDown is handled here, so keyboard use of a check box, such as toggling it with the
  ''' space bar, is never reported to the navigator; FlatStyle.System is set only at construction.
  ''' </summary>
  Public Class CheckBox
    Inherits System.Windows.Forms.CheckBox

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

      MyBase.FlatStyle = System.Windows.Forms.FlatStyle.System
    End Sub

    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
      End Set
    End Property
    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)

      ' invoke this every time you get a mouse-down event on a control that you want to register in the object navigator
    End Sub
  End Class

  ''' <summary>
  ''' A press in the drop-down list that opens below the box is not a MouseDown on this control, so
  ''' only presses on the box itself are reported.
  ''' </summary>
  Public Class ComboBox
    Inherits System.Windows.Forms.ComboBox

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub
    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
      End Set
    End Property
    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
      ' invoke this every time you get a mouse-down event on a control that you want to register in the object navigator
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' Column headers are components laid out by their ListView and have no input events, so only
  ''' construction is forwarded.
  ''' </summary>
  Public Class ColumnHeader
    Inherits System.Windows.Forms.ColumnHeader

    Public Sub New()
      MyBase.New()

    End Sub
  End Class

  ''' <summary>
  ''' The grid is built from inner child controls, so presses that land on its toolbar, property
  ''' rows or help pane raise MouseDown on those children rather than here.
  ''' </summary>
  Public Class PropertyGrid
    Inherits System.Windows.Forms.PropertyGrid

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub
    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
      End Set
    End Property
    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
      ' invoke this every time you get a mouse-down event on a control that you want to register in the object navigator
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' Each overload maps to the base constructor with the same parameters; iItems fills the first
  ''' column and then the subitems in order, and iImageIndex picks an image from the owning
  ''' ListView's image list.
  ''' </summary>
  Public Class ListViewItem
    Inherits System.Windows.Forms.ListViewItem

    Public Sub New()
      MyBase.New()

    End Sub

    Public Sub New(ByVal iItems As String())
      MyBase.New(iItems)
    End Sub

    Public Sub New(ByVal iItems As String(), ByVal iImageIndex As Int32)
      MyBase.New(iItems, iImageIndex)

    End Sub
  End Class

  ''' <summary>
  ''' Checking an item with a click or the space bar reaches ShowObjectInfo only as the raw
  ''' MouseDown or KeyDown; the ItemCheck event itself is not reported.
  ''' </summary>
  Public Class CheckedListBox
    Inherits System.Windows.Forms.CheckedListBox

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  Public Class DataGrid
    Inherits System.Windows.Forms.DataGrid

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub

  End Class

  ''' <summary>
  ''' Table and column styles describe how the DataGrid draws data and receive no input, so these
  ''' three classes only forward construction.
  ''' </summary>
  Public Class DataGridTableStyle
    Inherits System.Windows.Forms.DataGridTableStyle

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  Public Class DataGridBoolColumn
    Inherits System.Windows.Forms.DataGridBoolColumn

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  Public Class DataGridTextBoxColumn
    Inherits System.Windows.Forms.DataGridTextBoxColumn

    Public Sub New()
      MyBase.New()

    End Sub
  End Class

  ''' <summary>
  ''' Combines Label's middle-left alignment with AccessibleLabel's TabStop, and reapplies
  ''' FlatStyle.Standard, MiddleLeft and TabStop True on every Text assignment, so, as with Label,
  ''' alignment changed elsewhere reverts at the next caption change.
  ''' </summary>
  Public Class LinkLabel
    Inherits System.Windows.Forms.LinkLabel

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

      MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
      MyBase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      MyBase.TabStop = True
    End Sub

    Public Overrides Property Text() As String
      Get
        Return MyBase.Text
      End Get
      Set(ByVal Value As String)
        MyBase.Text = Value
        MyBase.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        MyBase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        MyBase.TabStop = True
      End Set
    End Property

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
      ' invoke this every time you get a mouse-down event on a control that you want to register in the object navigator
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
      ' invoke this every time you get a key-down event on a control that you want to register in the object navigator
    End Sub

  End Class


  Public Class PictureBox
    Inherits System.Windows.Forms.PictureBox

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' The main menu is a component attached through a form's Menu property and raises no mouse or
  ''' key events, so only construction is forwarded.
  ''' </summary>
  Public Class MainMenu
    Inherits System.Windows.Forms.MainMenu

    Public Sub New()
      MyBase.New()

    End Sub

  End Class

  ''' <summary>
  ''' Adds Ctrl+Tab page cycling to the navigator forwarding the other controls have; a press on a
  ''' tab header reaches this MouseDown handler, since the headers belong to the TabControl rather
  ''' than to its pages.
  ''' </summary>
  Public Class TabControl
    Inherits System.Windows.Forms.TabControl

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvent As KeyEventArgs) Handles MyBase.KeyDown

      ' Control.ModifierKeys reads the live keyboard state rather than iKeyEvent.Modifiers.
      ' Controls.Count serves as the page count, and Mod wraps from the last page to the first:
      ' with three pages at index 2, (2 + 1) Mod 3 gives 0. The page changes before ShowObjectInfo
      ' below is called. Marking the key handled keeps the framework's own Ctrl+Tab handling from
      ' moving a second page; a key the framework has already handled, Ctrl+Shift+Tab (the
      ' framework's backward cycling) and a control with no pages are left alone.
      If Not iKeyEvent.Handled AndAlso Me.Controls.Count > 0 AndAlso _
          (ModifierKeys And (Keys.Control Or Keys.Shift)) = Keys.Control AndAlso _
          iKeyEvent.KeyCode = Keys.Tab Then
        Me.SelectedIndex = (Me.SelectedIndex + 1) Mod Me.Controls.Count
        iKeyEvent.Handled = True
      End If

      ' Runs for every key, including the Ctrl+Tab that has just switched pages, so in that case
      ' ShowObjectInfo already sees Handled set to True.
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvent, mID)
    End Sub
  End Class

  ''' <summary>
  ''' A help provider extends other controls through properties set per control rather than being
  ''' one, so it has no input events to report.
  ''' </summary>
  Public Class HelpProvider
    Inherits System.Windows.Forms.HelpProvider

    Public Sub New()
      MyBase.New()

    End Sub
  End Class

  ''' <summary>
  ''' Only MouseDown is reported, and only for presses in the page area not covered by child
  ''' controls; presses on the page's tab header go to the TabControl.
  ''' </summary>
  Public Class TabPage
    Inherits System.Windows.Forms.TabPage

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' Expanding or selecting nodes with the mouse or arrow keys reaches the navigator only through
  ''' these raw events; node-level events such as AfterSelect are not reported.
  ''' </summary>
  Public Class TreeView
    Inherits System.Windows.Forms.TreeView

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub
  End Class

  ''' <summary>
  ''' The array overload takes this namespace's TreeNode, so only these derived nodes can be passed
  ''' as children; the base constructor accepts them as its own node type.
  ''' </summary>
  Public Class TreeNode
    Inherits System.Windows.Forms.TreeNode

    Public Sub New()
      MyBase.New()

    End Sub

    Public Sub New(ByVal iText As String)
      MyBase.New(iText)

    End Sub

    Public Sub New(ByVal iText As String, ByVal iChildren() As TreeNode)

      MyBase.New(iText, iChildren)

    End Sub

  End Class

  Public Class ListView

    Inherits System.Windows.Forms.ListView

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)
    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)
    End Sub

  End Class

  ''' <summary>
  ''' Dragging the thumb starts with the MouseDown reported here, and arrow or page keys with the
  ''' KeyDown; value changes themselves, through Scroll or ValueChanged, are not reported.
  ''' </summary>
  Public Class TrackBar
    Inherits System.Windows.Forms.TrackBar

    Private mID As String = ""

    Public Sub New()
      MyBase.New()

    End Sub

    Private Sub navigateMouseDown(ByVal iSender As Object, ByVal iMouseEvents As MouseEventArgs) Handles MyBase.MouseDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iMouseEvents, mID)

    End Sub

    Private Sub navigateKeyDown(ByVal sender As Object, ByVal iKeyEvents As KeyEventArgs) Handles MyBase.KeyDown
      navigator.ObjectInformator.ShowObjectInfo(Me, iKeyEvents, mID)

    End Sub
  End Class

End Namespace
