Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports System.Math
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraTabbedMdi.TabbedMdiManager
Imports System.Drawing.Printing
Imports NTSPrint
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports SytaVan.CLDbstrutt


Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

#Region " Codice generato dalla Progettazione Windows Form "

    Private Sub InitializeComponentCicli()
        '
        'lbMakeBuy
        '
        Me.lbMakeBuy.Name = "lbMakeBuy"
        Me.lbMakeBuy.NTSDbField = ""
        Me.lbMakeBuy.Size = New System.Drawing.Size(87, 13)
        Me.lbMakeBuy.TabIndex = 0
        Me.lbMakeBuy.Text = "Come da distinta"
        Me.lbMakeBuy.Tooltip = ""
        Me.lbMakeBuy.UseMnemonic = False
        '
        'lbArForn
        '
        Me.lbArForn.BackColor = System.Drawing.Color.Transparent
        Me.lbArForn.Location = New System.Drawing.Point(103, 18)
        Me.lbArForn.Name = "lbArForn"
        Me.lbArForn.NTSDbField = ""
        Me.lbArForn.Size = New System.Drawing.Size(224, 14)
        Me.lbArForn.TabIndex = 0
        Me.lbArForn.Text = "Fornitore:"
        Me.lbArForn.Tooltip = ""
        Me.lbArForn.UseMnemonic = False
        '
        'tsDiba
        '
        Me.tsDiba.Location = New System.Drawing.Point(-1000, -1000)
        Me.tsDiba.Name = "tsDiba"
        Me.tsDiba.SelectedTabPage = Me.NtsTabPage2
        Me.tsDiba.Size = New System.Drawing.Size(42, 38)
        Me.tsDiba.TabIndex = 9
        Me.tsDiba.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.NtsTabPage1, Me.NtsTabPage2})
        Me.tsDiba.Text = "NtsTabControl1"
        Me.tsDiba.Visible = False
        '
        'NtsTabPage2
        '
        Me.NtsTabPage2.AllowDrop = True
        Me.NtsTabPage2.Enable = True
        Me.NtsTabPage2.Name = "NtsTabPage2"
        Me.NtsTabPage2.Size = New System.Drawing.Size(33, 8)
        Me.NtsTabPage2.Text = "F&asi di lavorazione"
        '
        'NtsTabPage1
        '
        Me.NtsTabPage1.AllowDrop = True
        Me.NtsTabPage1.Enable = True
        Me.NtsTabPage1.Name = "NtsTabPage1"
        Me.NtsTabPage1.Size = New System.Drawing.Size(33, 8)
        Me.NtsTabPage1.Text = "&Materiali"
        '
        'spSplitter
        '
        Me.spSplitter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.spSplitter.Dock = System.Windows.Forms.DockStyle.Top
        Me.spSplitter.Location = New System.Drawing.Point(0, 125)
        Me.spSplitter.Name = "spSplitter"
        Me.spSplitter.Size = New System.Drawing.Size(514, 5)
        Me.spSplitter.TabIndex = 11
        Me.spSplitter.TabStop = False
        '
        'pnTab2
        '
        Me.pnTab2.AllowDrop = True
        Me.pnTab2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTab2.Appearance.Options.UseBackColor = True
        Me.pnTab2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTab2.Controls.Add(Me.grCicli)
        Me.pnTab2.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTab2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnTab2.Location = New System.Drawing.Point(0, 0)
        Me.pnTab2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.pnTab2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnTab2.Name = "pnTab2"
        Me.pnTab2.NTSActiveTrasparency = True
        Me.pnTab2.Size = New System.Drawing.Size(514, 125)
        Me.pnTab2.TabIndex = 0
        Me.pnTab2.Text = "NtsPanel1"
        '
        'grCicli
        '
        Me.grCicli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grCicli.EmbeddedNavigator.Name = ""
        Me.grCicli.Location = New System.Drawing.Point(0, 0)
        Me.grCicli.MainView = Me.grvCicli
        Me.grCicli.Name = "grCicli"
        Me.grCicli.Size = New System.Drawing.Size(514, 125)
        Me.grCicli.TabIndex = 9
        Me.grCicli.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvCicli})
        '
        'grvCicli
        '
        Me.grvCicli.ActiveFilterEnabled = False
        Me.grvCicli.Appearance.FocusedCell.BackColor = System.Drawing.Color.FloralWhite
        Me.grvCicli.Appearance.FocusedCell.Options.UseBackColor = True
        Me.grvCicli.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.dd_coddb, Me.dd_riga, Me.dd_fase, Me.dd_codlavo, Me.xx_codlavo, Me.dd_terzista, Me.dd_codterz, Me.xx_codterz, Me.dd_costopz, Me.dd_codcent, Me.xx_codcent, Me.xx_ttrans, Me.xx_tattrez, Me.xx_tesec, Me.xx_tattmo, Me.xx_tesecmo, Me.dd_relazsuc, Me.dd_filtart, Me.dd_filtart2, Me.dd_dtinval, Me.dd_dtfival, Me.dd_coclie, Me.xx_ddcoclie, Me.dd_commeca, Me.xx_ddcommeca, Me.dd_lottoin, Me.dd_lottofi, Me.dd_disegno, Me.dd_note, Me.dd_indfraz, Me.dd_indsovr, Me.dd_livrecu, Me.dd_codrepa, Me.dd_temptra, Me.dd_tempatt, Me.dd_tempese, Me.dd_tempattmo, Me.dd_tempesemo, Me.dd_perqta, Me.xx_tattrezmin, Me.xx_tesecmin, Me.xx_fase, Me.dd_magcent, Me.xx_magcent, Me.dd_magtran, Me.xx_magtran, Me.dd_fvallegame, Me.xx_ddfvallegame, Me.dd_fdesnote, Me.xx_fdesnote, Me.dd_ftempatt, Me.xx_ftempatt, Me.dd_ftempese, Me.xx_ftempese, Me.codditt, Me.dd_aggcp2})
        Me.grvCicli.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvCicli.Enabled = True
        Me.grvCicli.GridControl = Me.grCicli
        Me.grvCicli.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvCicli.MinRowHeight = 14
        Me.grvCicli.Name = "grvCicli"
        Me.grvCicli.NTSAllowDelete = True
        Me.grvCicli.NTSAllowInsert = True
        Me.grvCicli.NTSAllowUpdate = True
        Me.grvCicli.NTSMenuContext = Me.tlbStrumenti
        Me.grvCicli.OptionsCustomization.AllowRowSizing = True
        Me.grvCicli.OptionsFilter.AllowFilterEditor = False
        Me.grvCicli.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvCicli.OptionsNavigation.UseTabKey = False
        Me.grvCicli.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvCicli.OptionsView.ColumnAutoWidth = False
        Me.grvCicli.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.grvCicli.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvCicli.OptionsView.ShowGroupPanel = False
        Me.grvCicli.RowHeight = 14
        '
        'dd_coddb
        '
        Me.dd_coddb.AppearanceCell.Options.UseBackColor = True
        Me.dd_coddb.AppearanceCell.Options.UseTextOptions = True
        Me.dd_coddb.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_coddb.Caption = "dd_coddb"
        Me.dd_coddb.Enabled = False
        Me.dd_coddb.FieldName = "dd_coddb"
        Me.dd_coddb.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_coddb.Name = "dd_coddb"
        Me.dd_coddb.NTSRepositoryComboBox = Nothing
        Me.dd_coddb.NTSRepositoryItemCheck = Nothing
        Me.dd_coddb.NTSRepositoryItemMemo = Nothing
        Me.dd_coddb.NTSRepositoryItemText = Nothing
        Me.dd_coddb.OptionsColumn.AllowEdit = False
        Me.dd_coddb.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_coddb.OptionsColumn.ReadOnly = True
        Me.dd_coddb.OptionsFilter.AllowFilter = False
        '
        'dd_riga
        '
        Me.dd_riga.AppearanceCell.Options.UseBackColor = True
        Me.dd_riga.AppearanceCell.Options.UseTextOptions = True
        Me.dd_riga.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_riga.Caption = "Riga"
        Me.dd_riga.Enabled = False
        Me.dd_riga.FieldName = "dd_riga"
        Me.dd_riga.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_riga.Name = "dd_riga"
        Me.dd_riga.NTSRepositoryComboBox = Nothing
        Me.dd_riga.NTSRepositoryItemCheck = Nothing
        Me.dd_riga.NTSRepositoryItemMemo = Nothing
        Me.dd_riga.NTSRepositoryItemText = Nothing
        Me.dd_riga.OptionsColumn.AllowEdit = False
        Me.dd_riga.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_riga.OptionsColumn.ReadOnly = True
        Me.dd_riga.OptionsFilter.AllowFilter = False
        Me.dd_riga.Visible = True
        Me.dd_riga.VisibleIndex = 0
        '
        'dd_fase
        '
        Me.dd_fase.AppearanceCell.Options.UseBackColor = True
        Me.dd_fase.AppearanceCell.Options.UseTextOptions = True
        Me.dd_fase.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_fase.Caption = "Fase"
        Me.dd_fase.Enabled = True
        Me.dd_fase.FieldName = "dd_fase"
        Me.dd_fase.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_fase.Name = "dd_fase"
        Me.dd_fase.NTSRepositoryComboBox = Nothing
        Me.dd_fase.NTSRepositoryItemCheck = Nothing
        Me.dd_fase.NTSRepositoryItemMemo = Nothing
        Me.dd_fase.NTSRepositoryItemText = Nothing
        Me.dd_fase.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_fase.OptionsFilter.AllowFilter = False
        Me.dd_fase.Visible = True
        Me.dd_fase.VisibleIndex = 1
        '
        'dd_codlavo
        '
        Me.dd_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.dd_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.dd_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_codlavo.Caption = "Lav."
        Me.dd_codlavo.Enabled = True
        Me.dd_codlavo.FieldName = "dd_codlavo"
        Me.dd_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_codlavo.Name = "dd_codlavo"
        Me.dd_codlavo.NTSRepositoryComboBox = Nothing
        Me.dd_codlavo.NTSRepositoryItemCheck = Nothing
        Me.dd_codlavo.NTSRepositoryItemMemo = Nothing
        Me.dd_codlavo.NTSRepositoryItemText = Nothing
        Me.dd_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_codlavo.OptionsFilter.AllowFilter = False
        Me.dd_codlavo.Visible = True
        Me.dd_codlavo.VisibleIndex = 2
        '
        'xx_codlavo
        '
        Me.xx_codlavo.AppearanceCell.Options.UseBackColor = True
        Me.xx_codlavo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codlavo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codlavo.Caption = "Descr.Lavor."
        Me.xx_codlavo.Enabled = False
        Me.xx_codlavo.FieldName = "xx_codlavo"
        Me.xx_codlavo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codlavo.Name = "xx_codlavo"
        Me.xx_codlavo.NTSRepositoryComboBox = Nothing
        Me.xx_codlavo.NTSRepositoryItemCheck = Nothing
        Me.xx_codlavo.NTSRepositoryItemMemo = Nothing
        Me.xx_codlavo.NTSRepositoryItemText = Nothing
        Me.xx_codlavo.OptionsColumn.AllowEdit = False
        Me.xx_codlavo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codlavo.OptionsColumn.ReadOnly = True
        Me.xx_codlavo.OptionsFilter.AllowFilter = False
        Me.xx_codlavo.Visible = True
        Me.xx_codlavo.VisibleIndex = 3
        '
        'dd_terzista
        '
        Me.dd_terzista.AppearanceCell.Options.UseBackColor = True
        Me.dd_terzista.AppearanceCell.Options.UseTextOptions = True
        Me.dd_terzista.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_terzista.Caption = "Terzista"
        Me.dd_terzista.Enabled = True
        Me.dd_terzista.FieldName = "dd_terzista"
        Me.dd_terzista.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_terzista.Name = "dd_terzista"
        Me.dd_terzista.NTSRepositoryComboBox = Nothing
        Me.dd_terzista.NTSRepositoryItemCheck = Nothing
        Me.dd_terzista.NTSRepositoryItemMemo = Nothing
        Me.dd_terzista.NTSRepositoryItemText = Nothing
        Me.dd_terzista.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_terzista.OptionsFilter.AllowFilter = False
        Me.dd_terzista.Visible = True
        Me.dd_terzista.VisibleIndex = 4
        '
        'dd_codterz
        '
        Me.dd_codterz.AppearanceCell.Options.UseBackColor = True
        Me.dd_codterz.AppearanceCell.Options.UseTextOptions = True
        Me.dd_codterz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_codterz.Caption = "Cod.Terz."
        Me.dd_codterz.Enabled = True
        Me.dd_codterz.FieldName = "dd_codterz"
        Me.dd_codterz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_codterz.Name = "dd_codterz"
        Me.dd_codterz.NTSRepositoryComboBox = Nothing
        Me.dd_codterz.NTSRepositoryItemCheck = Nothing
        Me.dd_codterz.NTSRepositoryItemMemo = Nothing
        Me.dd_codterz.NTSRepositoryItemText = Nothing
        Me.dd_codterz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_codterz.OptionsFilter.AllowFilter = False
        '
        'xx_codterz
        '
        Me.xx_codterz.AppearanceCell.Options.UseBackColor = True
        Me.xx_codterz.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codterz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codterz.Caption = "Nome Terz."
        Me.xx_codterz.Enabled = False
        Me.xx_codterz.FieldName = "xx_codterz"
        Me.xx_codterz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codterz.Name = "xx_codterz"
        Me.xx_codterz.NTSRepositoryComboBox = Nothing
        Me.xx_codterz.NTSRepositoryItemCheck = Nothing
        Me.xx_codterz.NTSRepositoryItemMemo = Nothing
        Me.xx_codterz.NTSRepositoryItemText = Nothing
        Me.xx_codterz.OptionsColumn.AllowEdit = False
        Me.xx_codterz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codterz.OptionsColumn.ReadOnly = True
        Me.xx_codterz.OptionsFilter.AllowFilter = False
        '
        'dd_costopz
        '
        Me.dd_costopz.AppearanceCell.Options.UseBackColor = True
        Me.dd_costopz.AppearanceCell.Options.UseTextOptions = True
        Me.dd_costopz.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_costopz.Caption = "Costo pz"
        Me.dd_costopz.Enabled = True
        Me.dd_costopz.FieldName = "dd_costopz"
        Me.dd_costopz.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_costopz.Name = "dd_costopz"
        Me.dd_costopz.NTSRepositoryComboBox = Nothing
        Me.dd_costopz.NTSRepositoryItemCheck = Nothing
        Me.dd_costopz.NTSRepositoryItemMemo = Nothing
        Me.dd_costopz.NTSRepositoryItemText = Nothing
        Me.dd_costopz.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_costopz.OptionsFilter.AllowFilter = False
        '
        'dd_codcent
        '
        Me.dd_codcent.AppearanceCell.Options.UseBackColor = True
        Me.dd_codcent.AppearanceCell.Options.UseTextOptions = True
        Me.dd_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_codcent.Caption = "Centro lav."
        Me.dd_codcent.Enabled = True
        Me.dd_codcent.FieldName = "dd_codcent"
        Me.dd_codcent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_codcent.Name = "dd_codcent"
        Me.dd_codcent.NTSRepositoryComboBox = Nothing
        Me.dd_codcent.NTSRepositoryItemCheck = Nothing
        Me.dd_codcent.NTSRepositoryItemMemo = Nothing
        Me.dd_codcent.NTSRepositoryItemText = Nothing
        Me.dd_codcent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_codcent.OptionsFilter.AllowFilter = False
        Me.dd_codcent.Visible = True
        Me.dd_codcent.VisibleIndex = 5
        '
        'xx_codcent
        '
        Me.xx_codcent.AppearanceCell.Options.UseBackColor = True
        Me.xx_codcent.AppearanceCell.Options.UseTextOptions = True
        Me.xx_codcent.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_codcent.Caption = "Descr.Centro"
        Me.xx_codcent.Enabled = False
        Me.xx_codcent.FieldName = "xx_codcent"
        Me.xx_codcent.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_codcent.Name = "xx_codcent"
        Me.xx_codcent.NTSRepositoryComboBox = Nothing
        Me.xx_codcent.NTSRepositoryItemCheck = Nothing
        Me.xx_codcent.NTSRepositoryItemMemo = Nothing
        Me.xx_codcent.NTSRepositoryItemText = Nothing
        Me.xx_codcent.OptionsColumn.AllowEdit = False
        Me.xx_codcent.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_codcent.OptionsColumn.ReadOnly = True
        Me.xx_codcent.OptionsFilter.AllowFilter = False
        Me.xx_codcent.Visible = True
        Me.xx_codcent.VisibleIndex = 6
        '
        'xx_ttrans
        '
        Me.xx_ttrans.AppearanceCell.Options.UseBackColor = True
        Me.xx_ttrans.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ttrans.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ttrans.Caption = "T.Trans."
        Me.xx_ttrans.Enabled = True
        Me.xx_ttrans.FieldName = "xx_ttrans"
        Me.xx_ttrans.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ttrans.Name = "xx_ttrans"
        Me.xx_ttrans.NTSRepositoryComboBox = Nothing
        Me.xx_ttrans.NTSRepositoryItemCheck = Nothing
        Me.xx_ttrans.NTSRepositoryItemMemo = Nothing
        Me.xx_ttrans.NTSRepositoryItemText = Nothing
        Me.xx_ttrans.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ttrans.OptionsFilter.AllowFilter = False
        '
        'xx_tattrez
        '
        Me.xx_tattrez.AppearanceCell.Options.UseBackColor = True
        Me.xx_tattrez.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tattrez.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tattrez.Caption = "T.Attrez."
        Me.xx_tattrez.Enabled = True
        Me.xx_tattrez.FieldName = "xx_tattrez"
        Me.xx_tattrez.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tattrez.Name = "xx_tattrez"
        Me.xx_tattrez.NTSRepositoryComboBox = Nothing
        Me.xx_tattrez.NTSRepositoryItemCheck = Nothing
        Me.xx_tattrez.NTSRepositoryItemMemo = Nothing
        Me.xx_tattrez.NTSRepositoryItemText = Nothing
        Me.xx_tattrez.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tattrez.OptionsFilter.AllowFilter = False
        Me.xx_tattrez.Visible = True
        Me.xx_tattrez.VisibleIndex = 7
        '
        'xx_tesec
        '
        Me.xx_tesec.AppearanceCell.Options.UseBackColor = True
        Me.xx_tesec.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tesec.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tesec.Caption = "T.Esec."
        Me.xx_tesec.Enabled = True
        Me.xx_tesec.FieldName = "xx_tesec"
        Me.xx_tesec.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tesec.Name = "xx_tesec"
        Me.xx_tesec.NTSRepositoryComboBox = Nothing
        Me.xx_tesec.NTSRepositoryItemCheck = Nothing
        Me.xx_tesec.NTSRepositoryItemMemo = Nothing
        Me.xx_tesec.NTSRepositoryItemText = Nothing
        Me.xx_tesec.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tesec.OptionsFilter.AllowFilter = False
        Me.xx_tesec.Visible = True
        Me.xx_tesec.VisibleIndex = 8
        '
        'xx_tattmo
        '
        Me.xx_tattmo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tattmo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tattmo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tattmo.Caption = "T.Att.M.o."
        Me.xx_tattmo.Enabled = True
        Me.xx_tattmo.FieldName = "xx_tattmo"
        Me.xx_tattmo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tattmo.Name = "xx_tattmo"
        Me.xx_tattmo.NTSRepositoryComboBox = Nothing
        Me.xx_tattmo.NTSRepositoryItemCheck = Nothing
        Me.xx_tattmo.NTSRepositoryItemMemo = Nothing
        Me.xx_tattmo.NTSRepositoryItemText = Nothing
        Me.xx_tattmo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tattmo.OptionsFilter.AllowFilter = False
        '
        'xx_tesecmo
        '
        Me.xx_tesecmo.AppearanceCell.Options.UseBackColor = True
        Me.xx_tesecmo.AppearanceCell.Options.UseTextOptions = True
        Me.xx_tesecmo.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_tesecmo.Caption = "T.Esec.M.o."
        Me.xx_tesecmo.Enabled = True
        Me.xx_tesecmo.FieldName = "xx_tesecmo"
        Me.xx_tesecmo.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_tesecmo.Name = "xx_tesecmo"
        Me.xx_tesecmo.NTSRepositoryComboBox = Nothing
        Me.xx_tesecmo.NTSRepositoryItemCheck = Nothing
        Me.xx_tesecmo.NTSRepositoryItemMemo = Nothing
        Me.xx_tesecmo.NTSRepositoryItemText = Nothing
        Me.xx_tesecmo.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_tesecmo.OptionsFilter.AllowFilter = False
        '
        'dd_relazsuc
        '
        Me.dd_relazsuc.AppearanceCell.Options.UseBackColor = True
        Me.dd_relazsuc.AppearanceCell.Options.UseTextOptions = True
        Me.dd_relazsuc.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_relazsuc.Caption = "Rel.Succ"
        Me.dd_relazsuc.Enabled = True
        Me.dd_relazsuc.FieldName = "dd_relazsuc"
        Me.dd_relazsuc.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_relazsuc.Name = "dd_relazsuc"
        Me.dd_relazsuc.NTSRepositoryComboBox = Nothing
        Me.dd_relazsuc.NTSRepositoryItemCheck = Nothing
        Me.dd_relazsuc.NTSRepositoryItemMemo = Nothing
        Me.dd_relazsuc.NTSRepositoryItemText = Nothing
        Me.dd_relazsuc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_relazsuc.OptionsFilter.AllowFilter = False
        Me.dd_relazsuc.Visible = True
        Me.dd_relazsuc.VisibleIndex = 9
        '
        'dd_filtart
        '
        Me.dd_filtart.AppearanceCell.Options.UseBackColor = True
        Me.dd_filtart.AppearanceCell.Options.UseTextOptions = True
        Me.dd_filtart.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_filtart.Caption = "Solo Art."
        Me.dd_filtart.Enabled = True
        Me.dd_filtart.FieldName = "dd_filtart"
        Me.dd_filtart.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_filtart.Name = "dd_filtart"
        Me.dd_filtart.NTSRepositoryComboBox = Nothing
        Me.dd_filtart.NTSRepositoryItemCheck = Nothing
        Me.dd_filtart.NTSRepositoryItemMemo = Nothing
        Me.dd_filtart.NTSRepositoryItemText = Nothing
        Me.dd_filtart.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_filtart.OptionsFilter.AllowFilter = False
        Me.dd_filtart.Visible = True
        Me.dd_filtart.VisibleIndex = 10
        '
        'dd_filtart2
        '
        Me.dd_filtart2.AppearanceCell.Options.UseBackColor = True
        Me.dd_filtart2.AppearanceCell.Options.UseTextOptions = True
        Me.dd_filtart2.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_filtart2.Caption = "Solo Art. *"
        Me.dd_filtart2.Enabled = True
        Me.dd_filtart2.FieldName = "dd_filtart2"
        Me.dd_filtart2.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_filtart2.Name = "dd_filtart2"
        Me.dd_filtart2.NTSRepositoryComboBox = Nothing
        Me.dd_filtart2.NTSRepositoryItemCheck = Nothing
        Me.dd_filtart2.NTSRepositoryItemMemo = Nothing
        Me.dd_filtart2.NTSRepositoryItemText = Nothing
        Me.dd_filtart2.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_filtart2.OptionsFilter.AllowFilter = False
        Me.dd_filtart2.Visible = True
        Me.dd_filtart2.VisibleIndex = 11
        '
        'dd_dtinval
        '
        Me.dd_dtinval.AppearanceCell.Options.UseBackColor = True
        Me.dd_dtinval.AppearanceCell.Options.UseTextOptions = True
        Me.dd_dtinval.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_dtinval.Caption = "Data in.val"
        Me.dd_dtinval.Enabled = True
        Me.dd_dtinval.FieldName = "dd_dtinval"
        Me.dd_dtinval.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_dtinval.Name = "dd_dtinval"
        Me.dd_dtinval.NTSRepositoryComboBox = Nothing
        Me.dd_dtinval.NTSRepositoryItemCheck = Nothing
        Me.dd_dtinval.NTSRepositoryItemMemo = Nothing
        Me.dd_dtinval.NTSRepositoryItemText = Nothing
        Me.dd_dtinval.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_dtinval.OptionsFilter.AllowFilter = False
        Me.dd_dtinval.Visible = True
        Me.dd_dtinval.VisibleIndex = 12
        '
        'dd_dtfival
        '
        Me.dd_dtfival.AppearanceCell.Options.UseBackColor = True
        Me.dd_dtfival.AppearanceCell.Options.UseTextOptions = True
        Me.dd_dtfival.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_dtfival.Caption = "Data fin.Val."
        Me.dd_dtfival.Enabled = True
        Me.dd_dtfival.FieldName = "dd_dtfival"
        Me.dd_dtfival.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_dtfival.Name = "dd_dtfival"
        Me.dd_dtfival.NTSRepositoryComboBox = Nothing
        Me.dd_dtfival.NTSRepositoryItemCheck = Nothing
        Me.dd_dtfival.NTSRepositoryItemMemo = Nothing
        Me.dd_dtfival.NTSRepositoryItemText = Nothing
        Me.dd_dtfival.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_dtfival.OptionsFilter.AllowFilter = False
        Me.dd_dtfival.Visible = True
        Me.dd_dtfival.VisibleIndex = 13
        '
        'dd_coclie
        '
        Me.dd_coclie.AppearanceCell.Options.UseBackColor = True
        Me.dd_coclie.AppearanceCell.Options.UseTextOptions = True
        Me.dd_coclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_coclie.Caption = "Cliente"
        Me.dd_coclie.Enabled = True
        Me.dd_coclie.FieldName = "dd_coclie"
        Me.dd_coclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_coclie.Name = "dd_coclie"
        Me.dd_coclie.NTSRepositoryComboBox = Nothing
        Me.dd_coclie.NTSRepositoryItemCheck = Nothing
        Me.dd_coclie.NTSRepositoryItemMemo = Nothing
        Me.dd_coclie.NTSRepositoryItemText = Nothing
        Me.dd_coclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_coclie.OptionsFilter.AllowFilter = False
        '
        'xx_ddcoclie
        '
        Me.xx_ddcoclie.AppearanceCell.Options.UseBackColor = True
        Me.xx_ddcoclie.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ddcoclie.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ddcoclie.Caption = "Nome Cliente"
        Me.xx_ddcoclie.Enabled = False
        Me.xx_ddcoclie.FieldName = "xx_ddcoclie"
        Me.xx_ddcoclie.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ddcoclie.Name = "xx_ddcoclie"
        Me.xx_ddcoclie.NTSRepositoryComboBox = Nothing
        Me.xx_ddcoclie.NTSRepositoryItemCheck = Nothing
        Me.xx_ddcoclie.NTSRepositoryItemMemo = Nothing
        Me.xx_ddcoclie.NTSRepositoryItemText = Nothing
        Me.xx_ddcoclie.OptionsColumn.AllowEdit = False
        Me.xx_ddcoclie.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ddcoclie.OptionsColumn.ReadOnly = True
        Me.xx_ddcoclie.OptionsFilter.AllowFilter = False
        '
        'dd_commeca
        '
        Me.dd_commeca.AppearanceCell.Options.UseBackColor = True
        Me.dd_commeca.AppearanceCell.Options.UseTextOptions = True
        Me.dd_commeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_commeca.Caption = "Commessa"
        Me.dd_commeca.Enabled = True
        Me.dd_commeca.FieldName = "dd_commeca"
        Me.dd_commeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_commeca.Name = "dd_commeca"
        Me.dd_commeca.NTSRepositoryComboBox = Nothing
        Me.dd_commeca.NTSRepositoryItemCheck = Nothing
        Me.dd_commeca.NTSRepositoryItemMemo = Nothing
        Me.dd_commeca.NTSRepositoryItemText = Nothing
        Me.dd_commeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_commeca.OptionsFilter.AllowFilter = False
        Me.dd_commeca.Visible = True
        Me.dd_commeca.VisibleIndex = 14
        '
        'xx_ddcommeca
        '
        Me.xx_ddcommeca.AppearanceCell.Options.UseBackColor = True
        Me.xx_ddcommeca.AppearanceCell.Options.UseTextOptions = True
        Me.xx_ddcommeca.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.xx_ddcommeca.Caption = "Desc. Commessa"
        Me.xx_ddcommeca.Enabled = True
        Me.xx_ddcommeca.FieldName = "xx_commeca"
        Me.xx_ddcommeca.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.xx_ddcommeca.Name = "xx_ddcommeca"
        Me.xx_ddcommeca.NTSRepositoryComboBox = Nothing
        Me.xx_ddcommeca.NTSRepositoryItemCheck = Nothing
        Me.xx_ddcommeca.NTSRepositoryItemMemo = Nothing
        Me.xx_ddcommeca.NTSRepositoryItemText = Nothing
        Me.xx_ddcommeca.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.xx_ddcommeca.OptionsFilter.AllowFilter = False
        Me.xx_ddcommeca.Visible = True
        Me.xx_ddcommeca.VisibleIndex = 15
        '
        'dd_lottoin
        '
        Me.dd_lottoin.AppearanceCell.Options.UseBackColor = True
        Me.dd_lottoin.AppearanceCell.Options.UseTextOptions = True
        Me.dd_lottoin.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_lottoin.Caption = "Lotto in."
        Me.dd_lottoin.Enabled = True
        Me.dd_lottoin.FieldName = "dd_lottoin"
        Me.dd_lottoin.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_lottoin.Name = "dd_lottoin"
        Me.dd_lottoin.NTSRepositoryComboBox = Nothing
        Me.dd_lottoin.NTSRepositoryItemCheck = Nothing
        Me.dd_lottoin.NTSRepositoryItemMemo = Nothing
        Me.dd_lottoin.NTSRepositoryItemText = Nothing
        Me.dd_lottoin.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_lottoin.OptionsFilter.AllowFilter = False
        '
        'dd_lottofi
        '
        Me.dd_lottofi.AppearanceCell.Options.UseBackColor = True
        Me.dd_lottofi.AppearanceCell.Options.UseTextOptions = True
        Me.dd_lottofi.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_lottofi.Caption = "Lotto fin."
        Me.dd_lottofi.Enabled = True
        Me.dd_lottofi.FieldName = "dd_lottofi"
        Me.dd_lottofi.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_lottofi.Name = "dd_lottofi"
        Me.dd_lottofi.NTSRepositoryComboBox = Nothing
        Me.dd_lottofi.NTSRepositoryItemCheck = Nothing
        Me.dd_lottofi.NTSRepositoryItemMemo = Nothing
        Me.dd_lottofi.NTSRepositoryItemText = Nothing
        Me.dd_lottofi.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_lottofi.OptionsFilter.AllowFilter = False
        '
        'dd_disegno
        '
        Me.dd_disegno.AppearanceCell.Options.UseBackColor = True
        Me.dd_disegno.AppearanceCell.Options.UseTextOptions = True
        Me.dd_disegno.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_disegno.Caption = "Disegno/Programma"
        Me.dd_disegno.Enabled = True
        Me.dd_disegno.FieldName = "dd_disegno"
        Me.dd_disegno.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_disegno.Name = "dd_disegno"
        Me.dd_disegno.NTSRepositoryComboBox = Nothing
        Me.dd_disegno.NTSRepositoryItemCheck = Nothing
        Me.dd_disegno.NTSRepositoryItemMemo = Nothing
        Me.dd_disegno.NTSRepositoryItemText = Nothing
        Me.dd_disegno.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_disegno.OptionsFilter.AllowFilter = False
        Me.dd_disegno.Visible = True
        Me.dd_disegno.VisibleIndex = 16
        '
        'dd_note
        '
        Me.dd_note.AppearanceCell.Options.UseBackColor = True
        Me.dd_note.AppearanceCell.Options.UseTextOptions = True
        Me.dd_note.AppearanceCell.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.dd_note.Caption = "Note"
        Me.dd_note.Enabled = True
        Me.dd_note.FieldName = "dd_note"
        Me.dd_note.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
        Me.dd_note.Name = "dd_note"
        Me.dd_note.NTSRepositoryComboBox = Nothing
        Me.dd_note.NTSRepositoryItemCheck = Nothing
        Me.dd_note.NTSRepositoryItemMemo = Nothing
        Me.dd_note.NTSRepositoryItemText = Nothing
        Me.dd_note.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.dd_note.OptionsFilter.AllowFilter = False
        Me.dd_note.Visible = True
    End Sub
#End Region

End Class
