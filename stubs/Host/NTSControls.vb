' Stand-in for the ERP host framework's controls (NTS*): the suite's controls with the host's
' set-ups (caption, format, range, combo, check values, data field, zoom table).
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

#Region "Barre"
Public Class NTSBarManager
  Inherits BarManager
  Public Sub New()
  End Sub
  Public Sub New(ByVal c As System.ComponentModel.IContainer)
    MyBase.New(c)
  End Sub
End Class

Public Class NTSBar
  Inherits Bar
  ' Shows each item's caption as the tooltip of its button.
  Public Sub NTSSetToolTip()
    If Strip Is Nothing Then Return
    For Each v As ToolStripItem In Strip.Items
      v.ToolTipText = v.Text
    Next
  End Sub
End Class

Module NTSControlli
  ' Writes the control's value to its bound field when it differs from the field, ending an edit the
  ' row was left in; text that is not a value of the field (an empty number, a letter) is not written.
  Public Sub ScriviBinding(ByVal c As Control, ByVal strValore As String)
    For Each b As Binding In c.DataBindings
      Dim drv As DataRowView = TryCast(b.BindingManagerBase.Current, DataRowView)
      If drv Is Nothing OrElse NTSCStr(drv(b.BindingMemberInfo.BindingField)) <> strValore Then
        Try
          b.WriteValue()
          If drv IsNot Nothing AndAlso drv.IsEdit Then drv.EndEdit()
        Catch ex As Exception
        End Try
      End If
    Next
  End Sub
End Module

Public Class NTSBarButtonItem
  Inherits BarButtonItem
End Class

Public Class NTSBarSubItem
  Inherits BarSubItem
End Class

' A menu entry; with NTSIsCheckBox it toggles its check mark when clicked.
Public Class NTSBarMenuItem
  Inherits BarCheckItem
  Public NTSIsCheckBox As Boolean
  Protected Overrides Sub OnClick()
    If NTSIsCheckBox Then MyBase.OnClick()
  End Sub
End Class
#End Region

#Region "Controlli"
Public Class NTSPanel
  Inherits PanelControl
  Public NTSActiveTrasparency As Boolean
  Public ReadOnly LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
End Class

Public Class NTSGroupBox
  Inherits GroupControl
End Class

Public Class NTSTabControl
  Inherits DevExpress.XtraTab.XtraTabControl
End Class

Public Class NTSTabPage
  Inherits DevExpress.XtraTab.XtraTabPage
  Public Property Enable As Boolean
    Get
      Return Enabled
    End Get
    Set(ByVal value As Boolean)
      Enabled = value
    End Set
  End Property
End Class

Public Class NTSSplitter
  Inherits SplitterControl
End Class

Public Class NTSTreeView
  Inherits TreeView
End Class

Public Class NTSLabel
  Inherits Label
  Public NTSDbField As String = ""
  Public Tooltip As String = ""
End Class

Public Class NTSButton
  Inherits SimpleButton
  Public ImagePath As String = ""
  Public ImageText As String = ""
  Public Property NTSContextMenu As ContextMenuStrip
    Get
      Return ContextMenuStrip
    End Get
    Set(ByVal value As ContextMenuStrip)
      ContextMenuStrip = value
    End Set
  End Property
End Class

' Field of the company database a control is bound to, as "table.column".
Public Class NTSDbFieldInfo
  Public NTSDbField As String = ""
End Class

Public Class NTSCheckBox
  Inherits CheckEdit
  Public NTSCheckValue As String = "S"
  Public NTSUnCheckValue As String = "N"
  Public ReadOnly NTSText As New NTSDbFieldInfo
  ' A click of the user goes to the bound field.
  Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
    MyBase.OnCheckedChanged(e)
    If Focused Then ScriviBinding(Me, If(Checked, NTSCheckValue, NTSUnCheckValue))
  End Sub
  Public Sub NTSSetParam(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal strCheck As String, ByVal strUnCheck As String)
    NTSCheckValue = strCheck
    NTSUnCheckValue = strUnCheck
  End Sub
End Class

' Text box of the host: data field, format, previous value and zoom of the field.
Public Class NTSTextBox
  Inherits ButtonEdit
  Public NTSDbField As String = ""
  Public NTSFormat As String = ""
  Public NTSOldValue As String = ""
  Public NTSForzaVisZoom As Boolean
  Public NTSZoom As String = ""
  Public NTSTabella As Integer
  Public Sub NTSSetParamZoom(ByVal strZoom As String)
    NTSZoom = strZoom
  End Sub
  ' What the user types goes to the bound field.
  Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
    MyBase.OnTextChanged(e)
    If Focused Then ScriviBinding(Me, Text)
  End Sub
  Public Sub NTSSetParamTabe(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal nTabella As Integer, Optional ByVal bVuoto As Boolean = False)
    NTSTabella = nTabella
  End Sub
End Class

Public Class NTSTextBoxStr
  Inherits NTSTextBox
  Public Sub NTSSetParam(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal nMaxLen As Integer)
    Properties.MaxLength = nMaxLen
  End Sub
End Class

Public Class NTSTextBoxNum
  Inherits NTSTextBox
  Public dMin As Decimal = Decimal.MinValue
  Public dMax As Decimal = Decimal.MaxValue
  Public Property TextInt As Integer
    Get
      Return NTSCInt(Text)
    End Get
    Set(ByVal value As Integer)
      Text = value.ToString(If(NTSFormat = "", "0", NTSFormat))
    End Set
  End Property
  Public Sub NTSSetParam(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal strFormat As String, _
                              ByVal nLen As Integer, ByVal dMinimo As Decimal, ByVal dMassimo As Decimal)
    NTSFormat = strFormat
    Properties.MaxLength = nLen
    dMin = dMinimo
    dMax = dMassimo
  End Sub
End Class

Public Class NTSTextBoxData
  Inherits NTSTextBox
  Public Sub NTSSetParam(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal bVuoto As Boolean)
  End Sub
End Class
#End Region

#Region "Griglia"
Public Class NTSRepositoryItemText
  Inherits RepositoryItemTextEdit
  Public dMin As Decimal = Decimal.MinValue
  Public dMax As Decimal = Decimal.MaxValue
  Public bNumerico As Boolean
  Public bData As Boolean
End Class

Public Class NTSRepositoryItemMemo
  Inherits RepositoryItemMemoEdit
End Class

Public Class NTSRepositoryItemCheck
  Inherits RepositoryItemCheckEdit
End Class

Public Class NTSRepositoryItemComboBox
  Inherits RepositoryItemComboBox
End Class

Public Class NTSGrid
  Inherits DevExpress.XtraGrid.GridControl
  Public ReadOnly Property DefaultView As DevExpress.XtraGrid.Views.Base.BaseView
    Get
      Return MainView
    End Get
  End Property
End Class
#End Region
