' Handles the row-level work of the bill-of-materials form. The tree trDiba shows the structure,
' and two grids hold the component rows (MOVDIS) and the cycle rows (CICLI) of the header chosen
' in the tree. Choosing a node runs NuovaTestata, which loads that header into oCleDiba and
' reopens both grids. Saves and inserts go through oCleDiba and then add or refresh tree nodes,
' whose keys are vbCr-joined segments with one segment per level. Grid actions act on whichever
' grid has focus, and every method rethrows its exceptions as NTSException through GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

    'PER ABILITAZIONE AL CAMBIO RIGA

    Public Overridable Sub EnabledControlli(ByVal bAbilitati As Boolean)
        Try
            If bAbilitati = False Then
                Me.edDb_coddb.Enabled = bAbilitati
                Me.lbXx_Descr.Enabled = bAbilitati
                Me.edDb_fascialiv.Enabled = bAbilitati
                Me.ckDb_fantasma.Enabled = bAbilitati
                Me.pnTab1.Visible = bAbilitati
                Me.pnTab2.Visible = bAbilitati
                Me.spSplitter.Visible = bAbilitati
                Me.tlbRecordNuovo.Enabled = bAbilitati
                Me.tlbRecordSalva.Enabled = bAbilitati
                Me.tlbRecordCancella.Enabled = bAbilitati
                Me.tlbRecordRipristina.Enabled = bAbilitati
                Me.tlbRecordInserisci.Enabled = bAbilitati
            Else
                GctlSetVisEnab(Me.edDb_coddb, False)
                GctlSetVisEnab(Me.lbXx_Descr, False)
                GctlSetVisEnab(Me.edDb_fascialiv, False)
                GctlSetVisEnab(Me.ckDb_fantasma, False)
                GctlSetVisEnab(Me.pnTab1, True)
                GctlSetVisEnab(Me.pnTab2, True)
                GctlSetVisEnab(Me.spSplitter, True)
                GctlSetVisEnab(Me.tlbRecordNuovo, False)
                GctlSetVisEnab(Me.tlbRecordSalva, False)
                GctlSetVisEnab(Me.tlbRecordCancella, False)
                GctlSetVisEnab(Me.tlbRecordRipristina, False)
                GctlSetVisEnab(Me.tlbRecordInserisci, False)
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Sub

    ''' <summary>
    ''' Adds component and cycle rows for the commessa in edFilComm to the current code, after the
    ''' user confirms in the FRMDBDBCO dialog. Nothing is inserted when the commessa converts to 0,
    ''' when either check call on oCleDiba fails, or when the dialog leaves bDbcoAnnulla set.
    ''' </summary>
    Public Overridable Sub InserisciDaCommessa()
        Dim oFRM As FRMDBDBCO = Nothing
        Dim oCleCldp As New CLE__CLDP
        Try
            ' The dialog is created before the early exits, so the Finally block disposes it on
            ' every path.
            oFRM = NTSNewFormModal("FRMDBDBCO")
            If NTSCInt(Me.edFilComm.Text) = 0 Then
                Exit Sub
            End If

            If Not oCleDiba.InserisciDaCommessaMovdisCheckComm(Me.edFilComm.Text, Me.edDb_coddb.Text) Then
                Exit Sub
            End If
            If Not oCleDiba.InserisciDaCommessaCicliCheckComm(Me.edFilComm.Text, Me.edDb_coddb.Text) Then
                Exit Sub
            End If
            ' The dialog gets the same oCleDiba instance, and that is how the user's cancel choice
            ' reaches the bDbcoAnnulla flag read below.
            oFRM.Init(oMenu, oCleCldp, DittaCorrente, Nothing)
            oFRM.InitEntity(oCleDiba)
            oFRM.ShowDialog()

            If oCleDiba.bDbcoAnnulla Then
                Exit Sub
            Else
                ' Components are inserted before cycles, and then both grids are reopened.
                ' bOnLoadingMovdis stays True during the reload, and Finally clears it even if a
                ' reload throws.
                Call oCleDiba.InserisciDaCommessaMovdis(Me.edFilComm.Text, Me.edDb_coddb.Text)
                Call oCleDiba.InserisciDaCommessaCicli(Me.edFilComm.Text, Me.edDb_coddb.Text)
                Me.bOnLoadingMovdis = True : MovdisApri() : CicliApri()
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        Finally
            If Not oFRM Is Nothing Then oFRM.Dispose() : oFRM = Nothing
            Me.bOnLoadingMovdis = False

        End Try

    End Sub


    ''' <summary>
    ''' Adds a node for a newly saved component under every node, in the expanded part of the tree
    ''' below NodoPadre, whose code matches the parent code carried in strKeyIns. A sub-bill that
    ''' appears in several places therefore gets the new child at each place. The new key is the
    ''' matching node's key plus segment 0 of strKeyIns, and the text is field 3 of that segment, "
    ''' - " and strDescrIns.
    ''' </summary>
    Public Overridable Function InserisciDB(ByVal NodoPadre As TreeNode _
                                            , ByVal strKeyIns As String _
                                            , ByVal strDescrIns As String, ByVal bSemi As Boolean) As Boolean
        Dim bMov As Boolean
        Dim nFigli As Integer
        Dim i As Integer
        Dim NodoAtt As TreeNode
        Dim nNew As TreeNode
        Dim strKNew, strDNew As String

        Try
            ' Field 1 of the node's segment 0 is compared with field 1 of segment 1 of strKeyIns.
            ' Callers build strKeyIns as the selected node's key, a vbCr and the new child's
            ' segment.
            If oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodoPadre.Name, 0, True), 1) = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(strKeyIns, 1, True), 1) Then
                strKNew = NodoPadre.Name & vbCr & oCleDiba.EstraiDaKey(strKeyIns, 0, True)
                strDNew = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(strKeyIns, 0, True), 3) & " - " & strDescrIns
                nNew = New TreeNode
                nNew.Name = strKNew : nNew.Text = strDNew
                ' Semi-finished children get images 1 and 2, and their branch is cleared and
                ' rebuilt through CancellaFigli and EspandiRamo. Other children get image 0, which
                ' NuovaTestata treats as a node with no header to load.
                If bSemi Then
                    nNew.ImageIndex = 1 : nNew.SelectedImageIndex = 2
                    bMov = CancellaFigli(nNew) : bMov = EspandiRamo(nNew, 0)
                Else
                    nNew.ImageIndex = 0 : nNew.SelectedImageIndex = 0
                End If
                NodoPadre.Nodes.Add(nNew)
            End If

            ' Collapsed branches are not visited, so only the part of the tree that is shown gets
            ' updated.
            If Not NodoPadre.IsExpanded Then Return False

            ' The count is read after any insertion above, so the new node is visited too. It gets
            ' a further child only if its own code equals the parent code.
            nFigli = NodoPadre.Nodes.Count
            If nFigli = 0 Then Return False

            ' Siblings are walked with NextNode, starting from the first child and taking nFigli
            ' steps.
            NodoAtt = NodoPadre.Nodes.Item(0)
            For i = 1 To nFigli
                bMov = InserisciDB(NodoAtt, strKeyIns, strDescrIns, bSemi)
                NodoAtt = NodoAtt.NextNode()
            Next

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function


    ''' <summary>
    ''' Returns True when strCodfiglio equals field 1 of any segment of NodoPadre's key, after
    ''' trimming and ignoring case, so the code already lies on the path down to that node. The scan
    ''' raises i from 0 and stops at the first segment whose field 1 is empty. Example: with segment
    ''' codes A, B and C, the argument " b" matches at i = 1.
    ''' </summary>
    Public Overridable Function IsCiclico(ByRef NodoPadre As TreeNode, ByVal strCodfiglio As String) As Boolean
        Dim i As Integer
        Dim Trovato As Boolean

        Try
            Trovato = False : i = 0

            While (Len(oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodoPadre.Name, i, True), 1)) <> 0) And Trovato = False
                If UCase(Trim(oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodoPadre.Name, i, True), 1))) = UCase(Trim(strCodfiglio)) Then
                    Trovato = True
                Else
                    i = i + 1
                End If
            End While

            Return Trovato

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function


    ''' <summary>
    ''' Gives images 1 and 2 to every node in the expanded tree whose code equals strNomeNuovo. It
    ''' walks the tree the same way as InserisciDB, but it only changes icons and adds no nodes.
    ''' </summary>
    Public Overridable Function NuovaDB(ByVal NodoPadre As TreeNode _
                                        , ByVal strNomeNuovo As String) As Boolean
        Dim strkeysub As String = ""
        Dim strCoddb As String = ""
        Dim bReturnValue As Boolean
        Dim NodoAtt As TreeNode
        Dim nFigli As Integer
        Dim i As Integer

        Try
            If oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodoPadre.Name, 0, True), 1) = strNomeNuovo Then
                NodoPadre.ImageIndex = 1
                NodoPadre.SelectedImageIndex = 2
            End If

            If Not NodoPadre.IsExpanded Then Return False

            nFigli = NodoPadre.Nodes.Count
            If nFigli = 0 Then Return False


            NodoAtt = NodoPadre.Nodes.Item(0)
            For i = 1 To nFigli
                bReturnValue = NuovaDB(NodoAtt, strNomeNuovo)
                NodoAtt = NodoAtt.NextNode()
            Next

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function


    ''' <summary>
    ''' Loads the header for the selected node. For a node with image 0 or 3, it disables the header
    ''' controls, reopens both grids and returns False. Otherwise it loads field 1 of segment 0,
    ''' puts the form into state 1 and returns True.
    ''' </summary>
    Public Overridable Function NuovaTestata(ByRef Nodo As TreeNode) As Boolean
        Dim strK As String = ""
        Dim strCoddb As String

        Try
            If Nodo.ImageIndex = 0 OrElse Nodo.ImageIndex = 3 Then
                EnabledControlli(False)
                CicliApri()
                MovdisApri()
                Return False
            End If

            strK = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(Nodo.Name, 0, True), 1)

            EnabledControlli(True)

            '11176 coddb preceduto da "!"
            strCoddb = NTSCStr(IIf(Microsoft.VisualBasic.Left(strK, 1) = "!", Mid(strK, 2), strK))
            oCleDiba.strDibaCoddb = strCoddb
            strCoddb = oCleDiba.TrovaCoddb(strCoddb)
            Me.edDb_coddb.Text = strCoddb

            oCleDiba.NuovaTestata(strCoddb)

            Call Stato(1)

            Dim sCodartPadre As String = ""
            ' edFilCodArtPad is saved here and written back after each grid reload and again after
            ' the focus change, so the value the user entered survives those steps.
            sCodartPadre = Me.edFilCodArtPad.Text

            Call CicliApri()
            Me.edFilCodArtPad.Text = sCodartPadre
            Call MovdisApri()

            Me.edFilCodArtPad.Text = sCodartPadre
            Me.edDb_coddb.Text = strCoddb

            ' The code field stays locked for a loaded header, and focus goes back to the tree.
            Me.edDb_coddb.Enabled = False : trDiba.Focus()
            Me.edFilCodArtPad.Text = sCodartPadre

            'IMPOSTA IL FILTRO DELLE COMMESSE PER L'INSERIMENTO DA COMMESSA 
            If IsNumeric(Me.edFilComm.Text) Then
                oCleDiba.nFiltroCommessa = NTSCInt(Me.edFilComm.Text)
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' When pnDiba is showing, this restores the controls through EnabledControlli(True) and puts
    ''' the form into state 0. The tree is cleared in every case.
    ''' </summary>
    Public Overridable Function Ritorna() As Boolean
        Try
            If Me.pnDiba.Visible Then
                EnabledControlli(True)
                Stato(0)
            End If
            Me.trDiba.Nodes.Clear()
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try
    End Function


    ''' <summary>
    ''' Does no work and always reports success.
    ''' </summary>
    Public Overridable Function Ripristina() As Boolean
        Try
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try
    End Function


    ''' <summary>
    ''' Fills the cycle grid through oCleDiba.RecordImportaFasi, once ArticoRecordImportaFasi
    ''' accepts the current code. The focused grid decides what happens: on the component grid only
    ''' an error is shown. On the cycle grid, pending edits are first discarded through the restore
    ''' handler, and the import is refused if any cycle row remains. With neither grid focused,
    ''' nothing happens.
    ''' </summary>
    Public Overridable Sub RecordImportaFasi()
        Dim nNrFasi As Decimal

        Try
            If oCleDiba.ArticoRecordImportaFasi(Me.edDb_coddb.Text) = False Then Return

            'RICERCHIAMO IL CONTROL CHE HA IL FOCUS
            Select Case True
                Case grvMovdis.Focused
                    oApp.MsgBoxErr(oApp.Tr(Me, 128783883155811063, "Impossibile importare le Fasi di lavorazione dalle Fasi articolo" & NTSWinCrLf _
                                    & "senza essere posizionati sulla apposita griglia delle Fasi di lavorazione."))

                Case grvCicli.Focused
                    tlbRecordRipristina_ItemClick(Me, Nothing)
                    If dsCicli.Tables("CICLI").Rows.Count > 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128783883335282153, "Impossibile importare le Fasi di lavorazione dalle Fasi articolo" & NTSWinCrLf _
                                        & "se nè sono già state inserite alcune."))
                        Return
                    End If
                    ' The import uses the current code, edFilComm and edFilCodClienti, and returns
                    ' the count of inserted rows in nNrFasi. That count is shown in the message
                    ' before the grid is reopened.
                    If oCleDiba.RecordImportaFasi(Me.edDb_coddb.Text, Me.edFilComm.Text, Me.edFilCodClienti.Text, nNrFasi) = False Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128783884419569103, "Nessuna Fase di lavorazione importata."))
                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 128783884654052103, "|" & NTSCStr(nNrFasi) & "| Fasi di lavorazione inserite." & NTSWinCrLf _
                                        & "Ricordarsi di inserire il Centro di lavoro (dato obbligatorio)" & NTSWinCrLf _
                                        & "per ognuna di esse."))
                        Me.CicliApri()
                    End If

            End Select

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try
    End Sub

    ''' <summary>
    ''' Saves the current component row in the way NTSSalvaRigaCorrente decides. Yes saves the row,
    ''' No restores the row at the current position and filter, Cancel returns False so the caller
    ''' stops, and Abort returns True without doing anything.
    ''' </summary>
    Public Overridable Function MovdisSalva() As Boolean
        Dim bNew, bRis As Boolean
        Dim strK, strD As String


        Try
            Dim drGe As DataRow

            ' Commits the value still being edited, so the change check sees it.
            Call ValidaLastControl()

            Dim dlgResult As DialogResult = grvMovdis.NTSSalvaRigaCorrente(Me.dcMovdis, oCleDiba.MovdisRecordIsChanged, False)

            Select Case dlgResult
                Case DialogResult.Yes

                    If Not GctlControllaOutNotEqual() Then Return False

                    ' Whether the row is new is read before oCleDiba.MovdisSalva runs, because
                    ' only new rows get a tree node below.
                    If CType(dcMovdis.Current, DataRowView).Row.RowState = DataRowState.Added Then
                        bNew = True
                    End If

                    If Not oCleDiba.MovdisSalva(False) Then Return False

                    If bNew = True Then
                        drGe = CType(dcMovdis.Current, DataRowView).Row
                        ' The new segment is the TrovaCoddb result for the child code, vbLf,
                        ' md_riga, vbTab and the child code. Example: child X on row 3, with a
                        ' lookup result of Y, gives SelNode.Name, vbCr, "Y", vbLf, "3", vbTab,
                        ' "X". InserisciDB starts from the root, so every expanded copy of the
                        ' parent gets the node, and IsSemiLavorato picks its images.
                        strK = SelNode.Name & vbCr _
                            & oCleDiba.TrovaCoddb(NTSCStr(drGe("md_codfigli"))) & vbLf _
                            & NTSCStr(drGe("md_riga")) & vbTab _
                            & NTSCStr(drGe("md_codfigli"))
                        strD = NTSCStr(drGe("md_codfigli")) & " - " & NTSCStr(drGe("xx_codfigli"))

                        bRis = Me.InserisciDB(Me.trDiba.Nodes(0) _
                                       , strK, NTSCStr(drGe("xx_codfigli")), oCleDiba.IsSemiLavorato(NTSCStr(drGe("md_codfigli"))))

                        drGe = Nothing
                    End If

                Case DialogResult.No
                    oCleDiba.MovdisRipristina(dcMovdis.Position, dcMovdis.Filter)
                    Return True

                Case DialogResult.Cancel
                    Return False

                Case DialogResult.Abort
                    Return True

            End Select

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function


    ''' <summary>
    ''' Follows the same Yes, No and Cancel flow as MovdisSalva, but for the cycle grid. After a
    ''' successful save, the selected tree node is collapsed and expanded again so its branch is
    ''' redrawn. Abort falls through to return True.
    ''' </summary>
    Public Overridable Function CicliSalva() As Boolean

        Try
            Call ValidaLastControl()

            Dim dlgResult As DialogResult = grvCicli.NTSSalvaRigaCorrente(Me.dcCicli, oCleDiba.CicliRecordIsChanged, False)

            Select Case dlgResult
                Case DialogResult.Yes
                    If Not GctlControllaOutNotEqual() Then Return False

                    If Not oCleDiba.CicliSalva(False) Then Return False
                    If Not trDiba.SelectedNode Is Nothing Then
                        trDiba.SelectedNode.Collapse()
                        trDiba.SelectedNode.Expand()
                    End If

                Case DialogResult.No
                    oCleDiba.CicliRipristina(dcCicli.Position, dcCicli.Filter)

                Case DialogResult.Cancel
                    Return False

                Case DialogResult.Abort

            End Select

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Works on the focused grid, which must have at least one row, and its current row must save
    ''' first. oCleDiba then places a new row after the current one and returns its number in
    ''' nNewRiga. A matching row is added locally, and for components its md_codfigli comes from
    ''' oCleDiba.stredCodFi.
    ''' </summary>
    Public Overridable Function RigheVuoteInserisci(ByVal strArticolo As String) As Boolean
        Dim nNewRiga As Decimal
        Dim i As Integer

        Try

            Select Case True
                Case grvMovdis.Focused
                    If dsMovdis.Tables("MOVDIS").Rows.Count = 0 Then Return False

                    '1)    salva il record corrente
                    If Not MovdisSalva() Then Return False

                    '2)    aggiunge righe a MOVDIS
                    If Not oCleDiba.RigheVuoteMovdis(Me.edDb_coddb.Text, NTSCStr(Me.grvMovdis.NTSGetCurrentDataRow()("md_riga")), nNewRiga) Then Return False
                    ' The row is appended to the local table with only its code and row number
                    ' set. It is then found in the grid by md_riga, because grid row handles are
                    ' not table indexes.
                    Me.dsMovdis.Tables("MOVDIS").Rows.Add(Me.dsMovdis.Tables("MOVDIS").NewRow)
                    Me.dsMovdis.Tables("MOVDIS").Rows(Me.dsMovdis.Tables("MOVDIS").Rows.Count - 1)("md_codfigli") = oCleDiba.stredCodFi
                    Me.dsMovdis.Tables("MOVDIS").Rows(Me.dsMovdis.Tables("MOVDIS").Rows.Count - 1)("md_riga") = nNewRiga
                    For i = 0 To Me.grvMovdis.RowCount - 1
                        If NTSCDec(Me.grvMovdis.GetRowCellValue(i, "md_riga")) = nNewRiga Then

                            Me.grvMovdis.FocusedRowHandle = i : Return False
                        End If
                    Next


                Case grvCicli.Focused
                    If dsCicli.Tables("CICLI").Rows.Count = 0 Then Return False

                    '1)    salva il record corrente
                    If Not CicliSalva() Then Return False

                    '2)    aggiunge righe a CICLI
                    If Not oCleDiba.RigheVuoteCicli(Me.edDb_coddb.Text, NTSCStr(Me.grvCicli.NTSGetCurrentDataRow()("dd_riga")), nNewRiga) Then Return False
                    Me.dsCicli.Tables("CICLI").Rows.Add(Me.dsCicli.Tables("CICLI").NewRow)
                    Me.dsCicli.Tables("CICLI").Rows(Me.dsCicli.Tables("CICLI").Rows.Count - 1)("dd_riga") = nNewRiga
                    For i = 0 To Me.grvCicli.RowCount - 1
                        If NTSCDec(Me.grvCicli.GetRowCellValue(i, "dd_riga")) = nNewRiga Then
                            Me.grvCicli.FocusedRowHandle = i : Return False
                        End If
                    Next

            End Select

            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Inserts a row after the current one through oCleDiba, passing strArticolo for components.
    ''' Instead of adding a local row, it reopens the grid from oCleDiba and focuses the new row by
    ''' its number.
    ''' </summary>
    Public Overridable Function RigheInserisci(ByVal strArticolo As String) As Boolean
        Dim nNewRiga As Decimal
        Dim bRis As Boolean
        Dim i As Integer
        Dim strK, strD As String


        Try

            Select Case True
                Case grvMovdis.Focused
                    If dsMovdis.Tables("MOVDIS").Rows.Count = 0 Then Return False

                    '1)    salva il record corrente
                    If Not MovdisSalva() Then Return False

                    '2)    aggiunge righe a MOVDIS
                    If Not oCleDiba.RigheInserisciMovdis(Me.edDb_coddb.Text, NTSCStr(Me.grvMovdis.NTSGetCurrentDataRow()("md_riga")), nNewRiga, strArticolo) Then Return False
                    ' A tree node is added only when oCleDiba fills stredCodFi, with strlbDesFi as
                    ' the description. The key follows the pattern used in MovdisSalva, but it
                    ' uses stredCodFi directly, without TrovaCoddb.
                    If Len(oCleDiba.stredCodFi) <> 0 Then
                        strK = SelNode.Name & vbCr _
                            & oCleDiba.stredCodFi & vbLf _
                            & nNewRiga & vbTab _
                            & oCleDiba.stredCodFi
                        strD = oCleDiba.stredCodFi & " - " & oCleDiba.strlbDesFi
                        bRis = InserisciDB(Me.trDiba.Nodes(0), strK, oCleDiba.strlbDesFi, oCleDiba.IsSemiLavorato(oCleDiba.stredCodFi))
                    End If
                    Me.MovdisApri()
                    For i = 0 To Me.grvMovdis.RowCount - 1
                        If NTSCDec(Me.grvMovdis.GetRowCellValue(i, "md_riga")) = nNewRiga Then
                            Me.grvMovdis.FocusedRowHandle = i : Exit For
                        End If
                    Next


                Case grvCicli.Focused
                    If dsCicli.Tables("CICLI").Rows.Count = 0 Then Return False

                    '1)    salva il record corrente
                    If Not CicliSalva() Then Return False

                    '2)    aggiunge righe a CICLI
                    If Not oCleDiba.RigheInserisciCicli(Me.edDb_coddb.Text, NTSCStr(Me.grvCicli.NTSGetCurrentDataRow()("dd_riga")), nNewRiga) Then Return False
                    Me.CicliApri()
                    For i = 0 To Me.grvCicli.RowCount - 1
                        If NTSCDec(Me.grvCicli.GetRowCellValue(i, "dd_riga")) = nNewRiga Then
                            Me.grvCicli.FocusedRowHandle = i : Exit For
                        End If
                    Next

            End Select

            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try
    End Function

    ''' <summary>
    ''' Shows the description for the loaded code, but only when DISTBAS row 0 is not a new record
    ''' and the code field is not empty. DISTBAS must hold a row at index 0, or the read throws.
    ''' </summary>
    Public Overridable Function SetDecod() As Boolean
        Dim dtGe As New DataTable
        Dim strDescrizione As String = ""

        Try

            If dsDiba.Tables("DISTBAS").Rows(0).RowState <> DataRowState.Added Then
                If Len(NTSCStr(Me.edDb_coddb.Text)) > 0 Then
                    oCleDiba.GetDescrArtico(NTSCStr(Me.edDb_coddb.Text), strDescrizione, dtGe)
                    Me.lbXx_Descr.Text = strDescrizione
                End If
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try
    End Function

    ''' <summary>
    ''' Saves the current component row, then calls oCleDiba.InserisciRigheDaDistinta with the
    ''' current code and edFilDataValid. If no node is selected, the root is selected, so there is
    ''' always a branch to rebuild.
    ''' </summary>
    Public Overridable Function InserisciRigheDaDistinta() As Boolean
        Try
            If Not MovdisSalva() Then Return False

            If Not oCleDiba.InserisciRigheDaDistinta(Me.edDb_coddb.Text, Me.edFilDataValid.Text) Then Return False

            If Me.trDiba.SelectedNode Is Nothing Then
                Me.trDiba.SelectedNode = Me.trDiba.Nodes(0)
            End If

            Me.EspandiRamo(Me.trDiba.SelectedNode, Me.trDiba.SelectedNode.Level)

            Call Me.MovdisApri()

            ' Collapsing and expanding again after MovdisApri redraws the selected branch with the
            ' added rows.
            Me.trDiba.SelectedNode.Collapse()
            Me.trDiba.SelectedNode.Expand()

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try
    End Function

End Class
