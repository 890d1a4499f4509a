' Drives a Windows form that edits a Distinta Base (a bill kept in the DISTBAS table) through one
' entity object, oCleDiba, shown as a tree (trDiba) and as fields bound to dcDiba. Init must run
' before the form loads, because it sets oApp and oMenu, creates and initialises the entity, and
' sets its strChild. Load then copies module flags, registry options and default filter values
' into the entity and restores the panel sizes that FormClosing saves. ActivatedFirst reads the
' call parameter to open or create a bill. The filter and notes dialogs get the same entity, so
' their results come back through its fields.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class FRMDBDIBA
  Inherits FRM__CHIL

  '========================================================================================

  '========================================================================================

  Public WithEvents spSplitter As NTSSplitter
  ''' <summary>
  ''' The panel sizes are stored under the setting keys "spSplitter" and "spLeft": pnTab2.Height
  ''' under the first and pnLeft.Width under the second.
  ''' </summary>
  Public WithEvents spLeft As NTSSplitter
  ''' <summary>
  ''' Load always disables these two items. When bModTCP is set it calls GctlSetVisEnab with False;
  ''' otherwise it only clears Enabled.
  ''' </summary>
  Public WithEvents tlbCkdb108 As NTSBarMenuItem
  Public WithEvents tlbCkdb109 As NTSBarMenuItem


  '========================================================================================
  Public Overridable Sub Bindcontrols()
    '--------------------------------------------------------------------------------------
    Try
      '====================================================================================
      NTSFormClearDataBinding(Me)
      '====================================================================================
      ckDb_fantasma.NTSText.NTSDbField = "distbas.db_fantasma"
      ' Check boxes bind through their NTSText sub-control, while edit boxes take NTSDbField
      ' directly. Each value names a column of the distbas data that dcDiba exposes.
      ckDb_gruppo.NTSText.NTSDbField = "distbas.db_gruppo"
      '
      edDb_fascialiv.NTSDbField = "distbas.db_fascialiv"
      ' All bindings are cleared above and then added back below in one call. If an exception is
      ' thrown between the two calls, the form is left with no bindings.
      edDb_coddb.NTSDbField = "distbas.db_coddb"
      '====================================================================================
      NTSFormAddDataBinding(dcDiba, Me)
    Catch ex As Exception
      ' The error is logged and shown through GestError and is not propagated, so the caller of
      ' Bindcontrols goes on.
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
  '========================================================================================


  '========================================================================================
  '========================================================================================
  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                      Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

      'CREIAMO LE ISTANZE DELLE ENTITIES:
      Dim strWhere As String

      ' Every handler below uses oApp, oMenu or oCleDiba, so none of them works until Init has
      ' run.
      oMenu = Menu
      oApp = oMenu.App
      oCallParams = Param

      ' When Ditta is empty, the current company falls back to oApp.Ditta.
      If Ditta <> "" Then
          DittaCorrente = Ditta
      Else
          'Setta la ditta corrente come quella dell'utente o quella di default
          DittaCorrente = oApp.Ditta
      End If

      GctlTipoDoc = ""

      InitializeComponent()

      ' Set after InitializeComponent, so the designed size becomes the smallest size the user can
      ' shrink the window to.
      Me.MinimumSize = Me.Size

      strWhere = ""

      Dim oCleDibaObj As Object = Nothing
      ' The entity is created at run time by name. On failure, strWhere holds the detail that is
      ' shown between pipes, and Init returns False before anything else is set up.
      If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNDBDIBA", "BEDBDIBA", oCleDibaObj, strWhere, False, "", "") Then
          oApp.MsgBoxErr(oApp.Tr(Me, 128328672233059763, _
                "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strWhere & "|"))
          Return False
      End If
      ' This is a late-bound assignment from Object, which Option Strict Off allows.
      oCleDiba = oCleDibaObj

      ' Remoting reports whether this entity runs remotely, and the server and port variables are
      ' then handed to oCleDiba.Init.
      bRemoting = Menu.Remoting("BNDBDIBA", strRemoteServer, strRemotePort)

      ' The handler is attached before oCleDiba.Init, so events the entity raises during its own
      ' Init already reach GestisciEventiEntity.
      AddHandler oCleDiba.RemoteEvent, AddressOf GestisciEventiEntity

      If Not oCleDiba.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
          Return False
      End If


      ' strChild is never left unset: it is "" when no parameters were passed, and strPar1
      ' otherwise.
      If oCallParams Is Nothing Then 'se è a nothing bisogna metterci per forza strChild=""
          oCleDiba.strChild = ""
      Else
          oCleDiba.strChild = oCallParams.strPar1
      End If


      Return True


  End Function

  '========================================================================================
  '= Form Load                                                                            =
  '========================================================================================
  Public Overridable Sub FRMDBDIBA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    '--------------------------------------------------------------------------------------
    Try

      ' Controls are initialised before any of the values below are written into them.
      InitControls()

      ' ModuliExtDittaDitt returns a bit mask for the company, and each test checks one bit. For
      ' example, a mask of 2097156 (2097152 + 4) sets both bModTCP and bModTCO, while a mask of 4
      ' sets only bModTCO.
      If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 2097152) <> 0 Then
          oCleDiba.bModTCP = True
      Else
          oCleDiba.bModTCP = False
      End If

      If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 4) <> 0 Then
          oCleDiba.bModTCO = True
      Else
          oCleDiba.bModTCO = False
      End If


      'CARICO LE OPZIONI DI REGISTRO
      oCleDiba.CaricaOpzReg()

      ' Stato(0) sets the starting state of the form before the filter fields get their defaults.
      Stato(0)

      ckDb_gruppo.Enabled = False

      edFilCodArtPad.Text = ""
      ' The validity date starts as today's short date, and customer, commessa and lotto start as
      ' "0". cmdNote later converts these values with NTSCInt.
      edFilDataValid.Text = Now.ToShortDateString()

      edFilCodClienti.Text = "0"
      edFilComm.Text = "0"
      edFilLotto.Text = "0"

      ' The filter fields are read-only on the form and change only through the filter dialog in
      ' cmdFiltri_Click, which writes the chosen values back into them.
      edFilCodArtPad.Enabled = False
      edFilDataValid.Enabled = False
      edFilCodClienti.Enabled = False
      edFilComm.Enabled = False
      edFilLotto.Enabled = False

      Dim csOrd As String
      ' The sort order defaults to "R". An unrecognised stored value checks no item and leaves
      ' strOrder as the entity had it.
      csOrd = oMenu.GetSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "R", " ", "R")
      If csOrd = "R" Then    'RIGA 
        tlbOrdRiga.Checked = True
        oCleDiba.strOrder = "R"
      ElseIf csOrd = "T" Then    'TIPO COMPONENTE
        tlbOrdTipComp.Checked = True
        oCleDiba.strOrder = "T"
      ElseIf csOrd = "A" Then    'ARTICOLO 
        tlbOrdArt.Checked = True
        oCleDiba.strOrder = "A"
      ElseIf csOrd = "D" Then    'DATA GEST COMP
        tlbOrdData.Checked = True
        oCleDiba.strOrder = "D"
      ElseIf csOrd = "F" Then    'FASE 
        tlbOrdFase.Checked = True
        oCleDiba.strOrder = "F"
      End If

      'GESTIONE REGISTRO DI OPZIONE PER VISUALIZZARE LE NOTE ASSOCIATE ALL'ARTICOLO DELLE DIB
      oCleDiba.bVisualizzaNoteArticoloFiglio = CBool(oMenu.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "VisualizzaNoteArticoloFiglio", "0", " ", "0"))

      ' This runs after the registry options, so the value of bModTCP set above decides whether
      ' the two items are hidden or only greyed out.
      If oCleDiba.bModTCP Then
          GctlSetVisEnab(tlbCkdb108, False)
          GctlSetVisEnab(tlbCkdb109, False)
      Else
          tlbCkdb108.Enabled = False
          tlbCkdb109.Enabled = False
      End If

      ' GctlSetRoules is applied after every default above has been set.
      GctlSetRoules()

      ' The saved size is used when present. Otherwise the current height, passed as the default,
      ' leaves the panel unchanged.
      pnTab2.Height = NTSCInt(oMenu.GetSettingBus("BSDBDIBA", "RECENT", ".", "spSplitter", _
                                                                      NTSCStr(pnTab2.Height), ".", _
                                                                            NTSCStr(pnTab2.Height)))
      ' This works the same way as the height above, for the width of the left panel under the key
      ' "spLeft".
      pnLeft.Width = NTSCInt(oMenu.GetSettingBus("BSDBDIBA", "RECENT", ".", "spLeft", _
                                                                        NTSCStr(pnLeft.Width), ".", _
                                                                            NTSCStr(pnLeft.Width)))
    Catch ex As Exception
        Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

    '---------------------------------------------------------------------------------------
  End Sub
  '========================================================================================

  Public Overridable Sub FRMDBDIBA_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst

      Try

          ' The parameter has a fixed layout: a five-character prefix, the article code from
          ' position 6 for CodartMaxLen characters, then a 10-character date, the commessa and the
          ' customer, with one character skipped between them. For example, with a length of 50
          ' the code is at 6–55, the date at 57–66, the commessa at 68–76 and the customer at
          ' 78–86.
          If oCallParams IsNot Nothing Then
              If oCallParams.strParam <> "" Then 'APERTURA DALLO STORICO
                  ' Trim allows a shorter prefix padded with spaces, but only "NUOV;" selects the
                  ' new-bill branch. Any other prefix is read as a code to open.
                  If Trim(Mid(oCallParams.strParam, 1, 5)) = "NUOV;" Then
                      'si vede il parametro NUOV; nel caso di codice articolo pari a *_NUOVO_* o a 0 la distinta associata
                      'va aperta in NUOVO
                      If oCallParams.strParam = "NUOV;0" Then
                          tlbNuovo_ItemClick(Nothing, Nothing)
                          Exit Sub
                      Else
                          oCleDiba.strCodartnuovo = Trim(Mid(oCallParams.strParam, 6, CodartMaxLen))
                          edFilDataValid.Text = Mid(oCallParams.strParam, CodartMaxLen + 7, 10)
                          edFilComm.TextInt = NTSCInt(Mid(oCallParams.strParam, CodartMaxLen + 18, 9))
                          edFilCodClienti.TextInt = NTSCInt(Mid(oCallParams.strParam, CodartMaxLen + 28, 9))
                      End If
                  Else
                      ' The same offsets are used as in the NUOV; branch, but the code goes into
                      ' strCodartaperto instead of strCodartnuovo.
                      oCleDiba.strCodartaperto = Trim(Mid(oCallParams.strParam, 6, CodartMaxLen))
                      edFilDataValid.Text = Mid(oCallParams.strParam, CodartMaxLen + 7, 10)
                      edFilComm.TextInt = NTSCInt(Mid(oCallParams.strParam, CodartMaxLen + 18, 9))
                      edFilCodClienti.TextInt = NTSCInt(Mid(oCallParams.strParam, CodartMaxLen + 28, 9))
                  End If

                  ' Both checks run after parsing, and the branch above decides which field was
                  ' filled. If FileApriDoc fails, the form closes.
                  If oCleDiba.strCodartaperto <> "" Then 'APERTURA DALLO STORICO
                      If Not FileApriDoc() Then
                          Me.Close()
                      End If
                  End If

                  ' Nuovo receives the parsed code, unlike the toolbar button, which passes "".
                  If oCleDiba.strCodartnuovo <> "" Then
                      Nuovo(oCleDiba.strCodartnuovo)
                  End If

              End If
          End If

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

      '---------------------------------------------------------------------------------------
  End Sub

  '========================================================================================
  Public Overridable Sub FRMDBDIBA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    '--------------------------------------------------------------------------------------
      Try
          ' Escape closes the form without asking. FormClosing still runs, so the panel sizes are
          ' still saved.
          Select Case e.KeyCode
              Case Keys.Escape
                  'Close senza conferma
                  Me.Close()
          End Select

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

    '---------------------------------------------------------------------------------------
  End Sub
  '========================================================================================


  '========================================================================================
  Public Overridable Sub FRMDBDIBA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    '--------------------------------------------------------------------------------------
      Try
          '
          oMenu.SaveSettingBus("BSDBDIBA", "RECENT", ".", "spSplitter", _
                               NTSCStr(pnTab2.Height / oApp.BigCharResizeFactor), ".", "NS.", "...", "...")
          '
          oMenu.SaveSettingBus("BSDBDIBA", "RECENT", ".", "spLeft", _
                               NTSCStr(pnLeft.Width / oApp.BigCharResizeFactor), ".", "NS.", "...", "...")

      Catch ex As Exception
          ' An error while saving the sizes is only reported. e.Cancel is never set here, so the
          ' form still closes.
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

    '---------------------------------------------------------------------------------------
  End Sub

  '========================================================================================
  Public Overridable Sub cmdFiltri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiltri.Click
    '--------------------------------------------------------------------------------------
      Dim frmFiltri As FRMDBDBIF
      ' nPos is the position of " - " in the root node's text.
      Dim nPos As Integer
      Dim oCleParams As New CLE__CLDP
      Dim strchiave As String = ""


      frmFiltri = Nothing

      Try


          frmFiltri = DirectCast(NTSNewFormModal("FRMDBDBIF"), FRMDBDBIF)

          ' For example, a root text of "DB01 - Description" gives nPos = 5, so the first five
          ' characters, "DB01 ", trim to "DB01". If the text has no " - ", nPos is 0 and the key
          ' is "".
          nPos = InStr(1, trDiba.Nodes(0).Text, " - ", CompareMethod.Text)
          strchiave = UCase(Trim(Strings.Left(trDiba.Nodes(0).Text, nPos)))
          oCleDiba.strDbifCodDB = strchiave

          ' The current filter values are copied into the entity so the dialog opens showing them.
          oCleDiba.strCodArtPad = edFilCodArtPad.Text
          oCleDiba.strDataValid = edFilDataValid.Text
          oCleDiba.strCodClienti = edFilCodClienti.Text
          oCleDiba.strComm = edFilComm.Text
          oCleDiba.strLOTTO = edFilLotto.Text

          frmFiltri.Init(oMenu, oCleParams, DittaCorrente, Nothing)


          ' The dialog works on this same entity instance. It writes the chosen filters back into
          ' it and sets bDbifAnnulla when the user cancels.
          frmFiltri.InitEntity(oCleDiba)
          frmFiltri.ShowDialog()

          ' The values are copied back only when the dialog was confirmed. The parent code is
          ' upper-cased on the way back.
          If Not oCleDiba.bDbifAnnulla Then
              edFilCodArtPad.Text = UCase(oCleDiba.strCodArtPad)
              edFilDataValid.Text = oCleDiba.strDataValid


              edFilCodClienti.Text = oCleDiba.strCodClienti
              edFilComm.Text = oCleDiba.strComm
              edFilLotto.Text = oCleDiba.strLOTTO

              ' The commessa filter is updated only when the text is numeric, so a non-numeric
              ' value keeps the previous nFiltroCommessa.
              If IsNumeric(edFilComm.Text) Then
                  oCleDiba.nFiltroCommessa = NTSCInt(edFilComm.Text)
              End If

          Else
              ' When cancelled, the filter fields keep their old values and the bill is not
              ' reopened. Exit Sub still passes through Finally, which disposes the dialog.
              If IsNumeric(edFilComm.Text) Then
                  oCleDiba.nFiltroCommessa = NTSCInt(edFilComm.Text)
              End If
              Exit Sub
          End If

          ' The root key goes into the code field before Apri(False, False) reloads the bill with
          ' the new filters.
          edDb_coddb.Text = strchiave


          If Not Apri(False, False) Then
              Exit Sub
          End If

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
          ' This runs on every exit path, including Exit Sub and exceptions.
          If Not frmFiltri Is Nothing Then frmFiltri.Dispose()
          frmFiltri = Nothing
      End Try

    '---------------------------------------------------------------------------------------
  End Sub
  '========================================================================================

  '========================================================================================
  Public Overridable Sub cmdNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNote.Click
    '--------------------------------------------------------------------------------------
      Dim frmNote As FRMDBDBNO
      ' The parameter object is passed empty to the notes dialog.
      Dim oCleParams As New CLE__CLDP

      frmNote = Nothing

      Try
          ' The dialog is created before the check below. If the bill is unsaved, Finally still
          ' disposes it.
          frmNote = DirectCast(NTSNewFormModal("FRMDBDBNO"), FRMDBDBNO)

          ' A DISTBAS row still in the Added state has never been saved, so notes cannot be shown
          ' for it yet.
          If dsDiba.Tables("DISTBAS").Rows(0).RowState = DataRowState.Added Then
              oApp.MsgBoxErr(oApp.Tr(Me, 128790163515110972, "Salvare la nuova Distinta Base prima di visionare le Note di Versione."))
              Exit Sub
          End If

          oCleDiba.strDbnoCodDB = edDb_coddb.Text
          ' A blank validity date is replaced by the current date and time as text.
          If Trim(edFilDataValid.Text) = "" Then
            oCleDiba.strdtInVal = NTSCStr(Now)
          Else
            oCleDiba.strdtInVal = edFilDataValid.Text
          End If

          ' An empty parent code becomes a single space, and an empty customer becomes 0.
          oCleDiba.strCodPadre = NTSCStr(IIf(Len(edFilCodArtPad.Text) > 0, edFilCodArtPad.Text, " "))
          oCleDiba.lCodClie = NTSCInt(IIf(Len(edFilCodClienti.Text) > 0, NTSCInt(edFilCodClienti.Text), 0))
          ' Commessa and lotto are converted directly with NTSCInt, with no empty-text check.
          oCleDiba.lCommeca = NTSCInt(edFilComm.Text)
          oCleDiba.lLottoIn = NTSCInt(edFilLotto.Text)

          frmNote.Init(oMenu, oCleParams, DittaCorrente, Nothing)

          ' As with the filter dialog, the notes form reads its keys from the shared entity set
          ' just above.
          frmNote.InitEntity(oCleDiba)


          frmNote.ShowDialog()


      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Finally
          If Not frmNote Is Nothing Then frmNote.Dispose()
          frmNote = Nothing
      End Try

    '---------------------------------------------------------------------------------------
  End Sub
  '========================================================================================

  '========================================================================================
  Public Overridable Sub trDiba_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trDiba.AfterExpand
    '--------------------------------------------------------------------------------------
      Dim bEspandi As Boolean
      Try

          ' ExpNode keeps the node that was last expanded.
          ExpNode = e.Node

          ' EspandiRamo is skipped while the entity's bFirstTime is set, so the branch is loaded
          ' only after that flag is cleared.
          If Not oCleDiba.bFirstTime Then
              bEspandi = EspandiRamo(e.Node, 0)
          End If


          ' Expanding a node also selects it.
          trDiba.SelectedNode = e.Node

      Catch ex As Exception
          ' Unlike the toolbar handlers, the tree handlers wrap the error in an NTSException and
          ' rethrow it instead of only logging it.
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End Try

    '---------------------------------------------------------------------------------------
  End Sub

  '========================================================================================
  Public Overridable Sub trDiba_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trDiba.AfterCollapse
      '
      Try

          ' Collapsing a node also selects it, just as expanding does.
          trDiba.SelectedNode = e.Node

      Catch ex As Exception
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End Try
      '
  End Sub


  Public Overridable Sub trDiba_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trDiba.NodeMouseClick
      Try
          ' A mouse click on a node goes straight to NodeClick.
          NodeClick(e.Node)
      Catch ex As Exception
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End Try
  End Sub

  Public Overridable Sub trDiba_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trDiba.KeyUp

      Try
          ' Any key release, not only the arrow keys, repeats NodeClick and AfterSelect for the
          ' selected node, so keyboard moves act like a click.
          NodeClick(trDiba.SelectedNode)
          trDiba_AfterSelect(Me, New TreeViewEventArgs(trDiba.SelectedNode))

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
  End Sub


  '========================================================================================
  Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
    '--------------------------------------------------------------------------------------
      Try

          ' The toolbar creates a blank bill. ActivatedFirst passes a parsed code to the same
          ' Nuovo method.
          Nuovo("")

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

    '---------------------------------------------------------------------------------------
  End Sub

  '========================================================================================
  Public Overridable Sub tlbDuplica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick
    '--------------------------------------------------------------------------------------
      Try

          ' Duplica is reached only from this toolbar item.
          Duplica()

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

    '---------------------------------------------------------------------------------------
  End Sub

  '========================================================================================
  Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick

      Try

          ' This passes True as the first argument to Apri, where the filter dialog passes False.
          If Not Apri(True, False) Then
              Exit Sub
          End If

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try


  End Sub

  '========================================================================================
  Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

      Try

          ' The result of Salva is ignored here. tlbCancella uses the same call as a gate.
          Salva()

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try


  End Sub

  '========================================================================================
  Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

      ' bResetta records whether the bindings must be restored after Ripristina.
      Dim bResetta As Boolean = False
      Dim dlgResult As DialogResult

      Try

          ' The edit in the focused control is committed first, so the restore also covers it.
          ValidaLastControl()

          ' A call with a Nothing sender skips the question and restores at once.
          If sender IsNot Nothing Then
              dlgResult = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128550728308134760, "Ripristinare le modifiche apportate?"))
          Else
              dlgResult = DialogResult.Yes
          End If
          Select Case dlgResult
              Case DialogResult.Yes

                  '====================================================================================
                  If dsDiba.Tables("DISTBAS").Rows.Count = 1 And dsDiba.Tables("DISTBAS").Rows(0).RowState = DataRowState.Added Then
                      ' A lone unsaved row is about to be discarded, so the bindings are removed
                      ' first and added back after the restore.
                      bResetta = True
                      NTSFormClearDataBinding(Me)
                  End If

                  '------------------------------------------------------------------------------------
                  'Aggiunto il filtro ai dataset per poter parcheggiare i record cancellati:
                  '------------------------------------------------------------------------------------
                  oCleDiba.Ripristina(dcDiba.Position, dcDiba.Filter)
                  ' Stato(0) resets the form state after every confirmed restore.
                  Stato(0)
                  If bResetta Then NTSFormAddDataBinding(dcDiba, Me)
                  '------------------------------------------------------------------------------------

                  '====================================================================================

          End Select

      Catch ex As Exception
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try


  End Sub

  '========================================================================================
  Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

      Dim dlgResult As DialogResult
      Dim strCodart As String = ""
      Dim CoddbDaCanc As String = ""
      Dim bResetta As Boolean = False
      Dim CoddbRadice As String = ""
      Try

          ' Pending changes are saved first. If Salva fails, nothing is deleted.
          If Not Salva() Then
              Exit Sub
          End If

          ' A node whose image index is 0 is never deleted from here.
          If SelNode.ImageIndex = 0 Then
              Exit Sub
          End If

          ' The code is taken from the node name through EstraiDaKey and then EstraiDaNome. A
          ' leading "!" is dropped before TrovaCoddb, so "!ART1" becomes "ART1".
          strCodart = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(SelNode.Name, 0, True), 1)

          CoddbDaCanc = NTSCStr(IIf(Strings.Left(strCodart, 1) = "!", Mid(strCodart, 2), strCodart))
          CoddbDaCanc = oCleDiba.TrovaCoddb(CoddbDaCanc)

          dlgResult = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128783869311001537, "Si conferma la cancellazione della Distinta Base, dei Materiali e dei Cicli associati?"))

          Select Case dlgResult
              Case DialogResult.Yes

                  ' The root code is taken the same way from the first tree node, and its leading
                  ' "!" is also stripped.
                  CoddbRadice = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(trDiba.Nodes(0).Name, 0, True), 1)

                  If CoddbRadice.Substring(0, 1) = "!" Then
                    CoddbRadice = CoddbRadice.Substring(1)
                  End If


                  ' The bill being deleted is compared with the loaded bill in row 0. A different
                  ' one is a sub-bill: it is removed and saved, and then the root (CoddbRadice) is
                  ' reopened. Otherwise the main bill itself is deleted and the screen goes back
                  ' through Ritorna.
                  If NTSCStr(dsDiba.Tables("DISTBAS").Rows(0)("db_coddb")) <> CoddbDaCanc Then


                      ' Bindings are reset and cleared before RemoveAt, so no control is still
                      ' bound to the row being removed.
                      dcDiba.ResetBindings(False)
                      NTSFormClearDataBinding(Me)

                      dcDiba.RemoveAt(dcDiba.Position)
                      ' Salva(True, node name, code) saves the deletion. The entity is then
                      ' pointed at the root code, and Riapri reloads the bill.
                      oCleDiba.Salva(True, SelNode.Name, CoddbDaCanc)

                      oCleDiba.strDibaCoddb = CoddbRadice

                      Riapri()
                  Else

                      '====================================================================================
                      If dsDiba.Tables("DISTBAS").Rows.Count = 1 Then
                          bResetta = True
                          NTSFormClearDataBinding(Me)
                      End If

                      '------------------------------------------------------------------------------------
                      dcDiba.RemoveAt(dcDiba.Position)
                      oCleDiba.Salva(True, SelNode.Name, CoddbDaCanc)
                      ' The controls are disabled before Ritorna, once the main bill is gone.
                      EnabledControlli(False)
                      Ritorna()
                      '------------------------------------------------------------------------------------
                      If bResetta Then
                          NTSFormAddDataBinding(dcDiba, Me)
                          bResetta = False
                      End If
                      '====================================================================================

                  End If

          End Select

      Catch ex As Exception
          ' Any error in the steps above is logged. Steps that already ran, such as the first
          ' Salva, are not undone.
          Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

  End Sub
  '========================================================================================

End Class
'==========================================================================================
