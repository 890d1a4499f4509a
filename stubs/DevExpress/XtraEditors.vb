' Stand-in for the DevExpress editors (not served here): text, check, button, panel, group, tab and
' splitter controls on their System.Windows.Forms counterparts, holding and showing their values.
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors.Controls
  Public Enum BorderStyles
    [Default]
    NoBorder
    Simple
    Flat
    HotFlat
    UltraFlat
    Style3D
    Office2003
  End Enum
  Public Class EditorButton
  End Class
  Public Class EditorButtonCollection
    Inherits List(Of EditorButton)
  End Class
  Public Class BaseContainerValidateEditorEventArgs
    Inherits EventArgs
    Public Value As Object
    Public Valid As Boolean = True
    Public ErrorText As String = ""
    Public Sub New(ByVal oValue As Object)
      Value = oValue
    End Sub
  End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
  ' Editor settings of a control or of a grid column.
  Public Class RepositoryItem
    Implements System.ComponentModel.ISupportInitialize
    Public ReadOnly Appearance As New AppearanceObject
    Public ReadOnly AppearanceDisabled As New AppearanceObject
    Public AutoHeight As Boolean = True
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
  End Class
  Public Class RepositoryItemTextEdit
    Inherits RepositoryItem
    Public Owner As TextBox
    Public ReadOnly Buttons As New Controls.EditorButtonCollection
    Public DisplayFormat As String = ""
    Private nMaxLength As Integer
    Public Property MaxLength As Integer
      Get
        Return nMaxLength
      End Get
      Set(ByVal value As Integer)
        nMaxLength = value
        ' Here a length of zero or less caps the box at 32767 characters, while in DevExpress zero
        ' means no limit.
        If Owner IsNot Nothing Then Owner.MaxLength = If(value <= 0, 32767, value)
      End Set
    End Property
  End Class
  Public Class RepositoryItemMemoEdit
    Inherits RepositoryItemTextEdit
  End Class
  Public Class RepositoryItemCheckEdit
    Inherits RepositoryItem
    Public Owner As CheckBox
    ''' <summary>
    ''' Nothing in this stub reads this pair, while DevExpress maps the check state to EditValue
    ''' through them.
    ''' </summary>
    Public ValueChecked As Object = True
    Public ValueUnchecked As Object = False
    Public Property Caption As String
      Get
        Return If(Owner Is Nothing, "", Owner.Text)
      End Get
      Set(ByVal value As String)
        If Owner IsNot Nothing Then Owner.Text = value
      End Set
    End Property
  End Class
  ' Combo over a list: DataSource with its DisplayMember and ValueMember.
  Public Class RepositoryItemComboBox
    Inherits RepositoryItem
    ' The grid columns that show this combo follow a new list.
    Public ReadOnly Colonne As New List(Of DataGridViewComboBoxColumn)
    Private oDataSource As Object
    Public Property DataSource As Object
      Get
        Return oDataSource
      End Get
      Set(ByVal value As Object)
        oDataSource = value
        For Each c As DataGridViewComboBoxColumn In Colonne : c.DataSource = value : Next
      End Set
    End Property
    Public DisplayMember As String = ""
    Public ValueMember As String = ""
    Public DropDownRows As Integer = 7
  End Class
End Namespace

Namespace DevExpress.XtraEditors
  Public Class TextEdit
    Inherits TextBox
    Public ReadOnly Properties As New Repository.RepositoryItemTextEdit
    Public Sub New()
      Properties.Owner = Me
    End Sub
    ''' <summary>
    ''' This stub always gives back the text, so a stored number returns as its string and Nothing
    ''' returns as an empty string; DevExpress keeps the value and its type.
    ''' </summary>
    Public Overridable Property EditValue As Object
      Get
        Return Text
      End Get
      Set(ByVal value As Object)
        Text = If(value Is Nothing, "", value.ToString())
      End Set
    End Property
  End Class
  Public Class ButtonEdit
    Inherits TextEdit
  End Class
  Public Class CheckEdit
    Inherits CheckBox
    Public ReadOnly Properties As New Repository.RepositoryItemCheckEdit
    Public Sub New()
      Properties.Owner = Me
    End Sub
  End Class
  Public Class SimpleButton
    Inherits Button
  End Class
  Public Class PanelControl
    Inherits Panel
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
    Public ReadOnly Appearance As New AppearanceObject
    Private nBorder As Global.DevExpress.XtraEditors.Controls.BorderStyles
    Public Shadows Property BorderStyle As Global.DevExpress.XtraEditors.Controls.BorderStyles
      Get
        Return nBorder
      End Get
      Set(ByVal value As Global.DevExpress.XtraEditors.Controls.BorderStyles)
        nBorder = value
        MyBase.BorderStyle = If(value = Global.DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
      End Set
    End Property
  End Class
  Public Class GroupControl
    Inherits GroupBox
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
    Public ReadOnly Appearance As New AppearanceObject
  End Class
  Public Class SplitterControl
    Inherits Splitter
  End Class
End Namespace

Namespace DevExpress.XtraTab
  Public Class XtraTabPage
    Inherits TabPage
  End Class
  Public Class XtraTabControl
    Inherits TabControl
    Implements System.ComponentModel.ISupportInitialize
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
    Public Property SelectedTabPage As XtraTabPage
      Get
        Return TryCast(SelectedTab, XtraTabPage)
      End Get
      Set(ByVal value As XtraTabPage)
        SelectedTab = value
      End Set
    End Property
  End Class
End Namespace
