Partial Class FRMDBDIBA
    Inherits SytaVan.FRM__CHIL

    Friend WithEvents tlbQualita As SytaVan.NTSBarMenuItem
    Friend WithEvents codditt As SytaVan.NTSGridColumn
    Friend WithEvents tlbApriAnagArticolo As SytaVan.NTSBarMenuItem
    Friend WithEvents md_aggcp2 As SytaVan.NTSGridColumn
    Friend WithEvents dd_aggcp2 As SytaVan.NTSGridColumn
    Friend WithEvents tlbCopiaAbbinamenti As SytaVan.NTSBarMenuItem
    Friend WithEvents tlbIncollaAbbinamenti As SytaVan.NTSBarMenuItem
    Friend WithEvents pnDatiAgg As SytaVan.NTSPanel
    Friend WithEvents tlbCheckDB As SytaVan.NTSBarSubItem
    Friend WithEvents tlbCkdb100 As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCkdb101 As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCkdb102 As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCkdb103 As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCkdb104 As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCkdb105 As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCkdb106 As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbSostit As SytaVan.NTSBarSubItem
    Friend WithEvents tlbSostitCentri As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbSostitComp As SytaVan.NTSBarButtonItem
    Friend WithEvents tlbCkdb107 As SytaVan.NTSBarMenuItem
End Class
