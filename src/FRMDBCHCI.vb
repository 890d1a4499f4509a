Imports SytaVan.CLN__STD

''' <summary>
''' Path keys of a cycle row (oCleDiba.strChciCoddb, dChciRiga; phase nChciFase, processing
''' nChciCodlavo and strChciDeslavo), table MOVDISPK with type C: the dialog of FRMDBCHMO on
''' another row.
''' </summary>
Public Class FRMDBCHCI
  Inherits FRMDBCHMO

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    MyBase.InitializeComponent()
    Me.Name = "FRMDBCHCI"
    Me.Text = "CHIAVI DI PERCORSO FASE"
  End Sub
#End Region

  Public Overrides Sub InitEntity(ByRef cleDiba As CLEDBDIBA)
    MyBase.InitEntity(cleDiba)
    strTipo = "C"
    strCoddb = oCleDiba.strChciCoddb
    dRiga = oCleDiba.dChciRiga
  End Sub

  Public Overrides Function DescrRiga() As String
    Return oApp.Tr(Me, 130600000000000701, "Distinta base: |" & strCoddb & "|   Riga: |" & NTSCStr(dRiga) & "|" & vbCrLf & _
                                           "Fase: |" & NTSCStr(oCleDiba.nChciFase) & "|   Lavorazione: |" & _
                                           NTSCStr(oCleDiba.nChciCodlavo) & " - " & oCleDiba.strChciDeslavo & "|")
  End Function

End Class
