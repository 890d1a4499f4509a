' Stand-in for the DevExpress bars (not served here): a bar manager that shows its bars as tool
' strips on the form, with captions, glyphs, sub-menus and check items, and raises ItemClick from a
' click and from the item's shortcut.
Namespace DevExpress.XtraBars

  Public Enum BarDockStyle
    None
    Left
    Top
    Right
    Bottom
    Standalone
  End Enum

  Public Enum BarItemPaintStyle
    [Default]
    Standard
    Caption
    CaptionInMenu
    CaptionGlyph
  End Enum

  Public Class BarShortcut
    Public ReadOnly Key As Keys
    Public Sub New(ByVal k As Keys)
      Key = k
    End Sub
  End Class

  Public Class LinkPersistInfo
    Public ReadOnly Item As BarItem
    Public ReadOnly BeginGroup As Boolean
    Public Sub New(ByVal oItem As BarItem)
      Me.New(oItem, False)
    End Sub
    Public Sub New(ByVal oItem As BarItem, ByVal bBeginGroup As Boolean)
      Item = oItem
      BeginGroup = bBeginGroup
    End Sub
  End Class

  Public Class LinksInfo
    Inherits List(Of LinkPersistInfo)
  End Class

  Public Class ItemClickEventArgs
    Inherits EventArgs
    Public ReadOnly Item As BarItem
    Public Sub New(ByVal oItem As BarItem)
      Item = oItem
    End Sub
  End Class

  Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

  Public Class BarItem
    Inherits System.ComponentModel.Component
    Public Id As Integer
    Public Name As String = ""
    Public ItemShortcut As BarShortcut
    Public PaintStyle As BarItemPaintStyle
    ''' <summary>
    ''' No code in this stub reads it, and a click always closes the open menus, while DevExpress
    ''' keeps the sub-menu open when it is False.
    ''' </summary>
    Public CloseSubMenuOnClick As Boolean = True
    Public Event ItemClick As ItemClickEventHandler
    ' The strip items that show this item (a toolbar button or a menu entry).
    Protected ReadOnly oViews As New List(Of ToolStripItem)
    Private strCaption As String = ""
    Private oGlyph As Image
    Private bEnabled As Boolean = True
    Private bVisible As Boolean = True

    Public Property Caption As String
      Get
        Return strCaption
      End Get
      Set(ByVal value As String)
        strCaption = value
        For Each v As ToolStripItem In oViews : v.Text = value : Next
      End Set
    End Property
    Public Property Glyph As Image
      Get
        Return oGlyph
      End Get
      Set(ByVal value As Image)
        oGlyph = value
        For Each v As ToolStripItem In oViews : v.Image = value : Next
      End Set
    End Property
    Public Property Enabled As Boolean
      Get
        Return bEnabled
      End Get
      Set(ByVal value As Boolean)
        bEnabled = value
        For Each v As ToolStripItem In oViews : v.Enabled = value : Next
      End Set
    End Property
    Public Property Visible As Boolean
      Get
        Return bVisible
      End Get
      Set(ByVal value As Boolean)
        bVisible = value
        For Each v As ToolStripItem In oViews : v.Visible = value : Next
      End Set
    End Property

    ' The path of the item's image in the host's set-up; an empty path leaves the glyph.
    Public WriteOnly Property GlyphPath As String
      Set(ByVal value As String)
        If value <> "" Then Glyph = Image.FromFile(value)
      End Set
    End Property

    ' Raises ItemClick as a click on the item would, when the item is enabled and visible.
    Public Overridable Sub PerformClick()
      If Not (bEnabled AndAlso bVisible) Then Return
      OnClick()
      RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
    End Sub

    Protected Overridable Sub OnClick()
    End Sub

    Friend Overridable Function CreateView(ByVal bInMenu As Boolean) As ToolStripItem
      Dim v As ToolStripItem
      If bInMenu Then
        v = New ToolStripMenuItem(strCaption, oGlyph)
      Else
        v = New ToolStripButton(strCaption, oGlyph)
        v.DisplayStyle = If(PaintStyle = BarItemPaintStyle.CaptionInMenu AndAlso oGlyph IsNot Nothing, ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.ImageAndText)
      End If
      Return Attach(v)
    End Function

    Friend Function Attach(ByVal v As ToolStripItem) As ToolStripItem
      v.Name = Name
      v.Enabled = bEnabled
      v.Visible = bVisible
      If ItemShortcut IsNot Nothing AndAlso TypeOf v Is ToolStripMenuItem Then
        DirectCast(v, ToolStripMenuItem).ShortcutKeyDisplayString = New KeysConverter().ConvertToString(ItemShortcut.Key)
      End If
      If Not TypeOf Me Is BarSubItem Then
        AddHandler v.Click, Sub()
                              ChiudiMenu(v)
                              PerformClick()
                            End Sub
      End If
      oViews.Add(v)
      Return v
    End Function

    ' Closes the drop-downs (the toolbar's overflow too) that the item was picked from.
    Private Shared Sub ChiudiMenu(ByVal v As ToolStripItem)
      Dim d As ToolStripDropDown = TryCast(v.GetCurrentParent(), ToolStripDropDown)
      While d IsNot Nothing
        d.Close(ToolStripDropDownCloseReason.ItemClicked)
        d = If(d.OwnerItem Is Nothing, Nothing, TryCast(d.OwnerItem.GetCurrentParent(), ToolStripDropDown))
      End While
    End Sub
  End Class

  Public Class BarButtonItem
    Inherits BarItem
  End Class

  Public Class BarCheckItem
    Inherits BarItem
    Private bChecked As Boolean
    Public Event CheckedChanged As ItemClickEventHandler
    Public Property Checked As Boolean
      Get
        Return bChecked
      End Get
      Set(ByVal value As Boolean)
        If bChecked = value Then Return
        bChecked = value
        For Each v As ToolStripItem In oViews
          If TypeOf v Is ToolStripMenuItem Then DirectCast(v, ToolStripMenuItem).Checked = value
          If TypeOf v Is ToolStripButton Then DirectCast(v, ToolStripButton).Checked = value
        Next
        RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
      End Set
    End Property
    Protected Overrides Sub OnClick()
      Checked = Not bChecked
    End Sub
    Friend Overrides Function CreateView(ByVal bInMenu As Boolean) As ToolStripItem
      Dim v As ToolStripItem = MyBase.CreateView(bInMenu)
      If TypeOf v Is ToolStripMenuItem Then DirectCast(v, ToolStripMenuItem).Checked = bChecked
      Return v
    End Function
  End Class

  Public Class BarSubItem
    Inherits BarItem
    Public ReadOnly LinksPersistInfo As New LinksInfo
    Friend Overrides Function CreateView(ByVal bInMenu As Boolean) As ToolStripItem
      Dim v As ToolStripDropDownItem
      If bInMenu Then
        v = New ToolStripMenuItem(Caption, Glyph)
      Else
        v = New ToolStripDropDownButton(Caption, Glyph)
      End If
      Bar.AddLinks(v.DropDownItems, LinksPersistInfo, True)
      Return Attach(v)
    End Function
  End Class

  Public Class BarOptions
    Public AllowQuickCustomization As Boolean
    Public DisableClose As Boolean
    Public DrawDragBorder As Boolean
    Public UseWholeRow As Boolean
  End Class

  Public Class Bar
    Public BarName As String = ""
    Public DockCol As Integer
    Public DockRow As Integer
    Public DockStyle As BarDockStyle = BarDockStyle.Top
    Public Text As String = ""
    Public ReadOnly LinksPersistInfo As New LinksInfo
    Public ReadOnly OptionsBar As New BarOptions
    Public Strip As ToolStrip

    Friend Shared Sub AddLinks(ByVal items As ToolStripItemCollection, ByVal links As LinksInfo, ByVal bInMenu As Boolean)
      For Each l As LinkPersistInfo In links
        If l.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator)
        items.Add(l.Item.CreateView(bInMenu))
      Next
    End Sub

    Friend Function CreateStrip() As ToolStrip
      ' Every strip docks at the top here, and DockStyle, DockRow and DockCol go unread, unlike
      ' DevExpress, which places each bar by them; a bar meant for the bottom still shows at the
      ' top.
      Strip = New ToolStrip With {.Name = BarName, .Text = Text, .GripStyle = ToolStripGripStyle.Hidden, .Dock = Windows.Forms.DockStyle.Top}
      AddLinks(Strip.Items, LinksPersistInfo, False)
      Return Strip
    End Function
  End Class

  Public Class BarDockControl
    Inherits Panel
  End Class

  Public Class BarManager
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize
    Implements IMessageFilter

    Public ReadOnly Bars As New List(Of Bar)
    Public ReadOnly Items As New List(Of BarItem)
    Public ReadOnly DockControls As New List(Of BarDockControl)
    Public AllowCustomization As Boolean
    Public MaxItemId As Integer
    Private oForm As Control

    Public Sub New()
    End Sub
    Public Sub New(ByVal c As System.ComponentModel.IContainer)
      c.Add(Me)
    End Sub

    Public Property Form As Control
      Get
        Return oForm
      End Get
      Set(ByVal value As Control)
        oForm = value
        Dim f As Form = TryCast(value, Form)
        If f IsNot Nothing Then
          f.KeyPreview = True
          AddHandler f.KeyDown, AddressOf Form_KeyDown
          Application.AddMessageFilter(Me)
          AddHandler f.FormClosed, Sub() Application.RemoveMessageFilter(Me)
        End If
      End Set
    End Property

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    ' Docks the dock controls at the top, bottom, left and right of the form, in the order they
    ' were added, and shows each bar as a tool strip in the top one.
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
      If oForm Is Nothing Then Return
      Dim docks() As DockStyle = {DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right}
      For i As Integer = 0 To Math.Min(DockControls.Count, docks.Length) - 1
        DockControls(i).Dock = docks(i)
        DockControls(i).Size = New Size(0, 0)
      Next
      Dim oTop As Control = If(DockControls.Count > 0, DockControls(0), oForm)
      For Each b As Bar In Bars
        If b.Strip IsNot Nothing Then Continue For
        oTop.Controls.Add(b.CreateStrip())
      Next
      If oTop IsNot oForm Then oTop.Height = oTop.Controls.Cast(Of Control).Sum(Function(c) c.PreferredSize.Height)
    End Sub

    ' Finds the enabled, visible item whose shortcut is the key and clicks it.
    Public Function ProcessShortcut(ByVal keyData As Keys) As Boolean
      For Each it As BarItem In Items
        If it.ItemShortcut IsNot Nothing AndAlso it.ItemShortcut.Key = keyData AndAlso it.Enabled AndAlso it.Visible Then
          it.PerformClick()
          Return True
        End If
      Next
      Return False
    End Function

    ' A key pressed in any control of the form (also an open cell editor) reaches the shortcuts.
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
      If m.Msg <> &H100 AndAlso m.Msg <> &H104 Then Return False
      Dim c As Control = Control.FromChildHandle(m.HWnd)
      If c Is Nothing OrElse c.FindForm() IsNot oForm Then Return False
      Return ProcessShortcut(CType(m.WParam.ToInt32(), Keys) Or Control.ModifierKeys)
    End Function

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
      If ProcessShortcut(e.KeyData) Then
        e.Handled = True
        e.SuppressKeyPress = True
      End If
    End Sub
  End Class

End Namespace
