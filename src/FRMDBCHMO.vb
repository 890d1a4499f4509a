Imports SytaVan.CLN__STD

''' <summary>
''' Path keys of a material row (oCleDiba.strChmoCoddb, dChmoRiga; component strChmoCodfigli and
''' strChmoDesfigli), table MOVDISPK with type M. The keys are edited in the grid, Nuova and
''' Cancella add and remove one; Ok writes them, Annulla leaves the stored keys as they were.
''' FRMDBCHCI is the same dialog for a cycle row.
''' </summary>
Public Class FRMDBCHMO
  Inherits FRMDBDIAL

  Public WithEvents lbRiga As NTSLabel
  Public WithEvents grChiavi As NTSGrid
  Public WithEvents grvChiavi As NTSGridView
  Public WithEvents pk_chiave As NTSGridColumn
  Public WithEvents cmdNuova As NTSButton
  Public WithEvents cmdCancella As NTSButton

  Public dcChiavi As New BindingSource
  ''' <summary>
  ''' Read in InitControls and bound through dcChiavi; the same table, with the grid's additions and
  ''' deletions, goes back to SalvaChiaviPercorso.
  ''' </summary>
  Public dttChiavi As DataTable
  ' Row whose keys are edited: pk_tipo (M materials, C cycles), bill and row.
  Public strTipo As String = "M"
  Public strCoddb As String = ""
  Public dRiga As Decimal

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.lbRiga = New SytaVan.NTSLabel
    Me.grChiavi = New SytaVan.NTSGrid
    Me.grvChiavi = New SytaVan.NTSGridView
    Me.pk_chiave = New SytaVan.NTSGridColumn
    Me.cmdNuova = New SytaVan.NTSButton
    Me.cmdCancella = New SytaVan.NTSButton
    Me.SuspendLayout()

    InitDialogo(400, 270)

    Me.lbRiga.Location = New System.Drawing.Point(8, 8)
    Me.lbRiga.Name = "lbRiga"
    Me.lbRiga.Size = New System.Drawing.Size(384, 32)
    Me.lbRiga.Text = ""
    Me.grChiavi.Location = New System.Drawing.Point(8, 44)
    Me.grChiavi.MainView = Me.grvChiavi
    Me.grChiavi.Name = "grChiavi"
    Me.grChiavi.Size = New System.Drawing.Size(290, 184)
    Me.grChiavi.TabIndex = 0
    Me.grChiavi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvChiavi})
    Me.grvChiavi.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.pk_chiave})
    Me.grvChiavi.GridControl = Me.grChiavi
    Me.grvChiavi.Name = "grvChiavi"
    Me.grvChiavi.OptionsView.ShowGroupPanel = False
    Me.pk_chiave.Caption = "Chiave di percorso"
    Me.pk_chiave.Enabled = True
    Me.pk_chiave.FieldName = "pk_chiave"
    Me.pk_chiave.Name = "pk_chiave"
    Me.pk_chiave.Visible = True
    Me.pk_chiave.VisibleIndex = 0
    Me.pk_chiave.Width = 240
    Me.cmdNuova.Location = New System.Drawing.Point(306, 44)
    Me.cmdNuova.Name = "cmdNuova"
    Me.cmdNuova.Size = New System.Drawing.Size(86, 24)
    Me.cmdNuova.TabIndex = 1
    Me.cmdNuova.Text = "&Nuova"
    Me.cmdCancella.Location = New System.Drawing.Point(306, 74)
    Me.cmdCancella.Name = "cmdCancella"
    Me.cmdCancella.Size = New System.Drawing.Size(86, 24)
    Me.cmdCancella.TabIndex = 2
    Me.cmdCancella.Text = "&Cancella"
    Me.Controls.Add(Me.lbRiga)
    Me.Controls.Add(Me.grChiavi)
    Me.Controls.Add(Me.cmdNuova)
    Me.Controls.Add(Me.cmdCancella)

    Me.Name = "FRMDBCHMO"
    Me.Text = "CHIAVI DI PERCORSO MATERIALE"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  ''' <summary>
  ''' InitControls and Conferma read strTipo, strCoddb and dRiga rather than the entity's fields, so
  ''' a subclass only has to override this method to point the dialog at another kind of row.
  ''' </summary>
  Public Overrides Sub InitEntity(ByRef cleDiba As CLEDBDIBA)
    MyBase.InitEntity(cleDiba)
    strTipo = "M"
    strCoddb = oCleDiba.strChmoCoddb
    dRiga = oCleDiba.dChmoRiga
  End Sub

  ''' <summary>
  ''' The row the keys belong to, as the header shows it.
  ''' </summary>
  Public Overridable Function DescrRiga() As String
    ' Overridable so that a subclass describing another kind of row replaces the header text.
    Return oApp.Tr(Me, 130600000000000601, "Distinta base: |" & strCoddb & "|   Riga: |" & NTSCStr(dRiga) & "|" & vbCrLf & _
                                           "Componente: |" & oCleDiba.strChmoCodfigli & " - " & oCleDiba.strChmoDesfigli & "|")
  End Function

  Public Overrides Sub InitControls()
    Try
      grvChiavi.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000602, "Chiavi di percorso"))
      ' Each key is limited to 30 characters.
      pk_chiave.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000603, "Chiave di percorso"), 30, False)

      lbRiga.Text = DescrRiga()

      ' The keys are read once, for the type, bill and row set in InitEntity.
      dttChiavi = oCleDiba.LeggiChiaviPercorso(strTipo, strCoddb, dRiga)
      dcChiavi.DataSource = dttChiavi
      grChiavi.DataSource = dcChiavi
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

  Public Overridable Sub cmdNuova_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuova.Click
    Try
      grvChiavi.NTSNuovo("")
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
    Try
      grvChiavi.NTSDeleteRigaCorrente(dcChiavi, False)
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overrides Function Conferma() As Boolean
    Try
      ' Commits an edit still open in the grid, so the last typed key is part of dttChiavi before
      ' saving.
      grvChiavi.PostEditor()
      dcChiavi.EndEdit()
      ' Saves for the same type, bill and row the table was read with.
      Return oCleDiba.SalvaChiaviPercorso(strTipo, strCoddb, dRiga, dttChiavi)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

End Class
