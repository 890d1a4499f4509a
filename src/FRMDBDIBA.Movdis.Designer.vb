Imports BN__STD
Imports BE__FRWK
Imports BE__MENU
Imports BE__CZOO
Imports BE__BASN
Imports DevExpress.XtraEditors

Partial Public Class FRMDBDIBA
    Inherits SytaVan.FRM__CHIL

#Region " Codice generato dal Designer "

    Private Sub InitializeComponentMovdis()


        'grvMovdis
        '
        Me.grvMovdis.OptionsView.EnableAppearanceEvenRow = True
        Me.grvMovdis.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvMovdis.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvMovdis.OptionsView.ShowGroupPanel = False
        Me.grvMovdis.RowHeight = 14

        'md_coddb
        '
        Me.md_coddb.AppearanceCell.Options.UseBackColor = True
        Me.md_coddb.AppearanceCell.Options.UseTextOptions = True
        Me.md_coddb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_coddb.Enabled = False
        Me.md_coddb.FieldName = "md_coddb"
        Me.md_coddb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_coddb.Name = "md_coddb"
        Me.md_coddb.NTSRepositoryComboBox = Nothing
        Me.md_coddb.NTSRepositoryItemCheck = Nothing
        Me.md_coddb.NTSRepositoryItemMemo = Nothing
        Me.md_coddb.NTSRepositoryItemText = Nothing
        Me.md_coddb.OptionsColumn.AllowEdit = False
        Me.md_coddb.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_coddb.OptionsColumn.ReadOnly = True
        Me.md_coddb.OptionsFilter.AllowFilter = False
        '
        'md_riga
        '
        Me.md_riga.AppearanceCell.Options.UseBackColor = True
        Me.md_riga.AppearanceCell.Options.UseTextOptions = True
        Me.md_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_riga.Caption = "Riga"
        Me.md_riga.Enabled = False
        Me.md_riga.FieldName = "md_riga"
        Me.md_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_riga.Name = "md_riga"
        Me.md_riga.NTSRepositoryComboBox = Nothing
        Me.md_riga.NTSRepositoryItemCheck = Nothing
        Me.md_riga.NTSRepositoryItemMemo = Nothing
        Me.md_riga.NTSRepositoryItemText = Nothing
        Me.md_riga.OptionsColumn.AllowEdit = False
        Me.md_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_riga.OptionsColumn.ReadOnly = True
        Me.md_riga.OptionsFilter.AllowFilter = False
        Me.md_riga.Visible = True
        Me.md_riga.VisibleIndex = 0
        Me.md_riga.Width = 72

        'md_codfigli
        '
        Me.md_codfigli.AppearanceCell.Options.UseBackColor = True
        Me.md_codfigli.AppearanceCell.Options.UseTextOptions = True
        Me.md_codfigli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_codfigli.Caption = "Cod. Art. Compon."
        Me.md_codfigli.Enabled = True
        Me.md_codfigli.FieldName = "md_codfigli"
        Me.md_codfigli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_codfigli.Name = "md_codfigli"
        Me.md_codfigli.NTSRepositoryComboBox = Nothing
        Me.md_codfigli.NTSRepositoryItemCheck = Nothing
        Me.md_codfigli.NTSRepositoryItemMemo = Nothing
        Me.md_codfigli.NTSRepositoryItemText = Nothing
        Me.md_codfigli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_codfigli.OptionsFilter.AllowFilter = False
        Me.md_codfigli.Visible = True
        Me.md_codfigli.VisibleIndex = 1

        'xx_codfigli
        '
        Me.xx_codfigli.AppearanceCell.Options.UseBackColor = True
        Me.xx_codfigli.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codfigli.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codfigli.Caption = "Descr. Componente"
        Me.xx_codfigli.Enabled = False
        Me.xx_codfigli.FieldName = "xx_codfigli"
        Me.xx_codfigli.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codfigli.Name = "xx_codfigli"
        Me.xx_codfigli.NTSRepositoryComboBox = Nothing
        Me.xx_codfigli.NTSRepositoryItemCheck = Nothing
        Me.xx_codfigli.NTSRepositoryItemMemo = Nothing
        Me.xx_codfigli.NTSRepositoryItemText = Nothing
        Me.xx_codfigli.OptionsColumn.AllowEdit = False
        Me.xx_codfigli.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codfigli.OptionsColumn.ReadOnly = True
        Me.xx_codfigli.OptionsFilter.AllowFilter = False
        Me.xx_codfigli.Visible = True
        Me.xx_codfigli.VisibleIndex = 2

        'md_unmis
        '
        Me.md_unmis.AppearanceCell.Options.UseBackColor = True
        Me.md_unmis.AppearanceCell.Options.UseTextOptions = True
        Me.md_unmis.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_unmis.Caption = "U.M."
        Me.md_unmis.Enabled = True
        Me.md_unmis.FieldName = "md_unmis"
        Me.md_unmis.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_unmis.Name = "md_unmis"
        Me.md_unmis.NTSRepositoryComboBox = Nothing
        Me.md_unmis.NTSRepositoryItemCheck = Nothing
        Me.md_unmis.NTSRepositoryItemMemo = Nothing
        Me.md_unmis.NTSRepositoryItemText = Nothing
        Me.md_unmis.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_unmis.OptionsFilter.AllowFilter = False
        Me.md_unmis.Visible = True
        Me.md_unmis.VisibleIndex = 3

        'md_quant
        '
        Me.md_quant.AppearanceCell.Options.UseBackColor = True
        Me.md_quant.AppearanceCell.Options.UseTextOptions = True
        Me.md_quant.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_quant.Caption = "Quantità"
        Me.md_quant.Enabled = True
        Me.md_quant.FieldName = "md_quant"
        Me.md_quant.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_quant.Name = "md_quant"
        Me.md_quant.NTSRepositoryComboBox = Nothing
        Me.md_quant.NTSRepositoryItemCheck = Nothing
        Me.md_quant.NTSRepositoryItemMemo = Nothing
        Me.md_quant.NTSRepositoryItemText = Nothing
        Me.md_quant.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_quant.OptionsFilter.AllowFilter = False
        Me.md_quant.Visible = True
        Me.md_quant.VisibleIndex = 4

        'md_ump
        '
        Me.md_ump.AppearanceCell.Options.UseBackColor = True
        Me.md_ump.AppearanceCell.Options.UseTextOptions = True
        Me.md_ump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_ump.Caption = "UMP"
        Me.md_ump.Enabled = False
        Me.md_ump.FieldName = "md_ump"
        Me.md_ump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_ump.Name = "md_ump"
        Me.md_ump.NTSRepositoryComboBox = Nothing
        Me.md_ump.NTSRepositoryItemCheck = Nothing
        Me.md_ump.NTSRepositoryItemMemo = Nothing
        Me.md_ump.NTSRepositoryItemText = Nothing
        Me.md_ump.OptionsColumn.AllowEdit = False
        Me.md_ump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_ump.OptionsColumn.ReadOnly = True
        Me.md_ump.OptionsFilter.AllowFilter = False
        Me.md_ump.Visible = True
        Me.md_ump.VisibleIndex = 5

        'md_quantump
        '
        Me.md_quantump.AppearanceCell.Options.UseBackColor = True
        Me.md_quantump.AppearanceCell.Options.UseTextOptions = True
        Me.md_quantump.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_quantump.Caption = "Qta UMP"
        Me.md_quantump.Enabled = True
        Me.md_quantump.FieldName = "md_quantump"
        Me.md_quantump.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_quantump.Name = "md_quantump"
        Me.md_quantump.NTSRepositoryComboBox = Nothing
        Me.md_quantump.NTSRepositoryItemCheck = Nothing
        Me.md_quantump.NTSRepositoryItemMemo = Nothing
        Me.md_quantump.NTSRepositoryItemText = Nothing
        Me.md_quantump.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_quantump.OptionsFilter.AllowFilter = False
        Me.md_quantump.Visible = True
        Me.md_quantump.VisibleIndex = 6

        'md_sfrido
        '
        Me.md_sfrido.AppearanceCell.Options.UseBackColor = True
        Me.md_sfrido.AppearanceCell.Options.UseTextOptions = True
        Me.md_sfrido.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_sfrido.Caption = "Sfrido qta"
        Me.md_sfrido.Enabled = True
        Me.md_sfrido.FieldName = "md_sfrido"
        Me.md_sfrido.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_sfrido.Name = "md_sfrido"
        Me.md_sfrido.NTSRepositoryComboBox = Nothing
        Me.md_sfrido.NTSRepositoryItemCheck = Nothing
        Me.md_sfrido.NTSRepositoryItemMemo = Nothing
        Me.md_sfrido.NTSRepositoryItemText = Nothing
        Me.md_sfrido.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_sfrido.OptionsFilter.AllowFilter = False
        Me.md_sfrido.Visible = True
        Me.md_sfrido.VisibleIndex = 7

        'md_perpz
        '
        Me.md_perpz.AppearanceCell.Options.UseBackColor = True
        Me.md_perpz.AppearanceCell.Options.UseTextOptions = True
        Me.md_perpz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_perpz.Caption = "Per pz"
        Me.md_perpz.Enabled = True
        Me.md_perpz.FieldName = "md_perpz"
        Me.md_perpz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_perpz.Name = "md_perpz"
        Me.md_perpz.NTSRepositoryComboBox = Nothing
        Me.md_perpz.NTSRepositoryItemCheck = Nothing
        Me.md_perpz.NTSRepositoryItemMemo = Nothing
        Me.md_perpz.NTSRepositoryItemText = Nothing
        Me.md_perpz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_perpz.OptionsFilter.AllowFilter = False
        Me.md_perpz.Visible = True
        Me.md_perpz.VisibleIndex = 8

        'md_formula
        '
        Me.md_formula.AppearanceCell.Options.UseBackColor = True
        Me.md_formula.AppearanceCell.Options.UseTextOptions = True
        Me.md_formula.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_formula.Caption = "Formula qta"
        Me.md_formula.Enabled = True
        Me.md_formula.FieldName = "md_formula"
        Me.md_formula.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_formula.Name = "md_formula"
        Me.md_formula.NTSRepositoryComboBox = Nothing
        Me.md_formula.NTSRepositoryItemCheck = Nothing
        Me.md_formula.NTSRepositoryItemMemo = Nothing
        Me.md_formula.NTSRepositoryItemText = Nothing
        Me.md_formula.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_formula.OptionsFilter.AllowFilter = False

        'md_proven
        '
        Me.md_proven.AppearanceCell.Options.UseBackColor = True
        Me.md_proven.AppearanceCell.Options.UseTextOptions = True
        Me.md_proven.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_proven.Caption = "Proven."
        Me.md_proven.Enabled = True
        Me.md_proven.FieldName = "md_proven"
        Me.md_proven.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_proven.Name = "md_proven"
        Me.md_proven.NTSRepositoryComboBox = Nothing
        Me.md_proven.NTSRepositoryItemCheck = Nothing
        Me.md_proven.NTSRepositoryItemMemo = Nothing
        Me.md_proven.NTSRepositoryItemText = Nothing
        Me.md_proven.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_proven.OptionsFilter.AllowFilter = False
        Me.md_proven.Visible = True
        Me.md_proven.VisibleIndex = 9

        'md_codmaga
        '
        Me.md_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.md_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.md_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_codmaga.Caption = "Cod. Mag."
        Me.md_codmaga.Enabled = True
        Me.md_codmaga.FieldName = "md_codmaga"
        Me.md_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_codmaga.Name = "md_codmaga"
        Me.md_codmaga.NTSRepositoryComboBox = Nothing
        Me.md_codmaga.NTSRepositoryItemCheck = Nothing
        Me.md_codmaga.NTSRepositoryItemMemo = Nothing
        Me.md_codmaga.NTSRepositoryItemText = Nothing
        Me.md_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_codmaga.OptionsFilter.AllowFilter = False
        Me.md_codmaga.Visible = True
        Me.md_codmaga.VisibleIndex = 10

        'xx_codmaga
        '
        Me.xx_codmaga.AppearanceCell.Options.UseBackColor = True
        Me.xx_codmaga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_codmaga.Caption = "Des. Magaz."
        Me.xx_codmaga.Enabled = False
        Me.xx_codmaga.FieldName = "xx_codmaga"
        Me.xx_codmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codmaga.Name = "xx_codmaga"
        Me.xx_codmaga.NTSRepositoryComboBox = Nothing
        Me.xx_codmaga.NTSRepositoryItemCheck = Nothing
        Me.xx_codmaga.NTSRepositoryItemMemo = Nothing
        Me.xx_codmaga.NTSRepositoryItemText = Nothing
        Me.xx_codmaga.OptionsColumn.AllowEdit = False
        Me.xx_codmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_codmaga.OptionsColumn.ReadOnly = True
        Me.xx_codmaga.OptionsFilter.AllowFilter = False
        Me.xx_codmaga.Visible = True
        Me.xx_codmaga.VisibleIndex = 11

        'md_ultmaga
        '
        Me.md_ultmaga.AppearanceCell.Options.UseBackColor = True
        Me.md_ultmaga.AppearanceCell.Options.UseTextOptions = True
        Me.md_ultmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_ultmaga.Caption = "Cod. Magaz. Ulteriore"
        Me.md_ultmaga.Enabled = True
        Me.md_ultmaga.FieldName = "md_ultmaga"
        Me.md_ultmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_ultmaga.Name = "md_ultmaga"
        Me.md_ultmaga.NTSRepositoryComboBox = Nothing
        Me.md_ultmaga.NTSRepositoryItemCheck = Nothing
        Me.md_ultmaga.NTSRepositoryItemMemo = Nothing
        Me.md_ultmaga.NTSRepositoryItemText = Nothing
        Me.md_ultmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_ultmaga.OptionsFilter.AllowFilter = False
        Me.md_ultmaga.Visible = True
        Me.md_ultmaga.VisibleIndex = 12

        'xx_ultmaga
        '
        Me.xx_ultmaga.AppearanceCell.Options.UseBackColor = True
        Me.xx_ultmaga.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ultmaga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_ultmaga.Caption = "Des. Magaz. Ulteriore"
        Me.xx_ultmaga.Enabled = False
        Me.xx_ultmaga.FieldName = "xx_ultmaga"
        Me.xx_ultmaga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ultmaga.Name = "xx_ultmaga"
        Me.xx_ultmaga.NTSRepositoryComboBox = Nothing
        Me.xx_ultmaga.NTSRepositoryItemCheck = Nothing
        Me.xx_ultmaga.NTSRepositoryItemMemo = Nothing
        Me.xx_ultmaga.NTSRepositoryItemText = Nothing
        Me.xx_ultmaga.OptionsColumn.AllowEdit = False
        Me.xx_ultmaga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_ultmaga.OptionsColumn.ReadOnly = True
        Me.xx_ultmaga.OptionsFilter.AllowFilter = False
        Me.xx_ultmaga.Visible = True
        Me.xx_ultmaga.VisibleIndex = 13

        'md_ritardo
        '
        Me.md_ritardo.AppearanceCell.Options.UseBackColor = True
        Me.md_ritardo.AppearanceCell.Options.UseTextOptions = True
        Me.md_ritardo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_ritardo.Caption = "Ritardo"
        Me.md_ritardo.Enabled = True
        Me.md_ritardo.FieldName = "md_ritardo"
        Me.md_ritardo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_ritardo.Name = "md_ritardo"
        Me.md_ritardo.NTSRepositoryComboBox = Nothing
        Me.md_ritardo.NTSRepositoryItemCheck = Nothing
        Me.md_ritardo.NTSRepositoryItemMemo = Nothing
        Me.md_ritardo.NTSRepositoryItemText = Nothing
        Me.md_ritardo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_ritardo.OptionsFilter.AllowFilter = False
        Me.md_ritardo.Visible = True
        Me.md_ritardo.VisibleIndex = 14

        'md_faseiniz
        '
        Me.md_faseiniz.AppearanceCell.Options.UseBackColor = True
        Me.md_faseiniz.AppearanceCell.Options.UseTextOptions = True
        Me.md_faseiniz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_faseiniz.Caption = "Fase iniz."
        Me.md_faseiniz.Enabled = True
        Me.md_faseiniz.FieldName = "md_faseiniz"
        Me.md_faseiniz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_faseiniz.Name = "md_faseiniz"
        Me.md_faseiniz.NTSRepositoryComboBox = Nothing
        Me.md_faseiniz.NTSRepositoryItemCheck = Nothing
        Me.md_faseiniz.NTSRepositoryItemMemo = Nothing
        Me.md_faseiniz.NTSRepositoryItemText = Nothing
        Me.md_faseiniz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_faseiniz.OptionsFilter.AllowFilter = False
        Me.md_faseiniz.Visible = True
        Me.md_faseiniz.VisibleIndex = 15

        'md_filtart
        '
        Me.md_filtart.AppearanceCell.Options.UseBackColor = True
        Me.md_filtart.AppearanceCell.Options.UseTextOptions = True
        Me.md_filtart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_filtart.Caption = "Solo art."
        Me.md_filtart.Enabled = True
        Me.md_filtart.FieldName = "md_filtart"
        Me.md_filtart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_filtart.Name = "md_filtart"
        Me.md_filtart.NTSRepositoryComboBox = Nothing
        Me.md_filtart.NTSRepositoryItemCheck = Nothing
        Me.md_filtart.NTSRepositoryItemMemo = Nothing
        Me.md_filtart.NTSRepositoryItemText = Nothing
        Me.md_filtart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_filtart.OptionsFilter.AllowFilter = False
        Me.md_filtart.Visible = True
        Me.md_filtart.VisibleIndex = 16

        'md_filtart2
        '
        Me.md_filtart2.AppearanceCell.Options.UseBackColor = True
        Me.md_filtart2.AppearanceCell.Options.UseTextOptions = True
        Me.md_filtart2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_filtart2.Caption = "Solo art.*"
        Me.md_filtart2.Enabled = True
        Me.md_filtart2.FieldName = "md_filtart2"
        Me.md_filtart2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_filtart2.Name = "md_filtart2"
        Me.md_filtart2.NTSRepositoryComboBox = Nothing
        Me.md_filtart2.NTSRepositoryItemCheck = Nothing
        Me.md_filtart2.NTSRepositoryItemMemo = Nothing
        Me.md_filtart2.NTSRepositoryItemText = Nothing
        Me.md_filtart2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_filtart2.OptionsFilter.AllowFilter = False
        Me.md_filtart2.Visible = True
        Me.md_filtart2.VisibleIndex = 17

        'md_dtinval
        '
        Me.md_dtinval.AppearanceCell.Options.UseBackColor = True
        Me.md_dtinval.AppearanceCell.Options.UseTextOptions = True
        Me.md_dtinval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_dtinval.Caption = "Data in.val."
        Me.md_dtinval.Enabled = True
        Me.md_dtinval.FieldName = "md_dtinval"
        Me.md_dtinval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_dtinval.Name = "md_dtinval"
        Me.md_dtinval.NTSRepositoryComboBox = Nothing
        Me.md_dtinval.NTSRepositoryItemCheck = Nothing
        Me.md_dtinval.NTSRepositoryItemMemo = Nothing
        Me.md_dtinval.NTSRepositoryItemText = Nothing
        Me.md_dtinval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_dtinval.OptionsFilter.AllowFilter = False
        Me.md_dtinval.Visible = True
        Me.md_dtinval.VisibleIndex = 18

        'md_dtfival
        '
        Me.md_dtfival.AppearanceCell.Options.UseBackColor = True
        Me.md_dtfival.AppearanceCell.Options.UseTextOptions = True
        Me.md_dtfival.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_dtfival.Caption = "Data fine val."
        Me.md_dtfival.Enabled = True
        Me.md_dtfival.FieldName = "md_dtfival"
        Me.md_dtfival.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_dtfival.Name = "md_dtfival"
        Me.md_dtfival.NTSRepositoryComboBox = Nothing
        Me.md_dtfival.NTSRepositoryItemCheck = Nothing
        Me.md_dtfival.NTSRepositoryItemMemo = Nothing
        Me.md_dtfival.NTSRepositoryItemText = Nothing
        Me.md_dtfival.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_dtfival.OptionsFilter.AllowFilter = False
        Me.md_dtfival.Visible = True
        Me.md_dtfival.VisibleIndex = 19

        'md_coclie
        '
        Me.md_coclie.AppearanceCell.Options.UseBackColor = True
        Me.md_coclie.AppearanceCell.Options.UseTextOptions = True
        Me.md_coclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_coclie.Caption = "C.Cliente"
        Me.md_coclie.Enabled = True
        Me.md_coclie.FieldName = "md_coclie"
        Me.md_coclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_coclie.Name = "md_coclie"
        Me.md_coclie.NTSRepositoryComboBox = Nothing
        Me.md_coclie.NTSRepositoryItemCheck = Nothing
        Me.md_coclie.NTSRepositoryItemMemo = Nothing
        Me.md_coclie.NTSRepositoryItemText = Nothing
        Me.md_coclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_coclie.OptionsFilter.AllowFilter = False

        'xx_coclie
        '
        Me.xx_coclie.AppearanceCell.Options.UseBackColor = True
        Me.xx_coclie.AppearanceCell.Options.UseTextOptions = True
        Me.xx_coclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_coclie.Caption = "Nome Cl."
        Me.xx_coclie.Enabled = True
        Me.xx_coclie.FieldName = "xx_coclie"
        Me.xx_coclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_coclie.Name = "xx_coclie"
        Me.xx_coclie.NTSRepositoryComboBox = Nothing
        Me.xx_coclie.NTSRepositoryItemCheck = Nothing
        Me.xx_coclie.NTSRepositoryItemMemo = Nothing
        Me.xx_coclie.NTSRepositoryItemText = Nothing
        Me.xx_coclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_coclie.OptionsFilter.AllowFilter = False

        'md_commeca
        '
        Me.md_commeca.AppearanceCell.Options.UseBackColor = True
        Me.md_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.md_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_commeca.Caption = "Commessa"
        Me.md_commeca.Enabled = True
        Me.md_commeca.FieldName = "md_commeca"
        Me.md_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_commeca.Name = "md_commeca"
        Me.md_commeca.NTSRepositoryComboBox = Nothing
        Me.md_commeca.NTSRepositoryItemCheck = Nothing
        Me.md_commeca.NTSRepositoryItemMemo = Nothing
        Me.md_commeca.NTSRepositoryItemText = Nothing
        Me.md_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_commeca.OptionsFilter.AllowFilter = False
        Me.md_commeca.Visible = True
        Me.md_commeca.VisibleIndex = 20

        'xx_commeca
        '
        Me.xx_commeca.AppearanceCell.Options.UseBackColor = True
        Me.xx_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.xx_commeca.Caption = "Desc. Commessa"
        Me.xx_commeca.Enabled = True
        Me.xx_commeca.FieldName = "xx_commeca"
        Me.xx_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_commeca.Name = "xx_commeca"
        Me.xx_commeca.NTSRepositoryComboBox = Nothing
        Me.xx_commeca.NTSRepositoryItemCheck = Nothing
        Me.xx_commeca.NTSRepositoryItemMemo = Nothing
        Me.xx_commeca.NTSRepositoryItemText = Nothing
        Me.xx_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.xx_commeca.OptionsFilter.AllowFilter = False
        Me.xx_commeca.Visible = True
        Me.xx_commeca.VisibleIndex = 21

        'md_lottoin
        '
        Me.md_lottoin.AppearanceCell.Options.UseBackColor = True
        Me.md_lottoin.AppearanceCell.Options.UseTextOptions = True
        Me.md_lottoin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_lottoin.Caption = "Lotto in."
        Me.md_lottoin.Enabled = True
        Me.md_lottoin.FieldName = "md_lottoin"
        Me.md_lottoin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_lottoin.Name = "md_lottoin"
        Me.md_lottoin.NTSRepositoryComboBox = Nothing
        Me.md_lottoin.NTSRepositoryItemCheck = Nothing
        Me.md_lottoin.NTSRepositoryItemMemo = Nothing
        Me.md_lottoin.NTSRepositoryItemText = Nothing
        Me.md_lottoin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_lottoin.OptionsFilter.AllowFilter = False

        'md_lottofi
        '
        Me.md_lottofi.AppearanceCell.Options.UseBackColor = True
        Me.md_lottofi.AppearanceCell.Options.UseTextOptions = True
        Me.md_lottofi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_lottofi.Caption = "Lotto fin."
        Me.md_lottofi.Enabled = True
        Me.md_lottofi.FieldName = "md_lottofi"
        Me.md_lottofi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_lottofi.Name = "md_lottofi"
        Me.md_lottofi.NTSRepositoryComboBox = Nothing
        Me.md_lottofi.NTSRepositoryItemCheck = Nothing
        Me.md_lottofi.NTSRepositoryItemMemo = Nothing
        Me.md_lottofi.NTSRepositoryItemText = Nothing
        Me.md_lottofi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_lottofi.OptionsFilter.AllowFilter = False

        'md_perpian
        '
        Me.md_perpian.AppearanceCell.Options.UseBackColor = True
        Me.md_perpian.AppearanceCell.Options.UseTextOptions = True
        Me.md_perpian.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_perpian.Caption = "Coeffic. di Pianificazione"
        Me.md_perpian.Enabled = True
        Me.md_perpian.FieldName = "md_perpian"
        Me.md_perpian.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_perpian.Name = "md_perpian"
        Me.md_perpian.NTSRepositoryComboBox = Nothing
        Me.md_perpian.NTSRepositoryItemCheck = Nothing
        Me.md_perpian.NTSRepositoryItemMemo = Nothing
        Me.md_perpian.NTSRepositoryItemText = Nothing
        Me.md_perpian.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_perpian.OptionsFilter.AllowFilter = False
        Me.md_perpian.Visible = True
        Me.md_perpian.VisibleIndex = 22

        'md_perpian2
        '
        Me.md_perpian2.AppearanceCell.Options.UseBackColor = True
        Me.md_perpian2.AppearanceCell.Options.UseTextOptions = True
        Me.md_perpian2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_perpian2.Caption = "Coeff. di Pianificazione 2"
        Me.md_perpian2.Enabled = True
        Me.md_perpian2.FieldName = "md_perpian2"
        Me.md_perpian2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_perpian2.Name = "md_perpian2"
        Me.md_perpian2.NTSRepositoryComboBox = Nothing
        Me.md_perpian2.NTSRepositoryItemCheck = Nothing
        Me.md_perpian2.NTSRepositoryItemMemo = Nothing
        Me.md_perpian2.NTSRepositoryItemText = Nothing
        Me.md_perpian2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_perpian2.OptionsFilter.AllowFilter = False

        'md_note
        '
        Me.md_note.AppearanceCell.Options.UseBackColor = True
        Me.md_note.AppearanceCell.Options.UseTextOptions = True
        Me.md_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_note.Caption = "Note"
        Me.md_note.Enabled = True
        Me.md_note.FieldName = "md_note"
        Me.md_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_note.Name = "md_note"
        Me.md_note.NTSRepositoryComboBox = Nothing
        Me.md_note.NTSRepositoryItemCheck = Nothing
        Me.md_note.NTSRepositoryItemMemo = Nothing
        Me.md_note.NTSRepositoryItemText = Nothing
        Me.md_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_note.OptionsFilter.AllowFilter = False
        Me.md_note.Visible = True
        Me.md_note.VisibleIndex = 23

        'md_tipofigl
        '
        Me.md_tipofigl.AppearanceCell.Options.UseBackColor = True
        Me.md_tipofigl.AppearanceCell.Options.UseTextOptions = True
        Me.md_tipofigl.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_tipofigl.Caption = "Tipo compon."
        Me.md_tipofigl.Enabled = True
        Me.md_tipofigl.FieldName = "md_tipofigl"
        Me.md_tipofigl.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_tipofigl.Name = "md_tipofigl"
        Me.md_tipofigl.NTSRepositoryComboBox = Nothing
        Me.md_tipofigl.NTSRepositoryItemCheck = Nothing
        Me.md_tipofigl.NTSRepositoryItemMemo = Nothing
        Me.md_tipofigl.NTSRepositoryItemText = Nothing
        Me.md_tipofigl.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_tipofigl.OptionsFilter.AllowFilter = False
        Me.md_tipofigl.Visible = True
        Me.md_tipofigl.VisibleIndex = 24

        'md_sottopr
        '
        Me.md_sottopr.AppearanceCell.Options.UseBackColor = True
        Me.md_sottopr.AppearanceCell.Options.UseTextOptions = True
        Me.md_sottopr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_sottopr.Caption = "Sottopr."
        Me.md_sottopr.Enabled = True
        Me.md_sottopr.FieldName = "md_sottopr"
        Me.md_sottopr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_sottopr.Name = "md_sottopr"
        Me.md_sottopr.NTSRepositoryComboBox = Nothing
        Me.md_sottopr.NTSRepositoryItemCheck = Nothing
        Me.md_sottopr.NTSRepositoryItemMemo = Nothing
        Me.md_sottopr.NTSRepositoryItemText = Nothing
        Me.md_sottopr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_sottopr.OptionsFilter.AllowFilter = False

        'md_interr
        '
        Me.md_interr.AppearanceCell.Options.UseBackColor = True
        Me.md_interr.AppearanceCell.Options.UseTextOptions = True
        Me.md_interr.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_interr.Caption = "Interr.albero"
        Me.md_interr.Enabled = True
        Me.md_interr.FieldName = "md_interr"
        Me.md_interr.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_interr.Name = "md_interr"
        Me.md_interr.NTSRepositoryComboBox = Nothing
        Me.md_interr.NTSRepositoryItemCheck = Nothing
        Me.md_interr.NTSRepositoryItemMemo = Nothing
        Me.md_interr.NTSRepositoryItemText = Nothing
        Me.md_interr.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Me.md_interr.OptionsFilter.AllowFilter = False
        Me.md_interr.Visible = True
        Me.md_interr.VisibleIndex = 25

        'md_misura1
        '
        Me.md_misura1.AppearanceCell.Options.UseBackColor = True
        Me.md_misura1.AppearanceCell.Options.UseTextOptions = True
        Me.md_misura1.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.md_misura1.Caption = "Misura 1"
        Me.md_misura1.Enabled = True
        Me.md_misura1.FieldName = "md_misura1"
        Me.md_misura1.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.md_misura1.Name = "md_misura1"
        Me.md_misura1.NTSRepositoryComboBox = Nothing
        Me.md_misura1.NTSRepositoryItemCheck = Nothing
        Me.md_misura1.NTSRepositoryItemMemo = Nothing
        Me.md_misura1.NTSRepositoryItemText = Nothing
        Me.md_misura1.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

    End Sub

#End Region

End Class
