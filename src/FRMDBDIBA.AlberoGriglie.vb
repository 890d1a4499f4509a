' Drives the tree view trDiba and the grids grMovdis and grCicli, handing all data loading to
' oCleDiba and then deciding which columns and toolbar buttons are visible or enabled. Tree nodes
' are matched by Name: each child's Name is its parent's Name plus a vbCr-separated segment, and
' nodes are compared by reading that Name back through oCleDiba.EstraiDaKey and EstraiDaNome.
' EspandiRamo rebuilds a node's children from the DISTBAS table and appends CICLI rows as leaves.
' CancellaDB and CancellaMovDis walk the expanded branches recursively to rebuild or prune nodes
' that match a key. MovdisApri replays trDiba_AfterSelect for the selected node before it reads
' SelNode.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars

Partial Public Class FRMDBDIBA
    Inherits SytaVan.FRM__CHIL

#Region " Albero e griglie "

    ''' <summary>
    ''' Copies fields of the current grvMovdis row into oCleDiba and then opens FRMDBABTC modally.
    ''' InitEntity receives that same oCleDiba instance, so the dialog gets the row values through
    ''' it. Any failure is reported through GestError rather than rethrown.
    ''' </summary>
    Public Overridable Sub AbbinamentoColori()
        Dim frmDBAbtc As FRMDBABTC = Nothing
        Dim odm As New CLE__CLDP
        Try
            frmDBAbtc = NTSNewFormModal("FRMDBABTC")
            With oCleDiba
                .strAbtcCoddb = edDb_coddb.Text
                .dAbtcRiga = NTSCDec(grvMovdis.NTSGetCurrentDataRow()("md_riga"))
                .strAbtcCodfigli = NTSCStr(grvMovdis.NTSGetCurrentDataRow()("md_codfigli"))
                .strAbtcTipoLegame = NTSCStr(grvMovdis.NTSGetCurrentDataRow()("md_tctipo"))
                .nAbtcCodTaglF = NTSCInt(grvMovdis.NTSGetCurrentDataRow()("md_tccodtaf"))
            End With
            frmDBAbtc.Init(oMenu, odm, DittaCorrente, Nothing)
            frmDBAbtc.InitEntity(oCleDiba)
            frmDBAbtc.ShowDialog()
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs in Finally, so the dialog is disposed even when Init, InitEntity or ShowDialog
            ' throws.
            If Not frmDBAbtc Is Nothing Then frmDBAbtc.Dispose()
            frmDBAbtc = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the MOVDIS grid for the selected tree node with the current filter fields, then sets
    ''' column visibility from oCleDiba.strTipoOpz, bModTCP/bModTCO and nCodTagl.
    ''' </summary>
    Public Overridable Sub MovdisApri()
        Dim strTipoOrd As String = "", strCodArt As String = ""
        Dim dcApp As New BindingSource
        Try
            ' Turns the sort toolbar into a one-letter code. The first checked button wins, in the
            ' order F, T, A, D, and "R" is used when none is checked.
            If tlbOrdFase.Checked = True Then
                strTipoOrd = "F"
            ElseIf tlbOrdTipComp.Checked = True Then
                strTipoOrd = "T"
            ElseIf tlbOrdArt.Checked = True Then
                strTipoOrd = "A"
            ElseIf tlbOrdData.Checked = True Then
                strTipoOrd = "D"
            Else
                strTipoOrd = "R"
            End If

            strCodArt = edFilCodArtPad.Text

            ' Replays the AfterSelect handler for the selected node before SelNode.Name is passed
            ' on. When no node is selected, whatever SelNode already holds is used.
            If Not trDiba.SelectedNode Is Nothing Then
                trDiba_AfterSelect(Me, New TreeViewEventArgs(trDiba.SelectedNode))
            End If

            ' When loading fails, the method leaves without touching the grid binding or the
            ' column layout.
            If oCleDiba.MovdisApri(SelNode.Name, edFilCodArtPad.Text, edDb_coddb.Text, edFilDataValid.Text, edFilLotto.Text, edFilCodClienti.Text, edFilComm.Text, strTipoOrd, dsMovdis) = False Then
                Exit Sub
            End If

            ' AcceptChanges marks the reloaded rows as unchanged. DropDownRows is set to the row
            ' count so the md_tctaglia combo lists every row without scrolling.
            oCleDiba.dttTc = oCleDiba.CaricaTaglie2(oCleDiba.strDibaCoddb)
            oCleDiba.dttTc.AcceptChanges()

            CType(md_tctaglia.ColumnEdit, NTSRepositoryItemComboBox).DataSource = oCleDiba.dttTc
            CType(md_tctaglia.ColumnEdit, NTSRepositoryItemComboBox).DropDownRows = oCleDiba.dttTc.Rows.Count

            ' The grid is unbound and then bound again so that it picks up the refreshed MOVDIS
            ' table.
            grMovdis.DataSource = Nothing
            dcMovdis.DataSource = dsMovdis.Tables("MOVDIS")
            grMovdis.DataSource = dcMovdis
            ' With no current row, the detail panel is hidden and strArtPrec and lFasePrec are
            ' reset. Otherwise the extra data is filled from the current row's md_codfigli and
            ' md_faseiniz.
            If grvMovdis.NTSGetCurrentDataRow() Is Nothing Then
                NascondiDettaglioArticolo()
                strArtPrec = ""
                lFasePrec = 0
            Else
                CompilaDatiAggiuntiviMateriaPrima(NTSCStr(grvMovdis.NTSGetCurrentDataRow()("md_codfigli")), NTSCInt(grvMovdis.NTSGetCurrentDataRow()("md_faseiniz")))
            End If
            ' For "Q", each md_/xx_ formula column pair is passed to GctlSetVisEnab with True and
            ' md_aggcp2 is hidden. For any other value the pairs are hidden and md_aggcp2 goes to
            ' GctlSetVisEnab with True.
            If oCleDiba.strTipoOpz = "Q" Then
                GctlSetVisEnab(md_formqta, True)
                GctlSetVisEnab(xx_formqta, True)
                GctlSetVisEnab(md_formmis1, True)
                GctlSetVisEnab(xx_formmis1, True)
                GctlSetVisEnab(md_formmis2, True)
                GctlSetVisEnab(xx_formmis2, True)
                GctlSetVisEnab(md_formmis3, True)
                GctlSetVisEnab(xx_formmis3, True)
                GctlSetVisEnab(md_fvallegame, True)
                GctlSetVisEnab(xx_fvallegame, True)
                GctlSetVisEnab(md_fistanza, True)
                GctlSetVisEnab(xx_fistanza, True)
                md_aggcp2.Visible = False

            Else
                md_formqta.Visible = False
                xx_formqta.Visible = False
                md_formmis1.Visible = False
                xx_formmis1.Visible = False
                md_formmis2.Visible = False
                xx_formmis2.Visible = False
                md_formmis3.Visible = False
                xx_formmis3.Visible = False
                md_fvallegame.Visible = False
                xx_fvallegame.Visible = False
                md_fistanza.Visible = False
                xx_fistanza.Visible = False
                GctlSetVisEnab(md_aggcp2, True)
            End If

            ' Takes the key segment of the selected node's Name and strips a leading "!". Both
            ' branches then run the same test, so the outcome depends only on NeutroPFSL. When it
            ' is True the columns go to GctlSetVisEnab with False; otherwise only their Enabled
            ' flag is cleared.
            If oCleDiba.strTipoOpz = "Q" Then
                NodeApp = SelNode
                oCleDiba.strKeyNodePFSL = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodeApp.Name, 0, True), 1)
                If Left(oCleDiba.strKeyNodePFSL, 1) = "!" Then
                    oCleDiba.strKeyNodePFSL = Mid(oCleDiba.strKeyNodePFSL, 2)
                    If oCleDiba.NeutroPFSL(oCleDiba.strKeyNodePFSL) Then
                        GctlSetVisEnab(md_formqta, False)
                        GctlSetVisEnab(md_formmis1, False)
                        GctlSetVisEnab(md_formmis2, False)
                        GctlSetVisEnab(md_formmis3, False)
                        GctlSetVisEnab(md_fvallegame, False)
                        GctlSetVisEnab(md_fistanza, False)
                    Else
                        md_formqta.Enabled = False
                        md_formmis1.Enabled = False
                        md_formmis2.Enabled = False
                        md_formmis3.Enabled = False
                        md_fvallegame.Enabled = False
                        md_fistanza.Enabled = False
                    End If
                Else
                    If oCleDiba.NeutroPFSL(oCleDiba.strKeyNodePFSL) Then
                        GctlSetVisEnab(md_formqta, False)
                        GctlSetVisEnab(md_formmis1, False)
                        GctlSetVisEnab(md_formmis2, False)
                        GctlSetVisEnab(md_formmis3, False)
                        GctlSetVisEnab(md_fvallegame, False)
                        GctlSetVisEnab(md_fistanza, False)
                    Else
                        md_formqta.Enabled = False
                        md_formmis1.Enabled = False
                        md_formmis2.Enabled = False
                        md_formmis3.Enabled = False
                        md_fvallegame.Enabled = False
                        md_fistanza.Enabled = False
                    End If
                End If
            End If

            ' md_tctipo and md_tctaglia are considered only when bModTCP or bModTCO is set and
            ' nCodTagl is nonzero. Within that case, TaglieColoriPFSL on the node key picks
            ' between GctlSetVisEnab with False and clearing Enabled, in the same way as the
            ' NeutroPFSL block.
            If (oCleDiba.bModTCP Or oCleDiba.bModTCO) Then
                If oCleDiba.nCodTagl <> 0 Then
                    GctlSetVisEnab(md_tctipo, True)
                    GctlSetVisEnab(md_tctaglia, True)
                Else
                    md_tctipo.Visible = False
                    md_tctaglia.Visible = False
                End If
                If oCleDiba.nCodTagl <> 0 Then
                    NodeApp = SelNode
                    oCleDiba.strKeyNodePFSL = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodeApp.Name, 0, True), 1)
                    If Left(oCleDiba.strKeyNodePFSL, 1) = "!" Then
                        oCleDiba.strKeyNodePFSL = Mid(oCleDiba.strKeyNodePFSL, 2)
                        If oCleDiba.TaglieColoriPFSL(oCleDiba.strKeyNodePFSL) Then
                            GctlSetVisEnab(md_tctipo, False)
                            GctlSetVisEnab(md_tctaglia, False)
                        Else
                            md_tctipo.Enabled = False
                            md_tctaglia.Enabled = False
                        End If
                    Else
                        If oCleDiba.TaglieColoriPFSL(oCleDiba.strKeyNodePFSL) Then
                            GctlSetVisEnab(md_tctipo, False)
                            GctlSetVisEnab(md_tctaglia, False)
                        Else
                            md_tctipo.Enabled = False
                            md_tctaglia.Enabled = False
                        End If
                    End If
                End If
            Else
                ' With neither flag set, both columns are hidden and disabled, whatever nCodTagl
                ' holds.
                md_tctipo.Visible = False
                md_tctaglia.Visible = False
                md_tctipo.Enabled = False
                md_tctaglia.Enabled = False
            End If
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the CICLI grid for the selected node and applies the same "Q" and key-based column
    ''' rules used for MOVDIS.
    ''' </summary>
    Public Overridable Sub CicliApri()
        Try
            ' The grid is unbound before loading. If CicliApri returns False, grCicli is therefore
            ' left with no DataSource, whereas MovdisApri keeps the previous binding.
            grCicli.DataSource = Nothing

            If oCleDiba.CicliApri(SelNode.Name, edFilCodArtPad.Text, edDb_coddb.Text, edFilDataValid.Text, edFilLotto.Text, edFilCodClienti.Text, edFilComm.Text, dsCicli) = False Then
                Exit Sub
            End If

            dcCicli.DataSource = dsCicli.Tables("CICLI")
            grCicli.DataSource = dcCicli
            ' When strGesvar is anything other than "K", the five xx_ time columns go to
            ' GctlSetVisEnab with False. When it is "K", they keep whatever state they already
            ' had.
            If oCleDiba.strGesvar <> "K" Then
                GctlSetVisEnab(xx_ttrans, False)
                GctlSetVisEnab(xx_tattrez, False)
                GctlSetVisEnab(xx_tesec, False)
                GctlSetVisEnab(xx_tattmo, False)
                GctlSetVisEnab(xx_tesecmo, False)
            End If

            If oCleDiba.strTipoOpz = "Q" Then
                GctlSetVisEnab(dd_fvallegame, True)
                GctlSetVisEnab(xx_ddfvallegame, True)
                GctlSetVisEnab(dd_fdesnote, True)
                GctlSetVisEnab(xx_fdesnote, True)
                GctlSetVisEnab(dd_ftempatt, True)
                GctlSetVisEnab(xx_ftempatt, True)
                GctlSetVisEnab(dd_ftempese, True)
                GctlSetVisEnab(xx_ftempese, True)
                dd_aggcp2.Visible = False
            Else
                dd_fvallegame.Visible = False
                xx_ddfvallegame.Visible = False
                dd_fdesnote.Visible = False
                xx_fdesnote.Visible = False
                dd_ftempatt.Visible = False
                xx_ftempatt.Visible = False
                dd_ftempese.Visible = False
                xx_ftempese.Visible = False
                GctlSetVisEnab(dd_aggcp2, True)
            End If

            ' Same key extraction and "!" stripping as in MovdisApri. Here NeutroPFSL decides
            ' between GctlSetVisEnab with False and clearing Enabled on the four dd_ formula
            ' columns.
            If oCleDiba.strTipoOpz = "Q" Then
                NodeApp = SelNode
                oCleDiba.strKeyNodePFSL = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodeApp.Name, 0, True), 1)
                If Left(oCleDiba.strKeyNodePFSL, 1) = "!" Then
                    oCleDiba.strKeyNodePFSL = Mid(oCleDiba.strKeyNodePFSL, 2)
                    If oCleDiba.NeutroPFSL(oCleDiba.strKeyNodePFSL) Then
                        GctlSetVisEnab(dd_fvallegame, False)
                        GctlSetVisEnab(dd_fdesnote, False)
                        GctlSetVisEnab(dd_ftempatt, False)
                        GctlSetVisEnab(dd_ftempese, False)
                    Else
                        dd_fvallegame.Enabled = False
                        dd_fdesnote.Enabled = False
                        dd_ftempatt.Enabled = False
                        dd_ftempese.Enabled = False
                    End If
                Else
                    If oCleDiba.NeutroPFSL(oCleDiba.strKeyNodePFSL) Then
                        GctlSetVisEnab(dd_fvallegame, False)
                        GctlSetVisEnab(dd_fdesnote, False)
                        GctlSetVisEnab(dd_ftempatt, False)
                        GctlSetVisEnab(dd_ftempese, False)
                    Else
                        dd_fvallegame.Enabled = False
                        dd_fdesnote.Enabled = False
                        dd_ftempatt.Enabled = False
                        dd_ftempese.Enabled = False
                    End If
                End If
            End If

        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one leaf per row of dttCicli under nodeP, using image 3. For example, dd_codlavo 10
    ''' with xx_codlavo "Taglio" gives the text "10 - Taglio".
    ''' </summary>
    Public Overridable Sub AggiungiRigheLavorazioniTreeView(nodeP As TreeNode, dttCicli As DataTable)
        Try
            Dim dr As DataRow
            Dim tnApp As TreeNode
            For Each dr In dttCicli.Rows
                tnApp = New TreeNode
                tnApp.Text = NTSCInt(dr("dd_codlavo")) & " - " & NTSCStr(dr("xx_codlavo"))
                ' The Name is built from SelNode.Name rather than nodeP.Name, followed by vbCr,
                ' "CICLI", vbCr and the node text.
                tnApp.Name = SelNode.Name & vbCr & "CICLI" & vbCr & tnApp.Text
                tnApp.ImageIndex = 3
                tnApp.SelectedImageIndex = 3
                nodeP.Nodes.Add(tnApp)
            Next
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form between two toolbar and tree states. Any value of i other than 0 or 1
    ''' leaves everything unchanged.
    ''' </summary>
    Public Overridable Sub Stato(ByVal i As Integer)
        Try
            Select Case i
                ' State 0 hides pnDiba, disables the record and specific toolbar buttons and the
                ' tree, and hides the three leaf controls. It does not touch tlbNuovo or tlbApri.
                Case 0

                    'Pulsanti standard
                    pnDiba.Visible = False

                    tlbSalva.Enabled = False
                    tlbCancella.Enabled = False
                    tlbRipristina.Enabled = False
                    tlbZoom.Enabled = False
                    tlbRecordNuovo.Enabled = False
                    tlbRecordSalva.Enabled = False
                    tlbRecordCancella.Enabled = False
                    tlbRecordRipristina.Enabled = False
                    tlbOle.Enabled = False
                    tlbRecordInserisci.Enabled = False
                    tlbNuovaRiga.Enabled = False
                    tlbDuplicaDaCommessa.Enabled = False
                    tlbInserisciRigheDaDistinta.Enabled = False
                    tlbImportaFasiLavDaFasiArt.Enabled = False
                    tlbAbbinamentoColori.Enabled = False
                    tlbCopiaAbbinamenti.Enabled = False
                    tlbIncollaAbbinamenti.Enabled = False
                    trDiba.Enabled = False

                    'pulsanti specifici
                    tlbApriAnagArticolo.Enabled = False
                    tlbNoteRiga.Enabled = False
                    tlbQualita.Enabled = False
                    edDb_fascialivFoglia.Visible = False
                    ckDb_gruppoFoglia.Visible = False
                    ckDb_fantasmaFoglia.Visible = False

                ' State 1 passes every listed button, tlbNuovo and tlbApri included, and trDiba to
                ' GctlSetVisEnab with False, then shows pnDiba.
                Case 1

                    'Pulsanti standard
                    GctlSetVisEnab(tlbNuovo, False)
                    GctlSetVisEnab(tlbApri, False)
                    GctlSetVisEnab(tlbSalva, False)
                    GctlSetVisEnab(tlbCancella, False)
                    GctlSetVisEnab(tlbRipristina, False)
                    GctlSetVisEnab(tlbZoom, False)
                    GctlSetVisEnab(tlbRecordNuovo, False)
                    GctlSetVisEnab(tlbRecordSalva, False)
                    GctlSetVisEnab(tlbRecordCancella, False)
                    GctlSetVisEnab(tlbRecordRipristina, False)
                    GctlSetVisEnab(tlbOle, False)
                    GctlSetVisEnab(tlbRecordInserisci, False)
                    GctlSetVisEnab(tlbNuovaRiga, False)
                    GctlSetVisEnab(tlbDuplicaDaCommessa, False)
                    GctlSetVisEnab(tlbInserisciRigheDaDistinta, False)
                    GctlSetVisEnab(tlbImportaFasiLavDaFasiArt, False)
                    GctlSetVisEnab(tlbAbbinamentoColori, False)
                    GctlSetVisEnab(tlbCopiaAbbinamenti, False)
                    GctlSetVisEnab(tlbIncollaAbbinamenti, False)

                    'pulsanti specifici
                    GctlSetVisEnab(tlbApriAnagArticolo, False)
                    GctlSetVisEnab(tlbNoteRiga, False)
                    GctlSetVisEnab(tlbQualita, False)

                    GctlSetVisEnab(trDiba, False)
                    pnDiba.Visible = True

            End Select
        Catch ex As Exception
            Dim strRes As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a numeric format with thousands grouping and a fixed number of decimals. nCodvalu 0
    ''' uses oApp.NDecPrzUn; any other value uses NDecPrzUnVal. For example, 3 decimals gives
    ''' "#,##0.000" and 0 decimals gives "#,##0" with no point.
    ''' </summary>
    Public Overridable Function TrovaFmtPrz(Optional nCodvalu As Integer = 0) As String
        Try
            Dim i As Integer
            Dim strApp As String = "#,##0"

            If nCodvalu = 0 Then
                If oApp.NDecPrzUn > 0 Then strApp = strApp & "."
                For i = 1 To oApp.NDecPrzUn
                    strApp = strApp & "0"
                Next
            Else
                If oApp.NDecPrzUnVal > 0 Then
                    strApp = strApp & "."
                    For i = 1 To oApp.NDecPrzUnVal
                        strApp = strApp & "0"
                    Next
                End If
            End If

            Return strApp

        Catch ex As Exception
            ' Errors are rethrown as NTSException instead of being shown, so the caller decides
            ' how to report them.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    'funz. ricorsiva che espande un ramo dato il codice della db
    Public Overridable Function EspandiRamo(ByRef NodoPadre As TreeNode, nVolta As Integer) As Boolean
        Dim bRes As Boolean
        Dim dsApp As DataSet
        Dim strCodArt As String = ""
        Dim strRevArt As String = ""
        Dim i As Integer
        Dim tnApp As TreeNode
        Dim strVersione As String = ""
        Dim strCommessaTmp As String = ""

        dsApp = Nothing
        Try
            ' oCleDiba fills dsApp with the DISTBAS and CICLI tables for the node identified by
            ' NodoPadre.Name and the filter fields.
            oCleDiba.EspandiRamo(strCodArt, edFilCodArtPad.Text, strRevArt, NodoPadre.Name, strVersione, edDb_coddb.Text, strCommessaTmp, edFilDataValid.Text, edFilLotto.Text, edFilCodClienti.Text, edFilComm.Text, dsApp)

            ' With no DISTBAS rows, the node's children are cleared and the method returns False,
            ' without adding CICLI leaves.
            If dsApp.Tables("DISTBAS").Rows.Count = 0 Then
                bRes = CancellaFigli(NodoPadre)
                Return False
            End If

            ' Existing children are removed first, so expanding the same node again does not
            ' duplicate them.
            bRes = CancellaFigli(NodoPadre)
            Dim strRiga, strDescArt As String
            For i = 0 To dsApp.Tables("DISTBAS").Rows.Count - 1
                ' Child Name is the parent Name, vbCr, ar_coddb (or md_codfigli when ar_coddb is
                ' empty), vbLf, md_riga, vbTab, md_codfigli. For example, parent "P" with ar_coddb
                ' "", md_codfigli "X1" and md_riga 20 gives "P" vbCr "X1" vbLf "20" vbTab "X1".
                strRiga = NodoPadre.Name & vbCr & NTSCStr(IIf(NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("ar_coddb")) = "", NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("md_codfigli")), NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("ar_coddb")))) & vbLf & NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("md_riga")) & vbTab & NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("md_codfigli"))

                strDescArt = NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("md_codfigli")) & " - " & NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("ar_descr"))
                tnApp = New TreeNode
                tnApp.Name = strRiga
                tnApp.Text = strDescArt
                tnApp.ImageIndex = 1
                tnApp.SelectedImageIndex = 2
                ' Rows with an ar_coddb get images 1/2 and are expanded recursively only while
                ' nVolta < 1. A call with 0 therefore loads children plus one level of
                ' grandchildren, and a call with 1 loads one level only. Rows without an ar_coddb
                ' become leaves with image 0.
                If NTSCStr(dsApp.Tables("DISTBAS").Rows(i)("ar_coddb")) <> "" Then
                    tnApp.ImageIndex = 1
                    tnApp.SelectedImageIndex = 2
                    If nVolta < 1 Then bRes = EspandiRamo(tnApp, nVolta + 1)
                Else
                    tnApp.ImageIndex = 0
                    tnApp.SelectedImageIndex = 0
                End If

                NodoPadre.Nodes.Add(tnApp)
            Next

            ' CICLI leaves are appended after the component rows, so they appear last under the
            ' node.
            AggiungiRigheLavorazioniTreeView(NodoPadre, dsApp.Tables("CICLI"))

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function CancellaDB(ByRef NodoPadre As TreeNode, strKeyCanc As String) As Boolean
        Dim bRes As Boolean
        Dim i, NumNodes As Integer
        Dim nObj As TreeNode
        Try
            ' When this node's key segment equals strKeyCanc, its children are rebuilt through
            ' EspandiRamo with nVolta 0 and its images are set to 0.
            If oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodoPadre.Name, 0, True), 1) = strKeyCanc Then
                bRes = CancellaFigli(NodoPadre)
                bRes = EspandiRamo(NodoPadre, 0)
                NodoPadre.ImageIndex = 0
                NodoPadre.SelectedImageIndex = 0
            End If

            ' Only expanded branches are descended. Collapsed ones return False here, and a node
            ' with no children exits with the default False.
            If Not NodoPadre.IsExpanded Then Return False
            NumNodes = NodoPadre.Nodes.Count
            If NumNodes = 0 Then Exit Function
            nObj = NodoPadre.Nodes(0)
            ' The child count is read once, and siblings are followed through NextNode rather than
            ' by index.
            For i = 1 To NumNodes
                bRes = CancellaDB(nObj, strKeyCanc)
                nObj = nObj.NextNode
            Next
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Removes the children from last to first, so the remaining indexes stay valid while nodes are
    ''' taken out of the collection.
    ''' </summary>
    Public Overridable Function CancellaFigli(ByRef NodoPadre As TreeNode) As Boolean
        Dim i As Integer
        Try
            If NodoPadre.Nodes.Count > 0 Then
                For i = NodoPadre.Nodes.Count - 1 To 0 Step -1
                    NodoPadre.Nodes(i).Remove()
                Next i
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' When the node's key segment matches the key taken from position 1 of strKeyCanc, the child
    ''' whose Name equals this node's Name plus vbCr plus position 0 of strKeyCanc is removed by
    ''' key. Expanded children are then visited recursively.
    ''' </summary>
    Public Overridable Function CancellaMovDis(NodoPadre As TreeNode, strKeyCanc As String) As Boolean
        Dim i, NumNodi As Integer
        Dim nObj As TreeNode
        Try
            If (oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(NodoPadre.Name, 0, True), 1) = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(strKeyCanc, 1, True), 1)) Then
                NodoPadre.Nodes.RemoveByKey(NodoPadre.Name & vbCr & oCleDiba.EstraiDaKey(strKeyCanc, 0, True))
            End If
            If Not NodoPadre.IsExpanded Then Return False

            ' The child count is taken after the removal, so a removed child is not visited.
            NumNodi = NodoPadre.Nodes.Count
            If NumNodi = 0 Then Return False

            nObj = NodoPadre.Nodes(0)
            For i = 1 To NumNodi
                Call CancellaMovDis(nObj, strKeyCanc)
                nObj = nObj.NextNode
            Next
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

#End Region

End Class
