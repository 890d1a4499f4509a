Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.OleDb

Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Windows Form "
    ''TAG:INIZIO-PARTEFISSA
    Public Overridable Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRMDBDIBA))
        Me.NtsBarManager1 = New SytaVan.NTSBarManager
        Me.tlbMain = New SytaVan.NTSBar
        Me.tlbNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbDuplica = New SytaVan.NTSBarButtonItem
        Me.tlbApri = New SytaVan.NTSBarButtonItem
        Me.tlbSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbCancella = New SytaVan.NTSBarButtonItem
        Me.tlbZoom = New SytaVan.NTSBarButtonItem
        Me.tlbRecordNuovo = New SytaVan.NTSBarButtonItem
        Me.tlbRecordInserisci = New SytaVan.NTSBarButtonItem
        Me.tlbRecordSalva = New SytaVan.NTSBarButtonItem
        Me.tlbRecordRipristina = New SytaVan.NTSBarButtonItem
        Me.tlbRecordCancella = New SytaVan.NTSBarButtonItem
        Me.tlbOle = New SytaVan.NTSBarButtonItem
        Me.tlbStrumenti = New SytaVan.NTSBarSubItem
        Me.tlbNuovaRiga = New SytaVan.NTSBarMenuItem
        Me.tlbDuplicaDaCommessa = New SytaVan.NTSBarMenuItem
        Me.tlbInserisciRigheDaDistinta = New SytaVan.NTSBarMenuItem
        Me.tlbImportaFasiLavDaFasiArt = New SytaVan.NTSBarMenuItem
        Me.tlbRecordChipers = New SytaVan.NTSBarMenuItem
        Me.tlbAbbinamentoColori = New SytaVan.NTSBarMenuItem
        Me.tlbCopiaAbbinamenti = New SytaVan.NTSBarMenuItem
        Me.tlbIncollaAbbinamenti = New SytaVan.NTSBarMenuItem
        Me.tlbNoteRiga = New SytaVan.NTSBarMenuItem
        Me.tlbQualita = New SytaVan.NTSBarMenuItem
        Me.tlbOrdRiga = New SytaVan.NTSBarMenuItem
        Me.tlbOrdTipComp = New SytaVan.NTSBarMenuItem
        Me.tlbOrdArt = New SytaVan.NTSBarMenuItem
        Me.tlbOrdData = New SytaVan.NTSBarMenuItem
        Me.tlbOrdFase = New SytaVan.NTSBarMenuItem
        Me.tlbApriAnagArticolo = New SytaVan.NTSBarMenuItem
        Me.tlbSostit = New SytaVan.NTSBarSubItem
        Me.tlbSostitCentri = New SytaVan.NTSBarButtonItem
        Me.tlbSostitComp = New SytaVan.NTSBarButtonItem
        Me.tlbCheckDB = New SytaVan.NTSBarSubItem
        Me.tlbCkdb107 = New SytaVan.NTSBarMenuItem
        Me.tlbCkdb100 = New SytaVan.NTSBarButtonItem
        Me.tlbCkdb101 = New SytaVan.NTSBarButtonItem
        Me.tlbCkdb102 = New SytaVan.NTSBarButtonItem
        Me.tlbCkdb103 = New SytaVan.NTSBarButtonItem
        Me.tlbCkdb104 = New SytaVan.NTSBarButtonItem
        Me.tlbCkdb105 = New SytaVan.NTSBarButtonItem
        Me.tlbCkdb106 = New SytaVan.NTSBarButtonItem
        Me.tlbCkdb108 = New SytaVan.NTSBarMenuItem
        Me.tlbCkdb109 = New SytaVan.NTSBarMenuItem
        Me.tlbGuida = New SytaVan.NTSBarButtonItem
        Me.tlbEsci = New SytaVan.NTSBarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnDiba = New SytaVan.NTSPanel
        Me.pnFill = New SytaVan.NTSPanel
        Me.pnTab1 = New SytaVan.NTSPanel
        Me.grMovdis = New SytaVan.NTSGrid
        Me.grvMovdis = New SytaVan.NTSGridView
        Me.md_coddb = New SytaVan.NTSGridColumn
        Me.md_riga = New SytaVan.NTSGridColumn
        Me.md_codfigli = New SytaVan.NTSGridColumn
        Me.xx_codfigli = New SytaVan.NTSGridColumn
        Me.md_unmis = New SytaVan.NTSGridColumn
        Me.md_quant = New SytaVan.NTSGridColumn
        Me.md_ump = New SytaVan.NTSGridColumn
        Me.md_quantump = New SytaVan.NTSGridColumn
        Me.md_sfrido = New SytaVan.NTSGridColumn
        Me.md_perpz = New SytaVan.NTSGridColumn
        Me.md_formula = New SytaVan.NTSGridColumn
        Me.md_proven = New SytaVan.NTSGridColumn
        Me.md_codmaga = New SytaVan.NTSGridColumn
        Me.xx_codmaga = New SytaVan.NTSGridColumn
        Me.md_ultmaga = New SytaVan.NTSGridColumn
        Me.xx_ultmaga = New SytaVan.NTSGridColumn
        Me.md_ritardo = New SytaVan.NTSGridColumn
        Me.md_faseiniz = New SytaVan.NTSGridColumn
        Me.md_filtart = New SytaVan.NTSGridColumn
        Me.md_filtart2 = New SytaVan.NTSGridColumn
        Me.md_dtinval = New SytaVan.NTSGridColumn
        Me.md_dtfival = New SytaVan.NTSGridColumn
        Me.md_coclie = New SytaVan.NTSGridColumn
        Me.xx_coclie = New SytaVan.NTSGridColumn
        Me.md_commeca = New SytaVan.NTSGridColumn
        Me.xx_commeca = New SytaVan.NTSGridColumn
        Me.md_lottoin = New SytaVan.NTSGridColumn
        Me.md_lottofi = New SytaVan.NTSGridColumn
        Me.md_perpian = New SytaVan.NTSGridColumn
        Me.md_perpian2 = New SytaVan.NTSGridColumn
        Me.md_note = New SytaVan.NTSGridColumn
        Me.md_tipofigl = New SytaVan.NTSGridColumn
        Me.md_sottopr = New SytaVan.NTSGridColumn
        Me.md_interr = New SytaVan.NTSGridColumn
        Me.md_misura1 = New SytaVan.NTSGridColumn
        Me.md_misura2 = New SytaVan.NTSGridColumn
        Me.md_misura3 = New SytaVan.NTSGridColumn
        Me.xx_desint = New SytaVan.NTSGridColumn
        Me.md_fasefigli = New SytaVan.NTSGridColumn
        Me.xx_fasefigli = New SytaVan.NTSGridColumn
        Me.xx_faseiniz = New SytaVan.NTSGridColumn
        Me.md_formqta = New SytaVan.NTSGridColumn
        Me.xx_formqta = New SytaVan.NTSGridColumn
        Me.md_formmis1 = New SytaVan.NTSGridColumn
        Me.xx_formmis1 = New SytaVan.NTSGridColumn
        Me.md_formmis2 = New SytaVan.NTSGridColumn
        Me.xx_formmis2 = New SytaVan.NTSGridColumn
        Me.md_formmis3 = New SytaVan.NTSGridColumn
        Me.xx_formmis3 = New SytaVan.NTSGridColumn
        Me.md_fvallegame = New SytaVan.NTSGridColumn
        Me.xx_fvallegame = New SytaVan.NTSGridColumn
        Me.md_fistanza = New SytaVan.NTSGridColumn
        Me.xx_fistanza = New SytaVan.NTSGridColumn
        Me.md_fllapcp3 = New SytaVan.NTSGridColumn
        Me.md_flconvccp3 = New SytaVan.NTSGridColumn
        Me.md_flqtavcp3 = New SytaVan.NTSGridColumn
        Me.md_flqtaccp3 = New SytaVan.NTSGridColumn
        Me.xx_codalt = New SytaVan.NTSGridColumn
        Me.md_tctipo = New SytaVan.NTSGridColumn
        Me.md_tctaglia = New SytaVan.NTSGridColumn
        Me.md_tcindtagl = New SytaVan.NTSGridColumn
        Me.md_tccodtap = New SytaVan.NTSGridColumn
        Me.md_tccodtaf = New SytaVan.NTSGridColumn
        Me.md_ultagg = New SytaVan.NTSGridColumn
        Me.md_opnome = New SytaVan.NTSGridColumn
        Me.md_aggcp2 = New SytaVan.NTSGridColumn
        Me.pnDatiAgg = New SytaVan.NTSPanel
        Me.lbMagProd = New SytaVan.NTSLabel
        Me.lbDatiDescr = New SytaVan.NTSLabel
        Me.lbMakeBuy = New SytaVan.NTSLabel
        Me.lbArForn = New SytaVan.NTSLabel
        Me.tsDiba = New SytaVan.NTSTabControl
        Me.NtsTabPage2 = New SytaVan.NTSTabPage
        Me.NtsTabPage1 = New SytaVan.NTSTabPage
        Me.spSplitter = New SytaVan.NTSSplitter
        Me.pnTab2 = New SytaVan.NTSPanel
        Me.grCicli = New SytaVan.NTSGrid
        Me.grvCicli = New SytaVan.NTSGridView
        Me.dd_coddb = New SytaVan.NTSGridColumn
        Me.dd_riga = New SytaVan.NTSGridColumn
        Me.dd_fase = New SytaVan.NTSGridColumn
        Me.dd_codlavo = New SytaVan.NTSGridColumn
        Me.xx_codlavo = New SytaVan.NTSGridColumn
        Me.dd_terzista = New SytaVan.NTSGridColumn
        Me.dd_codterz = New SytaVan.NTSGridColumn
        Me.xx_codterz = New SytaVan.NTSGridColumn
        Me.dd_costopz = New SytaVan.NTSGridColumn
        Me.dd_codcent = New SytaVan.NTSGridColumn
        Me.xx_codcent = New SytaVan.NTSGridColumn
        Me.xx_ttrans = New SytaVan.NTSGridColumn
        Me.xx_tattrez = New SytaVan.NTSGridColumn
        Me.xx_tesec = New SytaVan.NTSGridColumn
        Me.xx_tattmo = New SytaVan.NTSGridColumn
        Me.xx_tesecmo = New SytaVan.NTSGridColumn
        Me.dd_relazsuc = New SytaVan.NTSGridColumn
        Me.dd_filtart = New SytaVan.NTSGridColumn
        Me.dd_filtart2 = New SytaVan.NTSGridColumn
        Me.dd_dtinval = New SytaVan.NTSGridColumn
        Me.dd_dtfival = New SytaVan.NTSGridColumn
        Me.dd_coclie = New SytaVan.NTSGridColumn
        Me.xx_ddcoclie = New SytaVan.NTSGridColumn
        Me.dd_commeca = New SytaVan.NTSGridColumn
        Me.xx_ddcommeca = New SytaVan.NTSGridColumn
        Me.dd_lottoin = New SytaVan.NTSGridColumn
        Me.dd_lottofi = New SytaVan.NTSGridColumn
        Me.dd_disegno = New SytaVan.NTSGridColumn
        Me.dd_note = New SytaVan.NTSGridColumn
        Me.dd_indfraz = New SytaVan.NTSGridColumn
        Me.dd_indsovr = New SytaVan.NTSGridColumn
        Me.dd_livrecu = New SytaVan.NTSGridColumn
        Me.dd_codrepa = New SytaVan.NTSGridColumn
        Me.dd_temptra = New SytaVan.NTSGridColumn
        Me.dd_tempatt = New SytaVan.NTSGridColumn
        Me.dd_tempese = New SytaVan.NTSGridColumn
        Me.dd_tempattmo = New SytaVan.NTSGridColumn
        Me.dd_tempesemo = New SytaVan.NTSGridColumn
        Me.dd_perqta = New SytaVan.NTSGridColumn
        Me.xx_tattrezmin = New SytaVan.NTSGridColumn
        Me.xx_tesecmin = New SytaVan.NTSGridColumn
        Me.xx_fase = New SytaVan.NTSGridColumn
        Me.dd_magcent = New SytaVan.NTSGridColumn
        Me.xx_magcent = New SytaVan.NTSGridColumn
        Me.dd_magtran = New SytaVan.NTSGridColumn
        Me.xx_magtran = New SytaVan.NTSGridColumn
        Me.dd_fvallegame = New SytaVan.NTSGridColumn
        Me.xx_ddfvallegame = New SytaVan.NTSGridColumn
        Me.dd_fdesnote = New SytaVan.NTSGridColumn
        Me.xx_fdesnote = New SytaVan.NTSGridColumn
        Me.dd_ftempatt = New SytaVan.NTSGridColumn
        Me.xx_ftempatt = New SytaVan.NTSGridColumn
        Me.dd_ftempese = New SytaVan.NTSGridColumn
        Me.xx_ftempese = New SytaVan.NTSGridColumn
        Me.codditt = New SytaVan.NTSGridColumn
        Me.dd_aggcp2 = New SytaVan.NTSGridColumn
        Me.pnTop = New SytaVan.NTSPanel
        Me.ckDb_fantasmaFoglia = New SytaVan.NTSCheckBox
        Me.ckDb_gruppoFoglia = New SytaVan.NTSCheckBox
        Me.edDb_fascialivFoglia = New SytaVan.NTSTextBoxNum
        Me.cmdNote = New SytaVan.NTSButton
        Me.cmdFiltri = New SytaVan.NTSButton
        Me.ckDb_fantasma = New SytaVan.NTSCheckBox
        Me.fmFiltri = New SytaVan.NTSGroupBox
        Me.lbCommesLotto = New SytaVan.NTSLabel
        Me.edFilComm = New SytaVan.NTSTextBoxNum
        Me.edFilLotto = New SytaVan.NTSTextBoxNum
        Me.edFilDataValid = New SytaVan.NTSTextBoxData
        Me.edFilCodArtPad = New SytaVan.NTSTextBoxStr
        Me.edFilCodClienti = New SytaVan.NTSTextBoxNum
        Me.lbFilCodClienti = New SytaVan.NTSLabel
        Me.lbFilDataValid = New SytaVan.NTSLabel
        Me.lbFilCodArtPad = New SytaVan.NTSLabel
        Me.ckDb_gruppo = New SytaVan.NTSCheckBox
        Me.lbDb_fascialiv = New SytaVan.NTSLabel
        Me.edDb_fascialiv = New SytaVan.NTSTextBoxNum
        Me.lbDescr = New SytaVan.NTSLabel
        Me.lbXx_Descr = New SytaVan.NTSLabel
        Me.spLeft = New SytaVan.NTSSplitter
        Me.pnLeft = New SytaVan.NTSPanel
        Me.pnLeftFill = New SytaVan.NTSPanel
        Me.trDiba = New SytaVan.NTSTreeView
        Me.pnLeftTop = New SytaVan.NTSPanel
        Me.edDb_coddb = New SytaVan.NTSTextBoxStr
        Me.lbDb_coddb = New SytaVan.NTSLabel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.dttSmartArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NtsBarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDiba, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDiba.SuspendLayout()
        CType(Me.pnFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnFill.SuspendLayout()
        CType(Me.pnTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTab1.SuspendLayout()
        CType(Me.grMovdis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvMovdis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnDatiAgg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnDatiAgg.SuspendLayout()
        CType(Me.tsDiba, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsDiba.SuspendLayout()
        CType(Me.pnTab2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTab2.SuspendLayout()
        CType(Me.grCicli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvCicli, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnTop.SuspendLayout()
        CType(Me.ckDb_fantasmaFoglia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDb_gruppoFoglia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDb_fascialivFoglia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDb_fantasma.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fmFiltri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fmFiltri.SuspendLayout()
        CType(Me.edFilComm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFilLotto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFilDataValid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFilCodArtPad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edFilCodClienti.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckDb_gruppo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edDb_fascialiv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeft.SuspendLayout()
        CType(Me.pnLeftFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeftFill.SuspendLayout()
        CType(Me.pnLeftTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnLeftTop.SuspendLayout()
        CType(Me.edDb_coddb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmPopup
        '
        Me.frmPopup.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmPopup.Appearance.Options.UseBackColor = True
        Me.frmPopup.Appearance.Options.UseImage = True
        '
        'frmAuto
        '
        Me.frmAuto.Appearance.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.frmAuto.Appearance.Options.UseBackColor = True
        Me.frmAuto.Appearance.Options.UseImage = True
        '
        'NtsBarManager1
        '
        Me.NtsBarManager1.AllowCustomization = False
        Me.NtsBarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tlbMain})
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlTop)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.NtsBarManager1.DockControls.Add(Me.barDockControlRight)
        Me.NtsBarManager1.Form = Me
        Me.NtsBarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tlbNuovo, Me.tlbCancella, Me.tlbRecordNuovo, Me.tlbRecordSalva, Me.tlbRecordRipristina, Me.tlbRecordCancella, Me.tlbZoom, Me.tlbGuida, Me.tlbEsci, Me.tlbStrumenti, Me.tlbDuplica, Me.tlbApri, Me.tlbSalva, Me.tlbRipristina, Me.tlbOle, Me.tlbNuovaRiga, Me.tlbDuplicaDaCommessa, Me.tlbInserisciRigheDaDistinta, Me.tlbImportaFasiLavDaFasiArt, Me.tlbAbbinamentoColori, Me.tlbRecordInserisci, Me.tlbRecordChipers, Me.tlbOrdRiga, Me.tlbOrdTipComp, Me.tlbOrdArt, Me.tlbOrdData, Me.tlbOrdFase, Me.tlbNoteRiga, Me.tlbQualita, Me.tlbApriAnagArticolo, Me.tlbCopiaAbbinamenti, Me.tlbIncollaAbbinamenti, Me.tlbCheckDB, Me.tlbCkdb100, Me.tlbCkdb101, Me.tlbCkdb102, Me.tlbCkdb103, Me.tlbCkdb104, Me.tlbCkdb105, Me.tlbCkdb106, Me.tlbSostit, Me.tlbSostitCentri, Me.tlbSostitComp, Me.tlbCkdb107, Me.tlbCkdb108, Me.tlbCkdb109})
        Me.NtsBarManager1.MaxItemId = 62
        '
        'tlbMain
        '
        Me.tlbMain.BarName = "tlbMain"
        Me.tlbMain.DockCol = 0
        Me.tlbMain.DockRow = 0
        Me.tlbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tlbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovo), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplica), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordNuovo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordInserisci), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordSalva), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordRipristina), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordCancella), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOle, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbStrumenti, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSostit), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCheckDB), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbGuida, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbEsci)})
        Me.tlbMain.OptionsBar.AllowQuickCustomization = False
        Me.tlbMain.OptionsBar.DisableClose = True
        Me.tlbMain.OptionsBar.DrawDragBorder = False
        Me.tlbMain.OptionsBar.UseWholeRow = True
        Me.tlbMain.Text = "tlbMain"
        '
        'tlbNuovo
        '
        Me.tlbNuovo.Caption = "Nuovo"
        Me.tlbNuovo.Glyph = CType(resources.GetObject("tlbNuovo.Glyph"), System.Drawing.Image)
        Me.tlbNuovo.GlyphPath = ""
        Me.tlbNuovo.Id = 0
        Me.tlbNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tlbNuovo.Name = "tlbNuovo"
        Me.tlbNuovo.Visible = True
        '
        'tlbDuplica
        '
        Me.tlbDuplica.Caption = "Duplica"
        Me.tlbDuplica.Glyph = CType(resources.GetObject("tlbDuplica.Glyph"), System.Drawing.Image)
        Me.tlbDuplica.GlyphPath = ""
        Me.tlbDuplica.Id = 23
        Me.tlbDuplica.Name = "tlbDuplica"
        Me.tlbDuplica.Visible = True
        '
        'tlbApri
        '
        Me.tlbApri.Caption = "Apri"
        Me.tlbApri.Glyph = CType(resources.GetObject("tlbApri.Glyph"), System.Drawing.Image)
        Me.tlbApri.GlyphPath = ""
        Me.tlbApri.Id = 24
        Me.tlbApri.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F3)
        Me.tlbApri.Name = "tlbApri"
        Me.tlbApri.Visible = True
        '
        'tlbSalva
        '
        Me.tlbSalva.Caption = "Salva"
        Me.tlbSalva.Glyph = CType(resources.GetObject("tlbSalva.Glyph"), System.Drawing.Image)
        Me.tlbSalva.GlyphPath = ""
        Me.tlbSalva.Id = 25
        Me.tlbSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F9)
        Me.tlbSalva.Name = "tlbSalva"
        Me.tlbSalva.Visible = True
        '
        'tlbRipristina
        '
        Me.tlbRipristina.Caption = "Ripristina"
        Me.tlbRipristina.Glyph = CType(resources.GetObject("tlbRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRipristina.GlyphPath = ""
        Me.tlbRipristina.Id = 26
        Me.tlbRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F8)
        Me.tlbRipristina.Name = "tlbRipristina"
        Me.tlbRipristina.Visible = True
        '
        'tlbCancella
        '
        Me.tlbCancella.Caption = "Cancella"
        Me.tlbCancella.Glyph = CType(resources.GetObject("tlbCancella.Glyph"), System.Drawing.Image)
        Me.tlbCancella.GlyphPath = ""
        Me.tlbCancella.Id = 1
        Me.tlbCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F4)
        Me.tlbCancella.Name = "tlbCancella"
        Me.tlbCancella.Visible = True
        '
        'tlbZoom
        '
        Me.tlbZoom.Caption = "Zoom"
        Me.tlbZoom.Glyph = CType(resources.GetObject("tlbZoom.Glyph"), System.Drawing.Image)
        Me.tlbZoom.GlyphPath = ""
        Me.tlbZoom.Id = 6
        Me.tlbZoom.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tlbZoom.Name = "tlbZoom"
        Me.tlbZoom.Visible = True
        '
        'tlbRecordNuovo
        '
        Me.tlbRecordNuovo.Caption = "Nuova riga"
        Me.tlbRecordNuovo.Glyph = CType(resources.GetObject("tlbRecordNuovo.Glyph"), System.Drawing.Image)
        Me.tlbRecordNuovo.GlyphPath = ""
        Me.tlbRecordNuovo.Id = 2
        Me.tlbRecordNuovo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbRecordNuovo.Name = "tlbRecordNuovo"
        Me.tlbRecordNuovo.Visible = True
        '
        'tlbRecordInserisci
        '
        Me.tlbRecordInserisci.Caption = "Inserisci Nuova riga"
        Me.tlbRecordInserisci.Glyph = CType(resources.GetObject("tlbRecordInserisci.Glyph"), System.Drawing.Image)
        Me.tlbRecordInserisci.GlyphPath = ""
        Me.tlbRecordInserisci.Id = 36
        Me.tlbRecordInserisci.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbRecordInserisci.Name = "tlbRecordInserisci"
        Me.tlbRecordInserisci.Visible = True
        '
        'tlbRecordSalva
        '
        Me.tlbRecordSalva.Caption = "Salva riga"
        Me.tlbRecordSalva.Glyph = CType(resources.GetObject("tlbRecordSalva.Glyph"), System.Drawing.Image)
        Me.tlbRecordSalva.GlyphPath = ""
        Me.tlbRecordSalva.Id = 3
        Me.tlbRecordSalva.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys))
        Me.tlbRecordSalva.Name = "tlbRecordSalva"
        Me.tlbRecordSalva.Visible = True
        '
        'tlbRecordRipristina
        '
        Me.tlbRecordRipristina.Caption = "Ripristina riga"
        Me.tlbRecordRipristina.Glyph = CType(resources.GetObject("tlbRecordRipristina.Glyph"), System.Drawing.Image)
        Me.tlbRecordRipristina.GlyphPath = ""
        Me.tlbRecordRipristina.Id = 4
        Me.tlbRecordRipristina.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys))
        Me.tlbRecordRipristina.Name = "tlbRecordRipristina"
        Me.tlbRecordRipristina.Visible = True
        '
        'tlbRecordCancella
        '
        Me.tlbRecordCancella.Caption = "Cancella riga"
        Me.tlbRecordCancella.Glyph = CType(resources.GetObject("tlbRecordCancella.Glyph"), System.Drawing.Image)
        Me.tlbRecordCancella.GlyphPath = ""
        Me.tlbRecordCancella.Id = 5
        Me.tlbRecordCancella.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys))
        Me.tlbRecordCancella.Name = "tlbRecordCancella"
        Me.tlbRecordCancella.Visible = True
        '
        'tlbOle
        '
        Me.tlbOle.Caption = "Ole"
        Me.tlbOle.Glyph = CType(resources.GetObject("tlbOle.Glyph"), System.Drawing.Image)
        Me.tlbOle.GlyphPath = ""
        Me.tlbOle.Id = 28
        Me.tlbOle.Name = "tlbOle"
        Me.tlbOle.Visible = True
        '
        'tlbStrumenti
        '
        Me.tlbStrumenti.Caption = "Strumenti"
        Me.tlbStrumenti.Glyph = CType(resources.GetObject("tlbStrumenti.Glyph"), System.Drawing.Image)
        Me.tlbStrumenti.GlyphPath = ""
        Me.tlbStrumenti.Id = 12
        Me.tlbStrumenti.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNuovaRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbDuplicaDaCommessa), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbInserisciRigheDaDistinta), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbImportaFasiLavDaFasiArt), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbRecordChipers), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbAbbinamentoColori), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCopiaAbbinamenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbIncollaAbbinamenti), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbNoteRiga), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbQualita), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdRiga, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdTipComp), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdArt), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdData), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbOrdFase), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbApriAnagArticolo, True)})
        Me.tlbStrumenti.Name = "tlbStrumenti"
        Me.tlbStrumenti.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tlbStrumenti.Visible = True
        '
        'tlbNuovaRiga
        '
        Me.tlbNuovaRiga.Caption = "Inserisci Nuova riga (vuota)"
        Me.tlbNuovaRiga.GlyphPath = ""
        Me.tlbNuovaRiga.Id = 30
        Me.tlbNuovaRiga.Name = "tlbNuovaRiga"
        Me.tlbNuovaRiga.NTSIsCheckBox = False
        Me.tlbNuovaRiga.Visible = True
        '
        'tlbDuplicaDaCommessa
        '
        Me.tlbDuplicaDaCommessa.Caption = "Duplica da commessa"
        Me.tlbDuplicaDaCommessa.GlyphPath = ""
        Me.tlbDuplicaDaCommessa.Id = 31
        Me.tlbDuplicaDaCommessa.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                        Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys))
        Me.tlbDuplicaDaCommessa.Name = "tlbDuplicaDaCommessa"
        Me.tlbDuplicaDaCommessa.NTSIsCheckBox = False
        Me.tlbDuplicaDaCommessa.Visible = True
        '
        'tlbInserisciRigheDaDistinta
        '
        Me.tlbInserisciRigheDaDistinta.Caption = "Inserisci righe da distinta"
        Me.tlbInserisciRigheDaDistinta.GlyphPath = ""
        Me.tlbInserisciRigheDaDistinta.Id = 33
        Me.tlbInserisciRigheDaDistinta.Name = "tlbInserisciRigheDaDistinta"
        Me.tlbInserisciRigheDaDistinta.NTSIsCheckBox = False
        Me.tlbInserisciRigheDaDistinta.Visible = True
        '
        'tlbImportaFasiLavDaFasiArt
        '
        Me.tlbImportaFasiLavDaFasiArt.Caption = "Importa Fasi di lavorazione da Fasi articolo"
        Me.tlbImportaFasiLavDaFasiArt.GlyphPath = ""
        Me.tlbImportaFasiLavDaFasiArt.Id = 34
        Me.tlbImportaFasiLavDaFasiArt.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys))
        Me.tlbImportaFasiLavDaFasiArt.Name = "tlbImportaFasiLavDaFasiArt"
        Me.tlbImportaFasiLavDaFasiArt.NTSIsCheckBox = False
        Me.tlbImportaFasiLavDaFasiArt.Visible = True
        '
        'tlbRecordChipers
        '
        Me.tlbRecordChipers.Caption = "C&hiavi di percorso"
        Me.tlbRecordChipers.GlyphPath = ""
        Me.tlbRecordChipers.Id = 37
        Me.tlbRecordChipers.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys))
        Me.tlbRecordChipers.Name = "tlbRecordChipers"
        Me.tlbRecordChipers.NTSIsCheckBox = False
        Me.tlbRecordChipers.Visible = True
        '
        'tlbAbbinamentoColori
        '
        Me.tlbAbbinamentoColori.Caption = "Abbinamento taglie e/o colori"
        Me.tlbAbbinamentoColori.GlyphPath = ""
        Me.tlbAbbinamentoColori.Id = 35
        Me.tlbAbbinamentoColori.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys))
        Me.tlbAbbinamentoColori.Name = "tlbAbbinamentoColori"
        Me.tlbAbbinamentoColori.NTSIsCheckBox = False
        Me.tlbAbbinamentoColori.Visible = True
        '
        'tlbCopiaAbbinamenti
        '
        Me.tlbCopiaAbbinamenti.Caption = "Copia abbinamenti"
        Me.tlbCopiaAbbinamenti.GlyphPath = ""
        Me.tlbCopiaAbbinamenti.Id = 46
        Me.tlbCopiaAbbinamenti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys))
        Me.tlbCopiaAbbinamenti.Name = "tlbCopiaAbbinamenti"
        Me.tlbCopiaAbbinamenti.NTSIsCheckBox = False
        Me.tlbCopiaAbbinamenti.Visible = True
        '
        'tlbIncollaAbbinamenti
        '
        Me.tlbIncollaAbbinamenti.Caption = "Incolla abbinamenti"
        Me.tlbIncollaAbbinamenti.GlyphPath = ""
        Me.tlbIncollaAbbinamenti.Id = 47
        Me.tlbIncollaAbbinamenti.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys))
        Me.tlbIncollaAbbinamenti.Name = "tlbIncollaAbbinamenti"
        Me.tlbIncollaAbbinamenti.NTSIsCheckBox = False
        Me.tlbIncollaAbbinamenti.Visible = True
        '
        'tlbNoteRiga
        '
        Me.tlbNoteRiga.Caption = "Note riga"
        Me.tlbNoteRiga.GlyphPath = ""
        Me.tlbNoteRiga.Id = 43
        Me.tlbNoteRiga.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys))
        Me.tlbNoteRiga.Name = "tlbNoteRiga"
        Me.tlbNoteRiga.NTSIsCheckBox = False
        Me.tlbNoteRiga.Visible = True
        '
        'tlbQualita
        '
        Me.tlbQualita.Caption = "Controlli qualità"
        Me.tlbQualita.GlyphPath = ""
        Me.tlbQualita.Id = 44
        Me.tlbQualita.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys))
        Me.tlbQualita.Name = "tlbQualita"
        Me.tlbQualita.NTSIsCheckBox = False
        Me.tlbQualita.Visible = True
        '
        'tlbOrdRiga
        '
        Me.tlbOrdRiga.Caption = "Ordina materiali per Riga"
        Me.tlbOrdRiga.GlyphPath = ""
        Me.tlbOrdRiga.Id = 38
        Me.tlbOrdRiga.Name = "tlbOrdRiga"
        Me.tlbOrdRiga.NTSIsCheckBox = True
        Me.tlbOrdRiga.Visible = True
        '
        'tlbOrdTipComp
        '
        Me.tlbOrdTipComp.Caption = "Ordina materiali per Tipo Comp.\Riga"
        Me.tlbOrdTipComp.GlyphPath = ""
        Me.tlbOrdTipComp.Id = 39
        Me.tlbOrdTipComp.Name = "tlbOrdTipComp"
        Me.tlbOrdTipComp.NTSIsCheckBox = True
        Me.tlbOrdTipComp.Visible = True
        '
        'tlbOrdArt
        '
        Me.tlbOrdArt.Caption = "Ordina materiali per Articolo\Data in. Val."
        Me.tlbOrdArt.GlyphPath = ""
        Me.tlbOrdArt.Id = 40
        Me.tlbOrdArt.Name = "tlbOrdArt"
        Me.tlbOrdArt.NTSIsCheckBox = True
        Me.tlbOrdArt.Visible = True
        '
        'tlbOrdData
        '
        Me.tlbOrdData.Caption = "Ordina materiali per Data in. Val.\Riga"
        Me.tlbOrdData.GlyphPath = ""
        Me.tlbOrdData.Id = 41
        Me.tlbOrdData.Name = "tlbOrdData"
        Me.tlbOrdData.NTSIsCheckBox = True
        Me.tlbOrdData.Visible = True
        '
        'tlbOrdFase
        '
        Me.tlbOrdFase.Caption = "Ordina per Fase Inizio\Riga"
        Me.tlbOrdFase.GlyphPath = ""
        Me.tlbOrdFase.Id = 42
        Me.tlbOrdFase.Name = "tlbOrdFase"
        Me.tlbOrdFase.NTSIsCheckBox = True
        Me.tlbOrdFase.Visible = True
        '
        'tlbApriAnagArticolo
        '
        Me.tlbApriAnagArticolo.Caption = "Apri Anagrafica Articolo Componente"
        Me.tlbApriAnagArticolo.GlyphPath = ""
        Me.tlbApriAnagArticolo.Id = 45
        Me.tlbApriAnagArticolo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tlbApriAnagArticolo.Name = "tlbApriAnagArticolo"
        Me.tlbApriAnagArticolo.NTSIsCheckBox = False
        Me.tlbApriAnagArticolo.Visible = True
        '
        'tlbSostit
        '
        Me.tlbSostit.Caption = "Sostituzioni"
        Me.tlbSostit.GlyphPath = ""
        Me.tlbSostit.Id = 56
        Me.tlbSostit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSostitCentri), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbSostitComp)})
        Me.tlbSostit.Name = "tlbSostit"
        Me.tlbSostit.Visible = True
        '
        'tlbSostitCentri
        '
        Me.tlbSostitCentri.Caption = "Centri"
        Me.tlbSostitCentri.GlyphPath = ""
        Me.tlbSostitCentri.Id = 57
        Me.tlbSostitCentri.Name = "tlbSostitCentri"
        Me.tlbSostitCentri.Visible = True
        '
        'tlbSostitComp
        '
        Me.tlbSostitComp.Caption = "Componenti"
        Me.tlbSostitComp.GlyphPath = ""
        Me.tlbSostitComp.Id = 58
        Me.tlbSostitComp.Name = "tlbSostitComp"
        Me.tlbSostitComp.Visible = True
        '
        'tlbCheckDB
        '
        Me.tlbCheckDB.Caption = "Controlla Distinte"
        Me.tlbCheckDB.GlyphPath = ""
        Me.tlbCheckDB.Id = 48
        Me.tlbCheckDB.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb107), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb100, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb101), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb102), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb103), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb104), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb105), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb106), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb108, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tlbCkdb109)})
        Me.tlbCheckDB.Name = "tlbCheckDB"
        Me.tlbCheckDB.Visible = True
        '
        'tlbCkdb107
        '
        Me.tlbCkdb107.Caption = "Distinte Base senza materiali"
        Me.tlbCkdb107.GlyphPath = ""
        Me.tlbCkdb107.Id = 59
        Me.tlbCkdb107.Name = "tlbCkdb107"
        Me.tlbCkdb107.NTSIsCheckBox = False
        Me.tlbCkdb107.Visible = True
        '
        'tlbCkdb100
        '
        Me.tlbCkdb100.Caption = "Presenza di più di una fase di lavorazione terzista, in Distinte Base di articoli" & _
            " non gestiti a fase"
        Me.tlbCkdb100.GlyphPath = ""
        Me.tlbCkdb100.Id = 49
        Me.tlbCkdb100.Name = "tlbCkdb100"
        Me.tlbCkdb100.Visible = True
        '
        'tlbCkdb101
        '
        Me.tlbCkdb101.Caption = "Lavorazioni interne senza indicazione del tempo di esecuzione"
        Me.tlbCkdb101.GlyphPath = ""
        Me.tlbCkdb101.Id = 50
        Me.tlbCkdb101.Name = "tlbCkdb101"
        Me.tlbCkdb101.Visible = True
        '
        'tlbCkdb102
        '
        Me.tlbCkdb102.Caption = "Centro di lavoro esterno su fasi interne e viceversa"
        Me.tlbCkdb102.GlyphPath = ""
        Me.tlbCkdb102.Id = 51
        Me.tlbCkdb102.Name = "tlbCkdb102"
        Me.tlbCkdb102.Visible = True
        '
        'tlbCkdb103
        '
        Me.tlbCkdb103.Caption = "Presenza di fasi svolte da centri esterni diversi da quello associato al fornitore" & _
            " abituale dell'articolo"
        Me.tlbCkdb103.GlyphPath = ""
        Me.tlbCkdb103.Id = 52
        Me.tlbCkdb103.Name = "tlbCkdb103"
        Me.tlbCkdb103.Visible = True
        '
        'tlbCkdb104
        '
        Me.tlbCkdb104.Caption = "Presenza di fasi interne quando il fornitore abilutale dell'articolo è associato " & _
            "a centri esterni"
        Me.tlbCkdb104.GlyphPath = ""
        Me.tlbCkdb104.Id = 53
        Me.tlbCkdb104.Name = "tlbCkdb104"
        Me.tlbCkdb104.Visible = True
        '
        'tlbCkdb105
        '
        Me.tlbCkdb105.Caption = "Lavorazioni interne associate a centri di lavoro senza costo orario macchina/manod" & _
            "opera"
        Me.tlbCkdb105.GlyphPath = ""
        Me.tlbCkdb105.Id = 54
        Me.tlbCkdb105.Name = "tlbCkdb105"
        Me.tlbCkdb105.Visible = True
        '
        'tlbCkdb106
        '
        Me.tlbCkdb106.Caption = "Fasi articolo non presenti nei cicli di lavorazione della Distinta Base dell'artic" & _
            "olo stesso"
        Me.tlbCkdb106.CloseSubMenuOnClick = False
        Me.tlbCkdb106.GlyphPath = ""
        Me.tlbCkdb106.Id = 55
        Me.tlbCkdb106.Name = "tlbCkdb106"
        Me.tlbCkdb106.Visible = True
        '
        'tlbCkdb108
        '
        Me.tlbCkdb108.Caption = "Materiali senza l'indicazione degli abbinamenti taglia"
        Me.tlbCkdb108.GlyphPath = ""
        Me.tlbCkdb108.Id = 60
        Me.tlbCkdb108.Name = "tlbCkdb108"
        Me.tlbCkdb108.NTSIsCheckBox = False
        Me.tlbCkdb108.Visible = True
        '
        'tlbCkdb109
        '
        Me.tlbCkdb109.Caption = "Materiali senza l'indicazione degli abbinamenti colore"
        Me.tlbCkdb109.GlyphPath = ""
        Me.tlbCkdb109.Id = 61
        Me.tlbCkdb109.Name = "tlbCkdb109"
        Me.tlbCkdb109.NTSIsCheckBox = False
        Me.tlbCkdb109.Visible = True
        '
        'tlbGuida
        '
        Me.tlbGuida.Caption = "Guida"
        Me.tlbGuida.Glyph = CType(resources.GetObject("tlbGuida.Glyph"), System.Drawing.Image)
        Me.tlbGuida.GlyphPath = ""
        Me.tlbGuida.Id = 10
        Me.tlbGuida.Name = "tlbGuida"
        Me.tlbGuida.Visible = True
        '
        'tlbEsci
        '
        Me.tlbEsci.Caption = "Esci"
        Me.tlbEsci.Glyph = CType(resources.GetObject("tlbEsci.Glyph"), System.Drawing.Image)
        Me.tlbEsci.GlyphPath = ""
        Me.tlbEsci.Id = 11
        Me.tlbEsci.Name = "tlbEsci"
        Me.tlbEsci.Visible = True
        '
        'pnDiba
        '
        Me.pnDiba.AllowDrop = True
        Me.pnDiba.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnDiba.Appearance.Options.UseBackColor = True
        Me.pnDiba.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnDiba.Controls.Add(Me.pnFill)
        Me.pnDiba.Controls.Add(Me.pnTop)
        Me.pnDiba.Controls.Add(Me.spLeft)
        Me.pnDiba.Controls.Add(Me.pnLeft)
        Me.pnDiba.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.pnDiba.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnDiba.Location = New System.Drawing.Point(0, 30)
        Me.pnDiba.Name = "pnDiba"
        Me.pnDiba.NTSActiveTrasparency = True
        Me.pnDiba.Size = New System.Drawing.Size(772, 449)
        Me.pnDiba.TabIndex = 6
        Me.pnDiba.Text = "NtsPanel1"
        '
        'pnFill
        '
        Me.pnFill.AllowDrop = True
        Me.pnFill.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnFill.Appearance.Options.UseBackColor = True
        Me.pnFill.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnFill.Controls.Add(Me.pnTab1)
        Me.pnFill.Controls.Add(Me.tsDiba)
        Me.pnFill.Controls.Add(Me.spSplitter)
        Me.pnFill.Controls.Add(Me.pnTab2)
        Me.pnFill.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFill.Location = New System.Drawing.Point(258, 162)
        Me.pnFill.Name = "pnFill"
        Me.pnFill.NTSActiveTrasparency = True
        Me.pnFill.Size = New System.Drawing.Size(514, 287)
        Me.pnFill.TabIndex = 13
        Me.pnFill.Text = "NtsPanel3"
        '
        'pnTab1
        '
        Me.pnTab1.AllowDrop = True
        Me.pnTab1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnTab1.Appearance.Options.UseBackColor = True
        Me.pnTab1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnTab1.Controls.Add(Me.grMovdis)
        Me.pnTab1.Controls.Add(Me.pnDatiAgg)
        Me.pnTab1.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnTab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTab1.Location = New System.Drawing.Point(0, 130)
        Me.pnTab1.Name = "pnTab1"
        Me.pnTab1.NTSActiveTrasparency = True
        Me.pnTab1.Size = New System.Drawing.Size(514, 157)
        Me.pnTab1.TabIndex = 0
        Me.pnTab1.Text = "NtsPanel1"
        '
        'grMovdis
        '
        Me.grMovdis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grMovdis.EmbeddedNavigator.Name = ""
        Me.grMovdis.Location = New System.Drawing.Point(0, 35)
        Me.grMovdis.MainView = Me.grvMovdis
        Me.grMovdis.Name = "grMovdis"
        Me.grMovdis.Size = New System.Drawing.Size(514, 122)
        Me.grMovdis.TabIndex = 8
        Me.grMovdis.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMovdis})
        '
        'grvMovdis
        '
        Me.grvMovdis.ActiveFilterEnabled = False
        Me.grvMovdis.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.md_coddb, Me.md_riga, Me.md_codfigli, Me.xx_codfigli, Me.md_unmis, Me.md_quant, Me.md_ump, Me.md_quantump, Me.md_sfrido, Me.md_perpz, Me.md_formula, Me.md_proven, Me.md_codmaga, Me.xx_codmaga, Me.md_ultmaga, Me.xx_ultmaga, Me.md_ritardo, Me.md_faseiniz, Me.md_filtart, Me.md_filtart2, Me.md_dtinval, Me.md_dtfival, Me.md_coclie, Me.xx_coclie, Me.md_commeca, Me.xx_commeca, Me.md_lottoin, Me.md_lottofi, Me.md_perpian, Me.md_perpian2, Me.md_note, Me.md_tipofigl, Me.md_sottopr, Me.md_interr, Me.md_misura1, Me.md_misura2, Me.md_misura3, Me.xx_desint, Me.md_fasefigli, Me.xx_fasefigli, Me.xx_faseiniz, Me.md_formqta, Me.xx_formqta, Me.md_formmis1, Me.xx_formmis1, Me.md_formmis2, Me.xx_formmis2, Me.md_formmis3, Me.xx_formmis3, Me.md_fvallegame, Me.xx_fvallegame, Me.md_fistanza, Me.xx_fistanza, Me.md_fllapcp3, Me.md_flconvccp3, Me.md_flqtavcp3, Me.md_flqtaccp3, Me.xx_codalt, Me.md_tctipo, Me.md_tctaglia, Me.md_tcindtagl, Me.md_tccodtap, Me.md_tccodtaf, Me.md_ultagg, Me.md_opnome, Me.md_aggcp2})
        Me.grvMovdis.CustomizationFormBounds = New System.Drawing.Rectangle(680, 326, 208, 170)
        Me.grvMovdis.Enabled = True
        Me.grvMovdis.GridControl = Me.grMovdis
        Me.grvMovdis.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.Hidden
        Me.grvMovdis.MinRowHeight = 14
        Me.grvMovdis.Name = "grvMovdis"
        Me.grvMovdis.NTSAllowDelete = True
        Me.grvMovdis.NTSAllowInsert = True
        Me.grvMovdis.NTSAllowUpdate = True
        Me.grvMovdis.NTSMenuContext = Me.tlbStrumenti
        Me.grvMovdis.OptionsCustomization.AllowRowSizing = True
        Me.grvMovdis.OptionsFilter.AllowFilterEditor = False
        Me.grvMovdis.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvMovdis.OptionsNavigation.UseTabKey = False
        Me.grvMovdis.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.grvMovdis.OptionsView.ColumnAutoWidth = False
        InitializeComponentMovdis()
        InitializeComponentMovdisDatiAgg()
        InitializeComponentCicli()
        InitializeComponentCicliTestata()
        InitializeComponentFiltriAlbero()
    End Sub

    ''TAG:FINE-PARTEFISSA
#End Region

End Class
