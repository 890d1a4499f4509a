' Stand-in for the DevExpress grid (not served here): a grid control that shows its main view's
' visible columns over its DataSource in a DataGridView, with the view's focus, cell and editing
' members and events.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraGrid

  Public Enum ColumnFilterMode
    Value
    DisplayText
  End Enum

  Public Class EmbeddedNavigatorInfo
    Public Name As String = ""
  End Class

  Public Class GridControl
    Inherits UserControl
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Public Const InvalidRowHandle As Integer = Integer.MinValue
    Public ReadOnly Grid As New Griglia
    Public ReadOnly ViewCollection As New List(Of Views.Base.BaseView)
    Public ReadOnly EmbeddedNavigator As New EmbeddedNavigatorInfo
    Private oView As Views.Grid.GridView
    Private oDataSource As Object

    Public Sub New()
      Grid.Dock = DockStyle.Fill
      Grid.AutoGenerateColumns = False
      Grid.AllowUserToAddRows = False
      Grid.AllowUserToDeleteRows = False
      Grid.RowHeadersWidth = 24
      Grid.SelectionMode = DataGridViewSelectionMode.CellSelect
      Grid.MultiSelect = False
      Controls.Add(Grid)
    End Sub

    ' The grid has the focus when its cells have it.
    Public Overrides ReadOnly Property Focused As Boolean
      Get
        Return oView IsNot Nothing AndAlso oView.Focused
      End Get
    End Property

    Public Property MainView As Views.Base.BaseView
      Get
        Return oView
      End Get
      Set(ByVal value As Views.Base.BaseView)
        oView = TryCast(value, Views.Grid.GridView)
        If oView IsNot Nothing Then oView.Attach(Me)
      End Set
    End Property

    Public Property DataSource As Object
      Get
        Return oDataSource
      End Get
      Set(ByVal value As Object)
        oDataSource = value
        If oView IsNot Nothing AndAlso Grid.Columns.Count = 0 Then oView.BuildColumns()
        Grid.DataSource = value
      End Set
    End Property
  End Class

  ' The cells of the grid: a move to another row first asks the view whether the row may be left.
  Public Class Griglia
    Inherits DataGridView
    Protected Overrides Function SetCurrentCellAddressCore(ByVal nCol As Integer, ByVal nRow As Integer, ByVal bAnchor As Boolean, _
                                                           ByVal bValida As Boolean, ByVal bMouse As Boolean) As Boolean
      Dim g As GridControl = TryCast(Parent, GridControl)
      If nRow >= 0 AndAlso nRow <> CurrentCellAddress.Y AndAlso g IsNot Nothing AndAlso TypeOf g.MainView Is Views.Grid.GridView _
         AndAlso Not DirectCast(g.MainView, Views.Grid.GridView).LasciaRiga(CurrentCellAddress.Y) Then Return False
      Return MyBase.SetCurrentCellAddressCore(nCol, nRow, bAnchor, bValida, bMouse)
    End Function
  End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

  Public Class OptionsColumn
    Friend Owner As GridColumn
    Private bAllowEdit As Boolean = True
    Private bReadOnly As Boolean
    Public AllowSort As DefaultBoolean = DefaultBoolean.Default
    Public Property AllowEdit As Boolean
      Get
        Return bAllowEdit
      End Get
      Set(ByVal value As Boolean)
        bAllowEdit = value
        Owner.Sync()
      End Set
    End Property
    Public Property [ReadOnly] As Boolean
      Get
        Return bReadOnly
      End Get
      Set(ByVal value As Boolean)
        bReadOnly = value
        Owner.Sync()
      End Set
    End Property
  End Class

  Public Class OptionsColumnFilter
    Public AllowFilter As Boolean = True
  End Class

  Public Class GridColumn
    Inherits System.ComponentModel.Component
    Public Name As String = ""
    Public FieldName As String = ""
    Public FilterMode As ColumnFilterMode
    Public ReadOnly AppearanceCell As New AppearanceObject
    Public ReadOnly OptionsColumn As New OptionsColumn With {.Owner = Me}
    Public ReadOnly OptionsFilter As New OptionsColumnFilter
    Public View As Views.Grid.GridView
    ' The DataGridView column that shows this column.
    Public GridColumn As DataGridViewColumn
    Private strCaption As String = ""
    ' Hidden until the designer or the program shows it, as in the control suite.
    Private bVisible As Boolean
    Private bEnabled As Boolean = True
    Private nVisibleIndex As Integer = -1
    Private nWidth As Integer = 75
    Private oEdit As RepositoryItem

    Public Property Caption As String
      Get
        Return strCaption
      End Get
      Set(ByVal value As String)
        strCaption = value
        Sync()
      End Set
    End Property
    Public Property Visible As Boolean
      Get
        Return bVisible
      End Get
      Set(ByVal value As Boolean)
        bVisible = value
        Sync()
      End Set
    End Property
    Public Property VisibleIndex As Integer
      Get
        Return If(bVisible, nVisibleIndex, -1)
      End Get
      Set(ByVal value As Integer)
        nVisibleIndex = value
        If value < 0 Then bVisible = False
        Sync()
      End Set
    End Property
    Public Property Enabled As Boolean
      Get
        Return bEnabled
      End Get
      Set(ByVal value As Boolean)
        bEnabled = value
        Sync()
      End Set
    End Property
    Public Property Width As Integer
      Get
        Return nWidth
      End Get
      Set(ByVal value As Integer)
        nWidth = value
        Sync()
      End Set
    End Property
    ' The editor of the column's cells; a new editor gives the column a new cell type.
    Public Property ColumnEdit As RepositoryItem
      Get
        Return oEdit
      End Get
      Set(ByVal value As RepositoryItem)
        oEdit = value
        If View IsNot Nothing AndAlso GridColumn IsNot Nothing Then View.BuildColumns()
      End Set
    End Property

    Public ReadOnly Property IsEditable As Boolean
      Get
        Return bEnabled AndAlso OptionsColumn.AllowEdit AndAlso Not OptionsColumn.ReadOnly
      End Get
    End Property

    Friend Sub Sync()
      If GridColumn Is Nothing Then Return
      GridColumn.HeaderText = strCaption
      GridColumn.Visible = bVisible
      GridColumn.ReadOnly = Not IsEditable
      GridColumn.DefaultCellStyle.BackColor = If(IsEditable, Color.Empty, SystemColors.Control)
    End Sub

    Friend Function CreateGridColumn() As DataGridViewColumn
      Dim c As DataGridViewColumn
      If TypeOf oEdit Is RepositoryItemComboBox Then
        Dim r As RepositoryItemComboBox = DirectCast(oEdit, RepositoryItemComboBox)
        Dim cc As New DataGridViewComboBoxColumn With {.CellTemplate = New CellaCombo, .DisplayMember = r.DisplayMember, .ValueMember = r.ValueMember, _
                                                       .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing, .MaxDropDownItems = Math.Max(1, r.DropDownRows)}
        If r.DataSource IsNot Nothing Then cc.DataSource = r.DataSource
        r.Colonne.Add(cc)
        c = cc
      ElseIf TypeOf oEdit Is RepositoryItemCheckEdit Then
        Dim r As RepositoryItemCheckEdit = DirectCast(oEdit, RepositoryItemCheckEdit)
        c = New DataGridViewCheckBoxColumn With {.CellTemplate = New CellaCheck, .TrueValue = r.ValueChecked, .FalseValue = r.ValueUnchecked}
      Else
        c = New DataGridViewTextBoxColumn With {.CellTemplate = New CellaTesto}
        If TypeOf oEdit Is RepositoryItemTextEdit Then
          Dim r As RepositoryItemTextEdit = DirectCast(oEdit, RepositoryItemTextEdit)
          c.DefaultCellStyle.Format = r.DisplayFormat
          If r.Appearance.TextOptions.HAlignment = HorzAlignment.Far Then c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
          If r.MaxLength > 0 Then DirectCast(c.CellTemplate, DataGridViewTextBoxCell).MaxInputLength = r.MaxLength
        End If
      End If
      c.Name = Name
      c.DataPropertyName = FieldName
      c.Width = nWidth
      c.SortMode = DataGridViewColumnSortMode.NotSortable
      c.Tag = Me
      GridColumn = c
      Sync()
      Return c
    End Function
  End Class

  ' A text cell whose typed value passes through the view's ValidatingEditor, which may change or
  ' refuse it, before it is converted for the row (an empty text stays empty in a string field: under
  ' Mono a bound cell's ValueType stays Object); a value equal to the row's leaves it unchanged.
  Public Class CellaTesto
    Inherits DataGridViewTextBoxCell
    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, _
                                                  ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
                                                  ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
      Dim v As New XtraEditors.Controls.BaseContainerValidateEditorEventArgs(formattedValue)
      Dim col As GridColumn = TryCast(OwningColumn.Tag, GridColumn)
      If col IsNot Nothing AndAlso col.View IsNot Nothing Then col.View.OnValidatingEditor(v)
      If Not v.Valid Then Throw New FormatException(v.ErrorText)
      Dim drv As DataRowView = TryCast(OwningRow.DataBoundItem, DataRowView)
      Dim t As Type = If(drv Is Nothing, ValueType, drv.Row.Table.Columns(OwningColumn.DataPropertyName).DataType)
      If v.Value Is Nothing OrElse IsDBNull(v.Value) OrElse (v.Value.ToString() = "" AndAlso t IsNot GetType(String)) Then Return DBNull.Value
      If v.Value.ToString() = "" Then Return ""
      Return MyBase.ParseFormattedValue(v.Value.ToString(), cellStyle, formattedValueTypeConverter, valueTypeConverter)
    End Function

    Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
      Return Equals(GetValue(rowIndex), value) OrElse MyBase.SetValue(rowIndex, value)
    End Function
  End Class

  ' A check cell over the column's checked and unchecked values: ticked when the row holds the
  ' checked value, it hands back the value of the state chosen.
  Public Class CellaCheck
    Inherits DataGridViewCheckBoxCell
    Protected Overrides Function GetValue(ByVal rowIndex As Integer) As Object
      Return Equals(MyBase.GetValue(rowIndex), TrueValue)
    End Function

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, _
                                                  ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
                                                  ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
      Return If(CBool(formattedValue), TrueValue, FalseValue)
    End Function

    ' A cancelled edit shows the row's value again.
    Public Overrides Sub DetachEditingControl()
      EditingCellValueChanged = False
      MyBase.DetachEditingControl()
    End Sub
  End Class

  ' A combo cell shows the text of its value's item, opens its editor on that item and hands back
  ' the value of the item whose text was chosen; closed without a pick, it keeps its value and
  ' leaves the row unchanged. Its editor lists the column's list of the moment (under Mono a new
  ' list of the column reaches only its cell template), the cell shows its value by its own.
  Public Class CellaCombo
    Inherits DataGridViewComboBoxCell
    Private oListaCella As Object

    ' The row of the list whose column strCol holds the value; Nothing when none does.
    Private Function RigaLista(ByVal strCol As String, ByVal oValue As Object) As DataRow
      Dim dtt As DataTable = TryCast(DataSource, DataTable)
      If dtt Is Nothing OrElse oValue Is Nothing Then Return Nothing
      For Each r As DataRow In dtt.Rows
        If r(strCol).ToString() = oValue.ToString() Then Return r
      Next
      Return Nothing
    End Function

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, _
                                                   ByVal valueTypeConverter As System.ComponentModel.TypeConverter, _
                                                   ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
                                                   ByVal context As DataGridViewDataErrorContexts) As Object
      Dim r As DataRow = RigaLista(ValueMember, value)
      If r IsNot Nothing Then Return r(DisplayMember).ToString()
      Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
      oListaCella = DataSource
      DataSource = DirectCast(OwningColumn, DataGridViewComboBoxColumn).DataSource
      MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
      Dim cb As ComboBox = TryCast(DataGridView.EditingControl, ComboBox)
      Dim r As DataRow = RigaLista(ValueMember, GetValue(rowIndex))
      If cb IsNot Nothing Then cb.SelectedIndex = If(r Is Nothing, -1, cb.FindStringExact(r(DisplayMember).ToString()))
      ' Under Mono a bound list goes back to its first item after the first -1; the second leaves it empty.
      If cb IsNot Nothing AndAlso r Is Nothing Then cb.SelectedIndex = -1
    End Sub

    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, _
                                                  ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter, _
                                                  ByVal valueTypeConverter As System.ComponentModel.TypeConverter) As Object
      Dim r As DataRow = RigaLista(DisplayMember, formattedValue)
      If r IsNot Nothing Then Return r(ValueMember)
      If formattedValue Is Nothing OrElse formattedValue.ToString() = "" Then Return GetValue(RowIndex)
      Return MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter)
    End Function

    Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
      Return Equals(GetValue(rowIndex), value) OrElse MyBase.SetValue(rowIndex, value)
    End Function

    Public Overrides Sub DetachEditingControl()
      MyBase.DetachEditingControl()
      DataSource = oListaCella
    End Sub
  End Class

  Public Class GridColumnCollection
    Inherits List(Of GridColumn)
    Private ReadOnly oView As Views.Grid.GridView
    Public Sub New(ByVal v As Views.Grid.GridView)
      oView = v
    End Sub
    Public Overloads Sub AddRange(ByVal cols As GridColumn())
      For Each c As GridColumn In cols
        c.View = oView
      Next
      MyBase.AddRange(cols)
    End Sub
    Default Public Overloads ReadOnly Property Item(ByVal strField As String) As GridColumn
      Get
        Return Find(Function(c) String.Equals(c.FieldName, strField, StringComparison.OrdinalIgnoreCase) _
                                OrElse String.Equals(c.Name, strField, StringComparison.OrdinalIgnoreCase))
      End Get
    End Property
  End Class

End Namespace
