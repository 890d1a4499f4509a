' Stand-in for the DevExpress grid views (not served here): the view keeps the columns and the
' focus of a grid control and raises the focus, cell and row events from the DataGridView's.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns

Namespace DevExpress.XtraGrid.Views.Base

  Public Enum ShowFilterPanelMode
    [Default]
    ShowAlways
    Never
  End Enum

  Public Class RowAllowEventArgs
    Inherits EventArgs
    Public ReadOnly RowHandle As Integer
    Public Allow As Boolean = True
    Public Sub New(ByVal nRow As Integer, ByVal bAllow As Boolean)
      RowHandle = nRow
      Allow = bAllow
    End Sub
  End Class

  Public Class FocusedRowChangedEventArgs
    Inherits EventArgs
    Public ReadOnly PrevFocusedRowHandle As Integer
    Public ReadOnly FocusedRowHandle As Integer
    Public Sub New(ByVal nPrev As Integer, ByVal nNew As Integer)
      PrevFocusedRowHandle = nPrev
      FocusedRowHandle = nNew
    End Sub
  End Class

  Public Class FocusedColumnChangedEventArgs
    Inherits EventArgs
    Public ReadOnly PrevFocusedColumn As GridColumn
    Public ReadOnly FocusedColumn As GridColumn
    Public Sub New(ByVal oPrev As GridColumn, ByVal oNew As GridColumn)
      PrevFocusedColumn = oPrev
      FocusedColumn = oNew
    End Sub
  End Class

  Public Class CellValueChangedEventArgs
    Inherits EventArgs
    Public ReadOnly RowHandle As Integer
    Public ReadOnly Column As GridColumn
    Public ReadOnly Value As Object
    Public Sub New(ByVal nRow As Integer, ByVal oCol As GridColumn, ByVal oValue As Object)
      RowHandle = nRow
      Column = oCol
      Value = oValue
    End Sub
  End Class

  Public Class BaseView
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize
    Public Name As String = ""
    Public GridControl As GridControl
    Public ActiveFilterEnabled As Boolean
    Public CustomizationFormBounds As Rectangle
    ''' <summary>
    ''' BeginInit and EndInit do nothing in this stub, unlike the DevExpress view, which holds back
    ''' its layout updates from BeginInit until EndInit.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
  End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

  Public Enum NewItemRowPosition
    None
    Top
    Bottom
  End Enum

  Public Enum GroupFooterShowMode
    Hidden
    VisibleIfExpanded
    VisibleAlways
  End Enum

  Public Class GridOptionsView
    Public ShowGroupPanel As Boolean = True
    Public ShowFilterPanelMode As Base.ShowFilterPanelMode
    Public NewItemRowPosition As NewItemRowPosition
    Public ColumnAutoWidth As Boolean = True
    Public EnableAppearanceEvenRow As Boolean
  End Class
  Public Class GridOptionsSelection
    Public EnableAppearanceFocusedRow As Boolean = True
  End Class
  Public Class GridOptionsNavigation
    Public UseTabKey As Boolean = True
    Public EnterMoveNextColumn As Boolean
  End Class
  Public Class GridOptionsFilter
    Public AllowFilterEditor As Boolean = True
  End Class
  Public Class GridOptionsCustomization
    Public AllowRowSizing As Boolean
  End Class
  Public Class GridViewAppearances
    Public ReadOnly FocusedCell As New AppearanceObject
  End Class

  Public Class GridView
    Inherits Base.BaseView

    Public ReadOnly Columns As GridColumnCollection
    Public ReadOnly OptionsView As New GridOptionsView
    Public ReadOnly OptionsSelection As New GridOptionsSelection
    Public ReadOnly OptionsNavigation As New GridOptionsNavigation
    Public ReadOnly OptionsFilter As New GridOptionsFilter
    Public ReadOnly OptionsCustomization As New GridOptionsCustomization
    Public ReadOnly Appearance As New GridViewAppearances
    Public GroupFooterShowMode As GroupFooterShowMode
    Public RowHeight As Integer = -1
    Public MinRowHeight As Integer
    Public Event CellValueChanging(ByVal sender As Object, ByVal e As Base.CellValueChangedEventArgs)
    Protected nPrevRow As Integer = GridControl.InvalidRowHandle
    Protected oPrevCol As GridColumn
    Private bRifiutata As Boolean

    Public Sub New()
      Columns = New GridColumnCollection(Me)
    End Sub

    Public ReadOnly Property Grid As DataGridView
      Get
        Return If(GridControl Is Nothing, Nothing, GridControl.Grid)
      End Get
    End Property

    Friend Sub Attach(ByVal g As GridControl)
      GridControl = g
      Dim d As DataGridView = g.Grid
      AddHandler d.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
      AddHandler d.EditingControlShowing, AddressOf Grid_EditingControlShowing
      OnAttach(d)
    End Sub

    Protected Overridable Sub OnAttach(ByVal d As DataGridView)
    End Sub

    ' Makes the DataGridView columns from the columns of the view, in their visible order.
    Public Overridable Sub BuildColumns()
      If Grid Is Nothing Then Return
      Dim oSource As Object = Grid.DataSource
      Grid.DataSource = Nothing
      Grid.Columns.Clear()
      Dim cols As New List(Of GridColumn)(Columns)
      cols.Sort(Function(a, b) If(a.VisibleIndex < 0, 9999, a.VisibleIndex).CompareTo(If(b.VisibleIndex < 0, 9999, b.VisibleIndex)))
      For Each c As GridColumn In cols
        Grid.Columns.Add(c.CreateGridColumn())
      Next
      Grid.DataSource = oSource
    End Sub

    Protected Function ColumnOf(ByVal nCol As Integer) As GridColumn
      If Grid Is Nothing OrElse nCol < 0 OrElse nCol >= Grid.Columns.Count Then Return Nothing
      Return TryCast(Grid.Columns(nCol).Tag, GridColumn)
    End Function

    Public ReadOnly Property RowCount As Integer
      Get
        Return If(Grid Is Nothing, 0, Grid.Rows.Count)
      End Get
    End Property

    Public Property FocusedRowHandle As Integer
      Get
        If Grid Is Nothing OrElse Grid.CurrentCell Is Nothing Then Return GridControl.InvalidRowHandle
        Return Grid.CurrentCell.RowIndex
      End Get
      Set(ByVal value As Integer)
        If Grid Is Nothing OrElse value < 0 OrElse value >= Grid.Rows.Count Then Return
        Dim nCol As Integer = If(Grid.CurrentCell Is Nothing, FirstVisibleColumn(), Grid.CurrentCell.ColumnIndex)
        If nCol >= 0 Then Grid.CurrentCell = Grid(nCol, value)
      End Set
    End Property

    Private Function FirstVisibleColumn() As Integer
      For Each c As DataGridViewColumn In Grid.Columns
        If c.Visible Then Return c.Index
      Next
      Return -1
    End Function

    Public Property FocusedColumn As GridColumn
      Get
        If Grid IsNot Nothing AndAlso Grid.CurrentCell IsNot Nothing Then Return ColumnOf(Grid.CurrentCell.ColumnIndex)
        If oPrevCol Is Nothing AndAlso Grid IsNot Nothing Then oPrevCol = ColumnOf(FirstVisibleColumn())
        Return oPrevCol
      End Get
      Set(ByVal value As GridColumn)
        If value Is Nothing OrElse value.GridColumn Is Nothing OrElse Not value.GridColumn.Visible Then Return
        If Grid.CurrentCell IsNot Nothing Then
          Grid.CurrentCell = Grid(value.GridColumn.Index, Grid.CurrentCell.RowIndex)
        Else
          oPrevCol = value
        End If
      End Set
    End Property

    Public Property LeftCoord As Integer
      Get
        Return If(Grid Is Nothing, 0, Grid.HorizontalScrollingOffset)
      End Get
      Set(ByVal value As Integer)
        If Grid IsNot Nothing AndAlso Grid.Columns.Count > 0 Then Grid.HorizontalScrollingOffset = value
      End Set
    End Property

    ' The grid has the focus of its window (the window's active control), also while a dialog of
    ' the window is open.
    Public ReadOnly Property Focused As Boolean
      Get
        If GridControl Is Nothing OrElse GridControl.FindForm() Is Nothing Then Return False
        Dim c As Control = GridControl.FindForm().ActiveControl
        While TypeOf c Is ContainerControl AndAlso c IsNot GridControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
          c = DirectCast(c, ContainerControl).ActiveControl
        End While
        While c IsNot Nothing AndAlso c IsNot GridControl
          c = c.Parent
        End While
        Return c IsNot Nothing
      End Get
    End Property

    Public Sub Focus()
      If GridControl IsNot Nothing Then GridControl.Grid.Focus()
    End Sub

    Public Function GetDataRow(ByVal nRow As Integer) As DataRow
      If Grid Is Nothing OrElse nRow < 0 OrElse nRow >= Grid.Rows.Count Then Return Nothing
      Dim v As DataRowView = TryCast(Grid.Rows(nRow).DataBoundItem, DataRowView)
      Return If(v Is Nothing, Nothing, v.Row)
    End Function

    Private Function FieldOf(ByVal oCol As Object) As String
      If TypeOf oCol Is GridColumn Then Return DirectCast(oCol, GridColumn).FieldName
      Dim c As GridColumn = Columns(CStr(oCol))
      Return If(c Is Nothing, CStr(oCol), c.FieldName)
    End Function

    Public Function GetRowCellValue(ByVal nRow As Integer, ByVal oCol As Object) As Object
      Dim dr As DataRow = GetDataRow(nRow)
      If dr Is Nothing OrElse Not dr.Table.Columns.Contains(FieldOf(oCol)) Then Return Nothing
      Return dr(FieldOf(oCol))
    End Function

    Public Function GetRowCellDisplayText(ByVal nRow As Integer, ByVal oCol As Object) As String
      Dim c As GridColumn = If(TypeOf oCol Is GridColumn, DirectCast(oCol, GridColumn), Columns(CStr(oCol)))
      If Grid Is Nothing OrElse c Is Nothing OrElse c.GridColumn Is Nothing OrElse nRow < 0 OrElse nRow >= Grid.Rows.Count Then Return ""
      Return If(Grid(c.GridColumn.Index, nRow).FormattedValue, "").ToString()
    End Function

    Public Function GetFocusedRowCellValue(ByVal oCol As Object) As Object
      Return GetRowCellValue(FocusedRowHandle, oCol)
    End Function

    ''' <summary>
    ''' Writes straight into the bound DataRow and raises no CellValueChanged event. The DevExpress
    ''' view raises CellValueChanged after a value is set this way.
    ''' </summary>
    Public Sub SetFocusedRowCellValue(ByVal oCol As Object, ByVal oValue As Object)
      Dim dr As DataRow = GetDataRow(FocusedRowHandle)
      If dr Is Nothing Then Return
      Dim strField As String = FieldOf(oCol)
      If Grid.IsCurrentCellInEditMode AndAlso FocusedColumn IsNot Nothing AndAlso FocusedColumn.FieldName = strField Then Grid.CancelEdit() : Grid.EndEdit()
      dr(strField) = If(oValue Is Nothing OrElse (TypeOf oValue Is String AndAlso CStr(oValue) = "" AndAlso dr.Table.Columns(strField).DataType IsNot GetType(String)), DBNull.Value, oValue)
      Grid.InvalidateRow(FocusedRowHandle)
    End Sub

    Public Sub SetFocusedValue(ByVal oValue As Object)
      If FocusedColumn IsNot Nothing Then SetFocusedRowCellValue(FocusedColumn, oValue)
    End Sub

    ' The value in the open editor, or the focused cell's value when no editor is open.
    Public Property EditingValue As Object
      Get
        If Grid Is Nothing OrElse Grid.CurrentCell Is Nothing Then Return Nothing
        If Grid.IsCurrentCellInEditMode Then Return Grid.CurrentCell.EditedFormattedValue
        Return Grid.CurrentCell.Value
      End Get
      Set(ByVal value As Object)
        If Grid Is Nothing OrElse Grid.CurrentCell Is Nothing Then Return
        If Grid.IsCurrentCellInEditMode AndAlso TypeOf Grid.EditingControl Is TextBox Then
          Grid.EditingControl.Text = If(value Is Nothing, "", value.ToString())
        Else
          SetFocusedValue(value)
        End If
      End Set
    End Property

    ' Ends the open editor, writing its value to the row.
    Public Function PostEditor() As Boolean
      If Grid Is Nothing OrElse Not Grid.IsCurrentCellInEditMode Then Return True
      Return Grid.EndEdit()
    End Function

    ' What the host's grid view does on these (the focus moved, a typed value, leaving a changed row).
    Protected Overridable Sub OnFocusedRowChanged(ByVal e As Base.FocusedRowChangedEventArgs)
    End Sub
    ''' <summary>
    ''' No FocusedColumnChanged or FocusedRowChanged event exists in this stub, so only a subclass
    ''' that overrides these methods hears of a focus move. The DevExpress view raises both as
    ''' public events.
    ''' </summary>
    Protected Overridable Sub OnFocusedColumnChanged(ByVal e As Base.FocusedColumnChangedEventArgs)
    End Sub
    ''' <summary>
    ''' A typed value reaches only an override of this method. The DevExpress view raises a public
    ''' ValidatingEditor event instead, and that event is absent from this stub.
    ''' </summary>
    Protected Friend Overridable Sub OnValidatingEditor(ByVal e As XtraEditors.Controls.BaseContainerValidateEditorEventArgs)
    End Sub
    ''' <summary>
    ''' A changed row that is being left is reported only to an override of this method. The
    ''' DevExpress view raises a public BeforeLeaveRow event, which this stub lacks.
    ''' </summary>
    Protected Overridable Sub OnBeforeLeaveRow(ByVal e As Base.RowAllowEventArgs)
    End Sub

    ' Leaving a changed row asks BeforeLeaveRow while it is still the current row, its open editor
    ' written first (a move by key comes before the grid writes it); a refusal keeps the focus on
    ' it, also when the grid tries the same move again at once.
    Protected Friend Function LasciaRiga(ByVal nRow As Integer) As Boolean
      If bRifiutata OrElse Not PostEditor() Then Return False
      Dim dr As DataRow = GetDataRow(nRow)
      If dr Is Nothing OrElse Not (dr.RowState = DataRowState.Added OrElse dr.RowState = DataRowState.Modified OrElse dr.HasVersion(DataRowVersion.Proposed)) Then Return True
      Dim a As New Base.RowAllowEventArgs(nRow, True)
      OnBeforeLeaveRow(a)
      If a.Allow Then Return True
      bRifiutata = True
      Grid.BeginInvoke(New Action(Sub() bRifiutata = False))
      Return False
    End Function

    Private Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
      Dim nRow As Integer = FocusedRowHandle
      Dim oCol As GridColumn = If(Grid.CurrentCell Is Nothing, Nothing, ColumnOf(Grid.CurrentCell.ColumnIndex))
      ' A grid left without rows reports no focus change.
      If nRow <> nPrevRow Then
        Dim nOld As Integer = nPrevRow
        nPrevRow = nRow
        If nRow >= 0 Then OnFocusedRowChanged(New Base.FocusedRowChangedEventArgs(nOld, nRow))
      End If
      If oCol IsNot Nothing AndAlso oCol IsNot oPrevCol Then
        Dim oOld As GridColumn = oPrevCol
        oPrevCol = oCol
        OnFocusedColumnChanged(New Base.FocusedColumnChangedEventArgs(oOld, oCol))
      End If
    End Sub

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
      RemoveHandler e.Control.TextChanged, AddressOf Editor_TextChanged
      ' CellValueChanging comes only from editors that are controls. A check cell has no editing
      ' control in a DataGridView, so ticking one raises nothing here, while the DevExpress view
      ' raises CellValueChanging for a check editor as well.
      AddHandler e.Control.TextChanged, AddressOf Editor_TextChanged
    End Sub

    Private Sub Editor_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
      If Grid.CurrentCell Is Nothing OrElse Not Grid.IsCurrentCellInEditMode Then Return
      RaiseEvent CellValueChanging(Me, New Base.CellValueChangedEventArgs(Grid.CurrentCell.RowIndex, FocusedColumn, DirectCast(sender, Control).Text))
    End Sub
  End Class

End Namespace
