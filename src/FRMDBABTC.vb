Imports SytaVan.CLN__STD

''' <summary>
''' Size and colour pairings of a material row (oCleDiba.strAbtcCoddb, dAbtcRiga, component
''' strAbtcCodfigli, link type strAbtcTipoLegame, component size scale nAbtcCodTaglF). Link types
''' C and G pair sizes (MOVDISTT: for each size of the bill the size of the component), D, E and G
''' pair colours (MOVDISTC: parent colour, component colour, added and removed with Nuovo and
''' Cancella). Ok writes the pairings the link type allows; Annulla leaves them as they were.
''' </summary>
Public Class FRMDBABTC
  Inherits FRMDBDIAL

  Public WithEvents lbRiga As NTSLabel
  Public WithEvents fmTaglie As NTSGroupBox
  Public WithEvents grTaglie As NTSGrid
  Public WithEvents grvTaglie As NTSGridView
  Public WithEvents xx_destagp As NTSGridColumn
  Public WithEvents mt_indtagf As NTSGridColumn
  Public WithEvents fmColori As NTSGroupBox
  Public WithEvents grColori As NTSGrid
  Public WithEvents grvColori As NTSGridView
  Public WithEvents mc_colorp As NTSGridColumn
  Public WithEvents mc_colorf As NTSGridColumn
  Public WithEvents cmdNuovo As NTSButton
  Public WithEvents cmdCancella As NTSButton

  ''' <summary>
  ''' Filled by AbtcApri in InitControls and passed whole to AbtcSalva in Conferma. It holds
  ''' TAGLIEF, the list behind the component-size combo; TAGLIE, the size grid; and MOVDISTC, the
  ''' colour grid.
  ''' </summary>
  Public dsAbtc As DataSet
  Public dcTaglie As New BindingSource
  Public dcColori As New BindingSource
  ''' <summary>
  ''' Both flags are set from the link type in InitControls. Each one enables its group box and
  ''' tells AbtcSalva which pairings to write.
  ''' </summary>
  Public bTaglie As Boolean
  Public bColori As Boolean

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.lbRiga = New SytaVan.NTSLabel
    Me.fmTaglie = New SytaVan.NTSGroupBox
    Me.grTaglie = New SytaVan.NTSGrid
    Me.grvTaglie = New SytaVan.NTSGridView
    Me.xx_destagp = New SytaVan.NTSGridColumn
    Me.mt_indtagf = New SytaVan.NTSGridColumn
    Me.fmColori = New SytaVan.NTSGroupBox
    Me.grColori = New SytaVan.NTSGrid
    Me.grvColori = New SytaVan.NTSGridView
    Me.mc_colorp = New SytaVan.NTSGridColumn
    Me.mc_colorf = New SytaVan.NTSGridColumn
    Me.cmdNuovo = New SytaVan.NTSButton
    Me.cmdCancella = New SytaVan.NTSButton
    Me.SuspendLayout()

    InitDialogo(460, 400)

    Me.lbRiga.Location = New System.Drawing.Point(8, 8)
    Me.lbRiga.Name = "lbRiga"
    Me.lbRiga.Size = New System.Drawing.Size(444, 32)
    Me.lbRiga.Text = ""
    Me.fmTaglie.Controls.Add(Me.grTaglie)
    Me.fmTaglie.Location = New System.Drawing.Point(8, 44)
    Me.fmTaglie.Name = "fmTaglie"
    Me.fmTaglie.Size = New System.Drawing.Size(444, 154)
    Me.fmTaglie.TabIndex = 0
    Me.fmTaglie.Text = "Abbinamento taglie"
    Me.grTaglie.Location = New System.Drawing.Point(8, 20)
    Me.grTaglie.MainView = Me.grvTaglie
    Me.grTaglie.Name = "grTaglie"
    Me.grTaglie.Size = New System.Drawing.Size(428, 126)
    Me.grTaglie.TabIndex = 0
    Me.grTaglie.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvTaglie})
    Me.grvTaglie.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.xx_destagp, Me.mt_indtagf})
    Me.grvTaglie.GridControl = Me.grTaglie
    Me.grvTaglie.Name = "grvTaglie"
    Me.grvTaglie.NTSAllowDelete = False
    Me.grvTaglie.NTSAllowInsert = False
    Me.grvTaglie.OptionsView.ShowGroupPanel = False
    Me.xx_destagp.Caption = "Taglia padre"
    Me.xx_destagp.Enabled = False
    Me.xx_destagp.FieldName = "xx_destagp"
    Me.xx_destagp.Name = "xx_destagp"
    Me.xx_destagp.Visible = True
    Me.xx_destagp.VisibleIndex = 0
    Me.xx_destagp.Width = 160
    Me.mt_indtagf.Caption = "Taglia componente"
    Me.mt_indtagf.Enabled = True
    Me.mt_indtagf.FieldName = "mt_indtagf"
    Me.mt_indtagf.Name = "mt_indtagf"
    Me.mt_indtagf.Visible = True
    Me.mt_indtagf.VisibleIndex = 1
    Me.mt_indtagf.Width = 160
    Me.fmColori.Controls.Add(Me.grColori)
    Me.fmColori.Controls.Add(Me.cmdNuovo)
    Me.fmColori.Controls.Add(Me.cmdCancella)
    Me.fmColori.Location = New System.Drawing.Point(8, 204)
    Me.fmColori.Name = "fmColori"
    Me.fmColori.Size = New System.Drawing.Size(444, 154)
    Me.fmColori.TabIndex = 1
    Me.fmColori.Text = "Abbinamento colori"
    Me.grColori.Location = New System.Drawing.Point(8, 20)
    Me.grColori.MainView = Me.grvColori
    Me.grColori.Name = "grColori"
    Me.grColori.Size = New System.Drawing.Size(336, 126)
    Me.grColori.TabIndex = 0
    Me.grColori.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvColori})
    Me.grvColori.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.mc_colorp, Me.mc_colorf})
    Me.grvColori.GridControl = Me.grColori
    Me.grvColori.Name = "grvColori"
    Me.grvColori.OptionsView.ShowGroupPanel = False
    Me.mc_colorp.Caption = "Colore padre"
    Me.mc_colorp.Enabled = True
    Me.mc_colorp.FieldName = "mc_colorp"
    Me.mc_colorp.Name = "mc_colorp"
    Me.mc_colorp.Visible = True
    Me.mc_colorp.VisibleIndex = 0
    Me.mc_colorp.Width = 140
    Me.mc_colorf.Caption = "Colore componente"
    Me.mc_colorf.Enabled = True
    Me.mc_colorf.FieldName = "mc_colorf"
    Me.mc_colorf.Name = "mc_colorf"
    Me.mc_colorf.Visible = True
    Me.mc_colorf.VisibleIndex = 1
    Me.mc_colorf.Width = 140
    Me.cmdNuovo.Location = New System.Drawing.Point(352, 20)
    Me.cmdNuovo.Name = "cmdNuovo"
    Me.cmdNuovo.Size = New System.Drawing.Size(84, 24)
    Me.cmdNuovo.TabIndex = 1
    Me.cmdNuovo.Text = "&Nuovo"
    Me.cmdCancella.Location = New System.Drawing.Point(352, 50)
    Me.cmdCancella.Name = "cmdCancella"
    Me.cmdCancella.Size = New System.Drawing.Size(84, 24)
    Me.cmdCancella.TabIndex = 2
    Me.cmdCancella.Text = "&Cancella"
    Me.Controls.Add(Me.lbRiga)
    Me.Controls.Add(Me.fmTaglie)
    Me.Controls.Add(Me.fmColori)

    Me.Name = "FRMDBABTC"
    Me.Text = "ABBINAMENTO TAGLIE E COLORI"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  Public Overrides Sub InitControls()
    Try
      With oCleDiba
        bTaglie = .LegameTaglie(.strAbtcTipoLegame)
        bColori = .LegameColori(.strAbtcTipoLegame)

        ' Must run before the column setup below, because the component-size combo takes its list
        ' from the TAGLIEF table of dsAbtc.
        .AbtcApri(dsAbtc)

        grvTaglie.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000801, "Abbinamento taglie"))
        xx_destagp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000802, "Taglia padre"), 0, True)
        ' The combo shows tb_destagl and stores the matching tb_indtagl in mt_indtagf.
        mt_indtagf.NTSSetParamCMB(oMenu, oApp.Tr(Me, 130600000000000803, "Taglia componente"), dsAbtc.Tables("TAGLIEF"), "tb_destagl", "tb_indtagl")
        grvColori.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000804, "Abbinamento colori"))
        mc_colorp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000805, "Colore padre"), 10, False)
        mc_colorf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130600000000000806, "Colore componente"), 10, False)

        lbRiga.Text = oApp.Tr(Me, 130600000000000807, "Distinta base: |" & .strAbtcCoddb & "|   Riga: |" & NTSCStr(.dAbtcRiga) & "|" & vbCrLf & _
                                                     "Componente: |" & .strAbtcCodfigli & "|   Tipo legame: |" & .strAbtcTipoLegame & "|")
      End With

      ' Nuovo, Cancella and Conferma work through these binding sources, not on the tables
      ' directly.
      dcTaglie.DataSource = dsAbtc.Tables("TAGLIE")
      grTaglie.DataSource = dcTaglie
      dcColori.DataSource = dsAbtc.Tables("MOVDISTC")
      grColori.DataSource = dcColori

      ' A disabled section still shows its loaded rows but cannot be edited, so its table reaches
      ' AbtcSalva unchanged.
      fmTaglie.Enabled = bTaglie
      fmColori.Enabled = bColori
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

  Public Overridable Sub cmdNuovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuovo.Click
    Try
      ' Errors here go to GestError with the error log file and are not rethrown, unlike in
      ' InitControls and Conferma.
      grvColori.NTSNuovo("")
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancella.Click
    Try
      grvColori.NTSDeleteRigaCorrente(dcColori, False)
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overrides Function Conferma() As Boolean
    Try
      ' PostEditor and EndEdit push a cell still being edited into the bound table; without them
      ' the last typed value would be missing from dsAbtc when it is saved.
      grvTaglie.PostEditor()
      dcTaglie.EndEdit()
      grvColori.PostEditor()
      dcColori.EndEdit()
      ' The entity decides from bTaglie and bColori which tables it writes, and its result becomes
      ' the result of Conferma.
      Return oCleDiba.AbtcSalva(dsAbtc, bTaglie, bColori)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

End Class
