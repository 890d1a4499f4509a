#Region "Imports"

Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPL
Imports SytaVan.CLS_cbLocalizer
Imports SytaVan.PARAGEN
Imports SytaVan.VMDB01

#End Region

Partial Public Class FRMDBDIBA
  Inherits FRM__CHIL

#Region "Componenti ambiente"

#Region "Campi distinta base"

#Region "Dettaglio Distinta Base"

#Region "Colonne Griglia"

  Public WithEvents xx_codalt As NTSGridColumn
  Public WithEvents md_tctipo As NTSGridColumn
  Public WithEvents md_tctaglia As NTSGridColumn
  Public WithEvents md_tcindtagl As NTSGridColumn
  Public WithEvents md_tccodtap As NTSGridColumn
  Public WithEvents md_tccodtaf As NTSGridColumn
  Public WithEvents md_ultagg As NTSGridColumn
  Public WithEvents md_opnome As NTSGridColumn
  Public WithEvents dd_coddb As NTSGridColumn
  Public WithEvents dd_riga As NTSGridColumn
  Public WithEvents dd_fase As NTSGridColumn

  Public WithEvents dd_codlavo As NTSGridColumn
  Public WithEvents xx_codlavo As NTSGridColumn

  Public WithEvents dd_terzista As NTSGridColumn

  Public WithEvents dd_codterz As NTSGridColumn
  Public WithEvents xx_codterz As NTSGridColumn
  Public WithEvents dd_costopz As NTSGridColumn
  Public WithEvents dd_codcent As NTSGridColumn
  Public WithEvents xx_codcent As NTSGridColumn
  Public WithEvents xx_ttrans As NTSGridColumn
  Public WithEvents xx_tattrez As NTSGridColumn
  Public WithEvents xx_tesec As NTSGridColumn
  Public WithEvents xx_tattmo As NTSGridColumn
  Public WithEvents xx_tesecmo As NTSGridColumn

  Public WithEvents dd_relazsuc As NTSGridColumn
  Public WithEvents dd_filtart As NTSGridColumn
  Public WithEvents dd_filtart2 As NTSGridColumn
  Public WithEvents dd_dtinval As NTSGridColumn
  Public WithEvents dd_dtfival As NTSGridColumn
  Public WithEvents dd_coclie As NTSGridColumn
  Public WithEvents xx_ddcoclie As NTSGridColumn
  Public WithEvents dd_commeca As NTSGridColumn
  Public WithEvents xx_ddcommeca As NTSGridColumn
  Public WithEvents dd_lottoin As NTSGridColumn
  Public WithEvents dd_lottofi As NTSGridColumn
  Public WithEvents dd_disegno As NTSGridColumn
  Public WithEvents dd_note As NTSGridColumn
  Public WithEvents dd_indfraz As NTSGridColumn
  Public WithEvents dd_indsovr As NTSGridColumn
  Public WithEvents dd_livrecu As NTSGridColumn
  Public WithEvents dd_codrepa As NTSGridColumn
  Public WithEvents dd_temptra As NTSGridColumn
  Public WithEvents dd_tempatt As NTSGridColumn
  Public WithEvents dd_tempese As NTSGridColumn
  Public WithEvents dd_tempattmo As NTSGridColumn
  Public WithEvents dd_tempesemo As NTSGridColumn
  Public WithEvents dd_perqta As NTSGridColumn
  Public WithEvents xx_tattrezmin As NTSGridColumn
  Public WithEvents xx_tesecmin As NTSGridColumn
  Public WithEvents xx_fase As NTSGridColumn
  Public WithEvents dd_magcent As NTSGridColumn
  Public WithEvents xx_magcent As NTSGridColumn
  Public WithEvents dd_magtran As NTSGridColumn
  Public WithEvents xx_magtran As NTSGridColumn

  Public WithEvents dd_fvallegame As NTSGridColumn
  Public WithEvents xx_ddfvallegame As NTSGridColumn
  Public WithEvents dd_fdesnote As NTSGridColumn
  Public WithEvents xx_fdesnote As NTSGridColumn
  Public WithEvents dd_ftempatt As NTSGridColumn
  Public WithEvents xx_ftempatt As NTSGridColumn
  Public WithEvents dd_ftempese As NTSGridColumn
  Public WithEvents xx_ftempese As NTSGridColumn

  Public WithEvents tlbRecordInserisci As NTSBarButtonItem
  Public WithEvents tlbRecordChipers As NTSBarMenuItem

#End Region

  Public WithEvents ckDb_fantasmaFoglia As NTSCheckBox
  Public WithEvents ckDb_gruppoFoglia As NTSCheckBox
  Public WithEvents edDb_fascialivFoglia As NTSTextBoxNum


  Public WithEvents tlbOrdRiga As NTSBarMenuItem
  Public WithEvents tlbOrdTipComp As NTSBarMenuItem
  Public WithEvents tlbOrdArt As NTSBarMenuItem
  Public WithEvents tlbOrdData As NTSBarMenuItem
  Public WithEvents tlbOrdFase As NTSBarMenuItem
  Public WithEvents tlbNoteRiga As NTSBarMenuItem

#End Region
#End Region

#End Region

End Class
