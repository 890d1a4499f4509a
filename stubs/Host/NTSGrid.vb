' Stand-in for the ERP host framework's grid view and columns: the column set-ups (caption,
' format, range, combo, check values, zoom table) and the row protocol the programs rely on.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls

Public Class NTSGridColumn
  Inherits GridColumn

  Public NTSZoom As String = ""
  Public NTSTabella As Integer
  Public ArtiPerFase As NTSGridColumn
  Public NTSRepositoryComboBox As NTSRepositoryItemComboBox
  Public NTSRepositoryItemCheck As NTSRepositoryItemCheck
  Public NTSRepositoryItemMemo As NTSRepositoryItemMemo
  Public NTSRepositoryItemText As NTSRepositoryItemText


  Private Sub SetText(ByVal strCaption As String, ByVal strFormat As String, ByVal nLen As Integer, ByVal bNum As Boolean, _
                      ByVal dMin As Decimal, ByVal dMax As Decimal)
    Caption = strCaption
    NTSRepositoryItemText = New NTSRepositoryItemText With {.DisplayFormat = strFormat, .bNumerico = bNum, .dMin = dMin, .dMax = dMax}
    NTSRepositoryItemText.MaxLength = If(bNum, 0, nLen)
    If bNum Then NTSRepositoryItemText.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    ColumnEdit = NTSRepositoryItemText
  End Sub

  Public Sub NTSSetParamSTR(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal nLen As Integer, ByVal bVuoto As Boolean)
    SetText(strCaption, "", nLen, False, 0, 0)
  End Sub

  Public Sub NTSSetParamNUM(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal strFormat As String, _
                                 ByVal nLen As Integer, Optional ByVal dMin As Decimal = Decimal.MinValue, _
                                 Optional ByVal dMax As Decimal = Decimal.MaxValue)
    SetText(strCaption, strFormat, nLen, True, dMin, dMax)
  End Sub

  Public Sub NTSSetParamDATA(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal bVuoto As Boolean, _
                                  Optional ByVal strTipo As String = "", Optional ByVal dtMin As Date = Nothing, _
                                  Optional ByVal dtMax As Date = Nothing)
    SetText(strCaption, "d", 10, False, 0, 0)
    NTSRepositoryItemText.bData = True
  End Sub

  Public Sub NTSSetParamNUMTabe(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal nTabella As Integer)
    SetText(strCaption, "0", 9, True, Decimal.MinValue, Decimal.MaxValue)
    NTSTabella = nTabella
  End Sub

  Public Sub NTSSetParamSTRTabe(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal nTabella As Integer, ByVal bVuoto As Boolean)
    SetText(strCaption, "", 0, False, 0, 0)
    NTSTabella = nTabella
  End Sub

  Public Sub NTSSetParamCMB(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal dtt As DataTable, _
                                 ByVal strDisplay As String, ByVal strValue As String)
    Caption = strCaption
    NTSRepositoryComboBox = New NTSRepositoryItemComboBox With {.DisplayMember = strDisplay, .ValueMember = strValue, .DataSource = dtt}
    ColumnEdit = NTSRepositoryComboBox
  End Sub

  Public Sub NTSSetParamCHK(ByVal oMenu As CLE__MENU, ByVal strCaption As String, ByVal strCheck As String, ByVal strUnCheck As String)
    Caption = strCaption
    NTSRepositoryItemCheck = New NTSRepositoryItemCheck With {.ValueChecked = strCheck, .ValueUnchecked = strUnCheck}
    ColumnEdit = NTSRepositoryItemCheck
  End Sub

  Public Sub NTSSetParamZoom(ByVal strZoom As String)
    NTSZoom = strZoom
  End Sub
End Class

' List shown over the grid (the units of the focused article).
Public Class NTSListCmb
  Inherits ListBox
  Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
    Dim bs As BindingSource = TryCast(DataSource, BindingSource)
    Dim dtt As DataTable = If(bs IsNot Nothing, TryCast(bs.DataSource, DataTable), TryCast(DataSource, DataTable))
    If dtt IsNot Nothing AndAlso dtt.Columns.Count > 0 Then DisplayMember = dtt.Columns(0).ColumnName
    MyBase.OnDataSourceChanged(e)
  End Sub
End Class

Public Class NTSGridView
  Inherits DevExpress.XtraGrid.Views.Grid.GridView

  Public oMenu As CLE__MENU
  Public NTSAllowInsert As Boolean = True
  Public NTSAllowUpdate As Boolean = True
  Public NTSAllowDelete As Boolean = True
  Public Enabled As Boolean = True
  Public NTSMenuContext As NTSBarSubItem
  Private oList As NTSListCmb
  Private bErroreMostrato As Boolean

  Public Event NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As RowAllowEventArgs)
  Public Event NTSFocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)
  Public Event NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As FocusedColumnChangedEventArgs)
  Public Event NTSCellEnter(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
  Public Event NTSCellLeave(ByVal sender As Object, ByVal e As BaseContainerValidateEditorEventArgs)

  Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String)
    oMenu = Menu
  End Sub

  Protected Overrides Sub OnAttach(ByVal g As DataGridView)
    AddHandler g.DataError, AddressOf Grid_DataError
    AddHandler g.CellEnter, Sub(s, e) RaiseEvent NTSCellEnter(Me, New System.ComponentModel.CancelEventArgs)
    AddHandler g.CellValidating, AddressOf Grid_CellValidating
  End Sub

  Private ReadOnly Property App As CLE__APP
    Get
      Return If(oMenu Is Nothing, CLE__APP.Corrente, oMenu.App)
    End Get
  End Property

  ' It opens under the focused cell, as a drop-down does: a pick goes to the cell and closes it, and
  ' so does leaving the cell.
  Public ReadOnly Property liListCmb As NTSListCmb
    Get
      If oList Is Nothing Then
        oList = New NTSListCmb With {.Visible = False, .Width = 80, .Height = 90}
        GridControl.Controls.Add(oList)
        oList.BringToFront()
        AddHandler oList.VisibleChanged, Sub(s, e)
                                           Dim c As DataGridViewCell = GridControl.Grid.CurrentCell
                                           If oList.Visible AndAlso c IsNot Nothing Then oList.Location = _
                                             GridControl.Grid.GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, False).Location + New Size(0, c.Size.Height)
                                         End Sub
        AddHandler oList.Click, Sub(s, e)
                                  SetFocusedValue(oList.Text)
                                  oList.Visible = False
                                  GridControl.Grid.Focus()
                                End Sub
        AddHandler GridControl.Leave, Sub(s, e) oList.Visible = False
      End If
      Return oList
    End Get
  End Property

  Public Function NTSGetCurrentDataRow() As DataRow
    Return GetDataRow(FocusedRowHandle)
  End Function

  ' A new row at the end of the list, focused on its first editable column, once the current row
  ' may be left.
  Public Sub NTSNuovo(ByVal strPar As String)
    Dim bs As BindingSource = TryCast(GridControl.DataSource, BindingSource)
    If Not NTSAllowInsert OrElse bs Is Nothing OrElse TypeOf bs.DataSource IsNot DataTable Then Return
    PostEditor()
    bs.EndEdit()
    If Not LasciaRiga(FocusedRowHandle) Then Return
    Dim dtt As DataTable = DirectCast(bs.DataSource, DataTable)
    dtt.Rows.Add(dtt.NewRow())
    GridControl.Grid.Focus()
    FocusedRowHandle = RowCount - 1
    Dim c As DevExpress.XtraGrid.Columns.GridColumn = Columns.Find(Function(x) x.GridColumn IsNot Nothing AndAlso x.GridColumn.Visible AndAlso x.IsEditable)
    If c IsNot Nothing Then FocusedColumn = c
  End Sub

  ' Abort when the row did not change, otherwise Yes (the window never asks: bAsk is False).
  Public Function NTSSalvaRigaCorrente(ByVal dc As BindingSource, ByVal bChanged As Boolean, ByVal bAsk As Boolean) As DialogResult
    PostEditor()
    dc.EndEdit()
    Return If(bChanged, DialogResult.Yes, DialogResult.Abort)
  End Function

  ' Deletes the current row, asking first when bAsk; False when declined.
  Public Function NTSDeleteRigaCorrente(ByVal dc As BindingSource, ByVal bAsk As Boolean, Optional ByRef dr As DataRow = Nothing) As Boolean
    If Not NTSAllowDelete OrElse dc.Current Is Nothing Then Return False
    If bAsk AndAlso App.MsgBoxInfoYesNo_DefYes(App.Tr(Me, 0, "Cancellare la riga corrente?")) <> DialogResult.Yes Then Return False
    PostEditor()
    dr = DirectCast(dc.Current, DataRowView).Row
    dc.RemoveCurrent()
    Return True
  End Function

  ' Asks before the current row is restored; False when declined.
  Public Function NTSRipristinaRigaCorrenteBefore(ByVal dc As BindingSource, ByVal bAsk As Boolean) As Boolean
    If dc.Current Is Nothing Then Return False
    If bAsk AndAlso App.MsgBoxInfoYesNo_DefYes(App.Tr(Me, 0, "Ripristinare la riga corrente?")) <> DialogResult.Yes Then Return False
    GridControl.Grid.CancelEdit()
    dc.CancelEdit()
    Return True
  End Function

  Public Sub NTSRipristinaRigaCorrenteAfter()
    GridControl.Grid.Refresh()
  End Sub

  Protected Overrides Sub OnFocusedRowChanged(ByVal e As FocusedRowChangedEventArgs)
    If oList IsNot Nothing Then oList.Visible = False
    MyBase.OnFocusedRowChanged(e)
    RaiseEvent NTSFocusedRowChanged(Me, e)
  End Sub

  Protected Overrides Sub OnFocusedColumnChanged(ByVal e As FocusedColumnChangedEventArgs)
    If oList IsNot Nothing Then oList.Visible = False
    MyBase.OnFocusedColumnChanged(e)
    RaiseEvent NTSFocusedColumnChanged(Me, e)
  End Sub

  Protected Overrides Sub OnBeforeLeaveRow(ByVal e As RowAllowEventArgs)
    MyBase.OnBeforeLeaveRow(e)
    If e.Allow Then RaiseEvent NTSBeforeRowUpdate(Me, e)
  End Sub

  ' The value typed in a cell: NTSCellLeave may change it; numbers outside the column's range and
  ' text that is not a number or a date are refused.
  Protected Overrides Sub OnValidatingEditor(ByVal e As BaseContainerValidateEditorEventArgs)
    RaiseEvent NTSCellLeave(Me, e)
    Dim r As NTSRepositoryItemText = TryCast(FocusedColumn.ColumnEdit, NTSRepositoryItemText)
    Dim strVal As String = NTSCStr(e.Value).Trim()
    If e.Valid AndAlso r IsNot Nothing AndAlso strVal <> "" Then
      Dim d As Decimal, dt As Date
      If r.bNumerico AndAlso (Not Decimal.TryParse(strVal, d) OrElse d < r.dMin OrElse d > r.dMax) Then
        e.Valid = False
        e.ErrorText = App.Tr(Me, 0, "Valore non valido per il campo " & FocusedColumn.Caption)
      ElseIf r.bData AndAlso Not Date.TryParse(strVal, dt) Then
        e.Valid = False
        e.ErrorText = App.Tr(Me, 0, "Data non valida per il campo " & FocusedColumn.Caption)
      End If
    End If
    MyBase.OnValidatingEditor(e)
  End Sub

  ' A value the row refuses (a check of the entity) is shown once a user action, also when the
  ' window commits the editor again, and the cell stays in edit.
  Private Sub Grid_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
    e.ThrowException = False
    e.Cancel = True
    If bErroreMostrato Then Return
    bErroreMostrato = True
    App.MsgBoxErr(If(e.Exception.InnerException, e.Exception).Message)
    GridControl.Grid.BeginInvoke(New Action(Sub() bErroreMostrato = False))
  End Sub

  ' A cell left without editing: NTSCellLeave may still change the value it keeps.
  Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs)
    If GridControl.Grid.IsCurrentCellInEditMode OrElse e.RowIndex < 0 Then Return
    Dim a As New BaseContainerValidateEditorEventArgs(e.FormattedValue)
    RaiseEvent NTSCellLeave(Me, a)
    If Not Equals(a.Value, e.FormattedValue) Then SetFocusedValue(a.Value)
  End Sub
End Class
