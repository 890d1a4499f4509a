Partial Class FRMDBDIBA
    Inherits SytaVan.FRM__CHIL

    Public WithEvents tlbDuplica As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSalva As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRipristina As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOle As SytaVan.NTSBarButtonItem

    Public WithEvents tsDiba As SytaVan.NTSTabControl
    Public WithEvents NtsTabPage2 As SytaVan.NTSTabPage

    Public WithEvents grCicli As SytaVan.NTSGrid
    Public WithEvents NtsTabPage1 As SytaVan.NTSTabPage
    Public WithEvents pnTab1 As SytaVan.NTSPanel
    Public WithEvents pnTab2 As SytaVan.NTSPanel

    Public WithEvents grvCicli As SytaVan.NTSGridView
    Public WithEvents tlbNuovaRiga As SytaVan.NTSBarMenuItem
    Public WithEvents tlbDuplicaDaCommessa As SytaVan.NTSBarMenuItem
    Public WithEvents tlbInserisciRigheDaDistinta As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImportaFasiLavDaFasiArt As SytaVan.NTSBarMenuItem
    Public WithEvents tlbAbbinamentoColori As SytaVan.NTSBarMenuItem
    Public WithEvents md_perpz As SytaVan.NTSGridColumn
    Public WithEvents md_formula As SytaVan.NTSGridColumn
    Public WithEvents md_proven As SytaVan.NTSGridColumn
    Public WithEvents md_codmaga As SytaVan.NTSGridColumn
    Public WithEvents xx_codmaga As SytaVan.NTSGridColumn
    Public WithEvents md_ultmaga As SytaVan.NTSGridColumn
    Public WithEvents xx_ultmaga As SytaVan.NTSGridColumn
    Public WithEvents md_ritardo As SytaVan.NTSGridColumn
    Public WithEvents md_faseiniz As SytaVan.NTSGridColumn
    Public WithEvents md_filtart As SytaVan.NTSGridColumn
    Public WithEvents md_filtart2 As SytaVan.NTSGridColumn
    Public WithEvents md_dtinval As SytaVan.NTSGridColumn
    Public WithEvents md_dtfival As SytaVan.NTSGridColumn
    Public WithEvents md_coclie As SytaVan.NTSGridColumn
    Public WithEvents xx_coclie As SytaVan.NTSGridColumn
    Public WithEvents md_commeca As SytaVan.NTSGridColumn
    Public WithEvents xx_commeca As SytaVan.NTSGridColumn
    Public WithEvents md_lottoin As SytaVan.NTSGridColumn
    Public WithEvents md_lottofi As SytaVan.NTSGridColumn
    Public WithEvents md_perpian As SytaVan.NTSGridColumn
    Public WithEvents md_perpian2 As SytaVan.NTSGridColumn
    Public WithEvents md_note As SytaVan.NTSGridColumn
    Public WithEvents md_tipofigl As SytaVan.NTSGridColumn
    Public WithEvents md_sottopr As SytaVan.NTSGridColumn
    Public WithEvents md_interr As SytaVan.NTSGridColumn
    Public WithEvents md_misura1 As SytaVan.NTSGridColumn
    Public WithEvents md_misura2 As SytaVan.NTSGridColumn
    Public WithEvents md_misura3 As SytaVan.NTSGridColumn
    Public WithEvents xx_desint As SytaVan.NTSGridColumn
    Public WithEvents md_fasefigli As SytaVan.NTSGridColumn
    Public WithEvents xx_fasefigli As SytaVan.NTSGridColumn
    Public WithEvents xx_faseiniz As SytaVan.NTSGridColumn
    Public WithEvents md_formqta As SytaVan.NTSGridColumn
    Public WithEvents xx_formqta As SytaVan.NTSGridColumn
    Public WithEvents md_formmis1 As SytaVan.NTSGridColumn
    Public WithEvents xx_formmis1 As SytaVan.NTSGridColumn
    Public WithEvents md_formmis2 As SytaVan.NTSGridColumn
    Public WithEvents xx_formmis2 As SytaVan.NTSGridColumn
    Public WithEvents md_formmis3 As SytaVan.NTSGridColumn
    Public WithEvents xx_formmis3 As SytaVan.NTSGridColumn
    Public WithEvents md_fvallegame As SytaVan.NTSGridColumn
    Public WithEvents xx_fvallegame As SytaVan.NTSGridColumn
    Public WithEvents md_fistanza As SytaVan.NTSGridColumn
    Public WithEvents xx_fistanza As SytaVan.NTSGridColumn
    Public WithEvents md_fllapcp3 As SytaVan.NTSGridColumn
    Public WithEvents md_flconvccp3 As SytaVan.NTSGridColumn
    Public WithEvents md_flqtavcp3 As SytaVan.NTSGridColumn
    Public WithEvents md_flqtaccp3 As SytaVan.NTSGridColumn
End Class
