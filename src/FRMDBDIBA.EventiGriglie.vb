' Handles the toolbar and grid events of a form with a tree (trDiba), a component grid (grvMovdis)
' and a cycles grid (grvCicli). The toolbar opens a quality-control child form for the focused
' cycle row, shows help, closes the form and switches the component sort order. The five order
' items act as mutually exclusive options: each one saves pending edits, sets oCleDiba.strOrder,
' re-expands the selected tree node, reloads the components and stores the choice. Before a row
' update in either grid, and when focus leaves it, Salva runs and then that grid's own save; a
' failed save vetoes the row change. In the cycles grid, four time columns keep their text in form
' fields while being edited and are checked by ValidaTempi when the cell is left.
Imports System.Math
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports DevExpress.Utils

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU


Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

    ''' <summary>
    ''' Opens FRMSQCOQU for the focused cycle row, but only when the company's module mask passed
    ''' through oMenu.ModuliDittaDitt has the tested flag bit set; otherwise an info message is
    ''' shown. When the Save item is both enabled and visible, pending changes must save first, and
    ''' a failed Salva ends the click. A focused cycle row with a non-zero dd_codcent is required.
    ''' Any failed lookup or missing value exits before the child form opens.
    ''' </summary>
    Public Overridable Sub tlbQualita_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbQualita.ItemClick
        Dim dt As New DataTable
        Dim intMagconto As Integer = 0
        Try
            If (oMenu.ModuliDittaDitt(DittaCorrente) And 134217728) <> 0 Then
                If (tlbSalva.Enabled And tlbSalva.Visible) AndAlso Not Salva() Then Exit Sub

                If grvCicli.NTSGetCurrentDataRow Is Nothing Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129361915486357421, "Posizionarsi su una riga di lavorazioni già esistente."))
                    Exit Sub
                End If

                If NTSCInt(grvCicli.NTSGetCurrentDataRow("dd_codcent")) = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129361915923076171, "Indicare il centro di lavoro prima di inserire i controlli di qualità associati."))
                    Exit Sub
                End If

                ' The same dt is reused for both lookups. The TABCENT row supplies tb_magterz, and
                ' the second call reloads dt with the matching TABMAGA row. If the centre lookup
                ' finds no rows, the second lookup is skipped, the check below finds zero rows,
                ' and intMagconto stays 0.
                If Not oMenu.ValCodiceDb(NTSCInt(grvCicli.NTSGetCurrentDataRow("dd_codcent")).ToString, DittaCorrente, "TABCENT", "N", , dt) Then Exit Sub
                If dt.Rows.Count > 0 Then
                    If Not oMenu.ValCodiceDb(NTSCInt(dt.Rows(0).Item("tb_magterz")).ToString, DittaCorrente, "TABMAGA", "N", , dt) Then Exit Sub
                End If
                If dt.Rows.Count > 0 Then
                    intMagconto = NTSCInt(dt.Rows(0).Item("tb_magconto"))
                End If
                dt.Clear()

                ' Concatenated into a single semicolon-separated string. With tb_magconto 5,
                ' centre 12, dd_coddb "X1" and phase 10, it yields "APRI;5;12;X1;0;0;10;0;"
                ' followed by today's short date and ";F;". The date format follows the current
                ' culture.
                Dim strPar() As String = {"APRI;", _
                                          intMagconto.ToString, ";", _
                                          NTSCInt(grvCicli.NTSGetCurrentDataRow("dd_codcent")).ToString, ";", _
                                          NTSCStr(grvCicli.NTSGetCurrentDataRow("dd_coddb")), ";0;0;", _
                                          NTSCInt(grvCicli.NTSGetCurrentDataRow("dd_fase")).ToString, ";0;", _
                                          Now.ToShortDateString, ";F;"}

                ' Passes the translated title, the current company, the child name BNSQCOQU and
                ' the parameter string built above.
                oMenu.RunChild("SytaVan", "FRMSQCOQU", oApp.Tr(Me, 128580982589945330, "Controlli di Qualità"), DittaCorrente, "", "BNSQCOQU", Nothing, String.Concat(strPar))
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 129361914205966796, "Modulo Sistema Qualità non abilitato." & ChrW(13) & ChrW(10) & "Impossibile continuare."))
            End If
        Catch ex As System.Exception
            ' Any exception goes to GestError together with the application's error info and log
            ' file. The returned message is not used here, and the same pattern appears in every
            ' handler below.
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' dt is cleared on every exit path, including the early Exit Sub returns, because
            ' Finally runs for them too.
            dt.Clear()
        End Try
    End Sub


    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends the F1 key to the form so that its normal help handling runs.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Any exception raised while closing, including one from closing-time handlers, is
            ' logged instead of propagating.
            Close()
        Catch ex As Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    ''' <summary>
    ''' Makes "R" the component order. Unchecking the other four items fires their CheckedChanged
    ''' handlers, but those do nothing because their own Checked is False. The grid is reordered
    ''' only while pnDiba is visible, yet the setting is stored either way.
    ''' </summary>
    Public Overridable Sub tlbOrdRiga_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdRiga.CheckedChanged
        Try
            If tlbOrdRiga.Checked Then
                tlbOrdTipComp.Checked = False
                tlbOrdArt.Checked = False
                tlbOrdData.Checked = False
                tlbOrdFase.Checked = False
                If pnDiba.Visible Then
                    ' Saves the current component row before the grid is rebuilt in the new order,
                    ' so edits are not dropped. When the save fails, the item is unchecked and the grid is
                    ' left as it is, so the order can be chosen again.
                    Dim eRiga As New DevExpress.XtraGrid.Views.Base.RowAllowEventArgs(grvMovdis.FocusedRowHandle, True)
                    ' Calls the row-update handler directly with a new args object whose Allow
                    ' starts True. The same Salva-then-MovdisSalva path as a real row change
                    ' therefore decides whether the order may change.
                    grvMovdis_NTSBeforeRowUpdate(Me, eRiga)
                    If Not eRiga.Allow Then tlbOrdRiga.Checked = False : Exit Sub
                    oCleDiba.strOrder = "R"
                    ' The selected node is re-expanded first so the tree reflects the new
                    ' strOrder, and only then is the component grid reloaded. If no node is
                    ' selected, reading Level throws; the Catch handles it, and the setting is not
                    ' stored.
                    EspandiRamo(trDiba.SelectedNode, trDiba.SelectedNode.Level)
                    MovdisApri()
                End If
                ' Stores the letter under BSDBDIBA / RECENT / Ordinamento so the order can be
                ' restored later. A vetoed save exits earlier, so a rejected change is never
                ' stored.
                oMenu.SaveSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "R", " ", "NS.", "NS.", "NNN")
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as tlbOrdRiga, using order letter "T".
    ''' </summary>
    Public Overridable Sub tlbOrdTipComp_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdTipComp.CheckedChanged
        Try
            If tlbOrdTipComp.Checked Then
                tlbOrdRiga.Checked = False
                tlbOrdArt.Checked = False
                tlbOrdData.Checked = False
                tlbOrdFase.Checked = False
                If pnDiba.Visible Then
                    Dim eRiga As New DevExpress.XtraGrid.Views.Base.RowAllowEventArgs(grvMovdis.FocusedRowHandle, True)
                    grvMovdis_NTSBeforeRowUpdate(Me, eRiga)
                    If Not eRiga.Allow Then tlbOrdTipComp.Checked = False : Exit Sub
                    oCleDiba.strOrder = "T"
                    EspandiRamo(trDiba.SelectedNode, trDiba.SelectedNode.Level)
                    MovdisApri()
                End If
                oMenu.SaveSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "T", " ", "NS.", "NS.", "NNN")
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as tlbOrdRiga, using order letter "A".
    ''' </summary>
    Public Overridable Sub tlbOrdArt_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdArt.CheckedChanged
        Try
            If tlbOrdArt.Checked Then
                tlbOrdTipComp.Checked = False
                tlbOrdRiga.Checked = False
                tlbOrdData.Checked = False
                tlbOrdFase.Checked = False
                If pnDiba.Visible Then
                    Dim eRiga As New DevExpress.XtraGrid.Views.Base.RowAllowEventArgs(grvMovdis.FocusedRowHandle, True)
                    grvMovdis_NTSBeforeRowUpdate(Me, eRiga)
                    If Not eRiga.Allow Then tlbOrdArt.Checked = False : Exit Sub
                    oCleDiba.strOrder = "A"
                    EspandiRamo(trDiba.SelectedNode, trDiba.SelectedNode.Level)
                    MovdisApri()
                End If
                oMenu.SaveSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "A", " ", "NS.", "NS.", "NNN")
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as tlbOrdRiga, using order letter "D".
    ''' </summary>
    Public Overridable Sub tlbOrdData_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdData.CheckedChanged
        Try
            If tlbOrdData.Checked Then
                tlbOrdTipComp.Checked = False
                tlbOrdArt.Checked = False
                tlbOrdRiga.Checked = False
                tlbOrdFase.Checked = False
                
                If pnDiba.Visible Then
                    Dim eRiga As New DevExpress.XtraGrid.Views.Base.RowAllowEventArgs(grvMovdis.FocusedRowHandle, True)
                    grvMovdis_NTSBeforeRowUpdate(Me, eRiga)
                    If Not eRiga.Allow Then tlbOrdData.Checked = False : Exit Sub
                    oCleDiba.strOrder = "D"
                    EspandiRamo(trDiba.SelectedNode, trDiba.SelectedNode.Level)
                    MovdisApri()
                End If
                oMenu.SaveSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "D", " ", "NS.", "NS.", "NNN")
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as tlbOrdRiga, using order letter "F".
    ''' </summary>
    Public Overridable Sub tlbOrdFase_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdFase.CheckedChanged
        Try
            If tlbOrdFase.Checked Then
                tlbOrdTipComp.Checked = False
                tlbOrdArt.Checked = False
                tlbOrdData.Checked = False
                tlbOrdRiga.Checked = False
                If pnDiba.Visible Then
                    Dim eRiga As New DevExpress.XtraGrid.Views.Base.RowAllowEventArgs(grvMovdis.FocusedRowHandle, True)
                    grvMovdis_NTSBeforeRowUpdate(Me, eRiga)
                    If Not eRiga.Allow Then tlbOrdFase.Checked = False : Exit Sub
                    oCleDiba.strOrder = "F"
                    EspandiRamo(trDiba.SelectedNode, trDiba.SelectedNode.Level)
                    MovdisApri()
                End If
                oMenu.SaveSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "F", " ", "NS.", "NS.", "NNN")
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#Region " DISTINTA BASE"
#Region " GRID GRvMOVDIS"

    ''' <summary>
    ''' Vetoes the row change when either save fails. Salva runs first, and MovdisSalva is skipped
    ''' if Salva fails. If an exception is thrown, Allow keeps its incoming value, so the update is
    ''' not blocked. The toolbar order handlers also call this method directly.
    ''' </summary>
    Public Overridable Sub grvMovdis_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvMovdis.NTSBeforeRowUpdate
        Try
            If Not Salva() Then
                e.Allow = False
                Exit Sub
            End If
            If Not MovdisSalva() Then
                e.Allow = False
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Adjusts editability when the focused component row changes. A row whose md_riga is non-zero
    ''' has md_riga and md_codfigli disabled, so the row number and component code of an existing
    ''' row are locked. When md_riga is zero, md_riga, md_codfigli and md_fasefigli are each passed
    ''' to GctlSetVisEnab with False. With no current row, the same three calls run and the article
    ''' detail is hidden.
    ''' </summary>
    Public Overridable Sub grvMovdis_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvMovdis.NTSFocusedRowChanged
        Try
            If grvMovdis.NTSGetCurrentDataRow IsNot Nothing Then
                If grMovdis.Visible Then
                    ' The cell text is trimmed and converted to a decimal. For example, "10" locks
                    ' the two columns, while "0" takes the GctlSetVisEnab branch. The check runs
                    ' only while grMovdis is visible.
                    If NTSCDec(grvMovdis.GetFocusedRowCellValue(md_riga).ToString.Trim) <> 0 Then
                        md_riga.Enabled = False
                        md_codfigli.Enabled = False
                    Else
                        GctlSetVisEnab(md_riga, False)
                        GctlSetVisEnab(md_codfigli, False)
                        GctlSetVisEnab(md_fasefigli, False)
                    End If
                End If
                ' Refreshes the extra detail for the focused component using its md_codfigli code
                ' and its md_faseiniz phase.
                CompilaDatiAggiuntiviMateriaPrima(NTSCStr(grvMovdis.NTSGetCurrentDataRow("md_codfigli")), NTSCInt(grvMovdis.NTSGetCurrentDataRow("md_faseiniz")))
            Else
                GctlSetVisEnab(md_riga, False)
                GctlSetVisEnab(md_codfigli, False)
                GctlSetVisEnab(md_fasefigli, False)
                NascondiDettaglioArticolo()
            End If
            ' Runs on every focus change, whether or not there is a current row.
            grvMovdis_RowColChange()
            ' On an empty, visible grid, scrolls fully left and focuses md_codfigli so entry
            ' starts from the component code.
            If grMovdis.Visible And grvMovdis.NTSGetCurrentDataRow Is Nothing Then
                grvMovdis.LeftCoord = 0
                grvMovdis.FocusedColumn = md_codfigli
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvMovdis_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvMovdis.NTSFocusedColumnChanged
        Try
            grvMovdis_RowColChange()
            ' The detail is rebuilt on column changes too, but only when a row exists, because
            ' with no row the indexer calls would fail.
            If grvMovdis.NTSGetCurrentDataRow IsNot Nothing Then CompilaDatiAggiuntiviMateriaPrima(NTSCStr(grvMovdis.NTSGetCurrentDataRow("md_codfigli")), NTSCInt(grvMovdis.NTSGetCurrentDataRow("md_faseiniz")))
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Saves when focus leaves the component grid. A failure only stops the second save; focus is
    ''' not pulled back.
    ''' </summary>
    Public Overridable Sub grMovdis_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grMovdis.Leave
        Try
            If Not Salva() Then Exit Sub
            If Not MovdisSalva() Then Exit Sub
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
#End Region

#Region " GRID GRvCICLI"
    ''' <summary>
    ''' Cycles counterpart of grvMovdis_NTSBeforeRowUpdate, using CicliSalva after Salva. Either
    ''' failure sets Allow to False.
    ''' </summary>
    Public Overridable Sub grvCicli_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCicli.NTSBeforeRowUpdate
        Try
            If Not Salva() Then
                e.Allow = False
                Exit Sub
            End If
            If Not CicliSalva() Then
                e.Allow = False
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the component grid, the dd_riga lock is applied only when the grid is both visible
    ''' and focused. A non-zero dd_riga disables the column; zero passes it to GctlSetVisEnab with
    ''' False.
    ''' </summary>
    Public Overridable Sub grvCicli_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvCicli.NTSFocusedRowChanged
        Try
            If grvCicli.NTSGetCurrentDataRow IsNot Nothing Then
                If grCicli.Visible And grvCicli.Focused Then
                    If NTSCDec(grvCicli.GetFocusedRowCellValue(dd_riga).ToString.Trim) <> 0 Then
                        dd_riga.Enabled = False
                    Else
                        GctlSetVisEnab(dd_riga, False)
                    End If
                End If
            Else
                GctlSetVisEnab(dd_riga, False)
            End If
            ' On an empty, visible grid, scrolls fully left and focuses dd_fase.
            If grCicli.Visible And grvCicli.NTSGetCurrentDataRow Is Nothing Then
                grvCicli.LeftCoord = 0
                grvCicli.FocusedColumn = dd_fase
            End If
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' On entering one of the four time columns, stores its display text in that column's
    ''' strCellEnter field. NTSCellLeave later validates this field rather than e.Value. Other
    ''' columns are ignored.
    ''' </summary>
    Public Overridable Sub grvCicli_NTSCellEnter(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles grvCicli.NTSCellEnter
        Try
            Select Case grvCicli.FocusedColumn.Name.ToLower
                Case "xx_tattrez"
                    strCellEnterXxtattrez = NTSCStr(grvCicli.GetRowCellDisplayText(grvCicli.FocusedRowHandle, "xx_tattrez"))
                Case "xx_tesec"
                    strCellEnterXxtesec = NTSCStr(grvCicli.GetRowCellDisplayText(grvCicli.FocusedRowHandle, "xx_tesec"))
                Case "xx_tattmo"
                    strCellEnterXxtattmo = NTSCStr(grvCicli.GetRowCellDisplayText(grvCicli.FocusedRowHandle, "xx_tattmo"))
                Case "xx_tesecmo"
                    strCellEnterXxtesecmo = NTSCStr(grvCicli.GetRowCellDisplayText(grvCicli.FocusedRowHandle, "xx_tesecmo"))
            End Select
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' While the user types, overwrites the same field with each in-progress value. Leaving the
    ''' cell therefore validates the latest typed text, not the text present on entry.
    ''' </summary>
    Public Overridable Sub grvCicli_CellValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvCicli.CellValueChanging
        Try
            Select Case grvCicli.FocusedColumn.Name.ToLower
                Case "xx_tattrez"
                    strCellEnterXxtattrez = NTSCStr(e.Value)
                Case "xx_tesec"
                    strCellEnterXxtesec = NTSCStr(e.Value)
                Case "xx_tattmo"
                    strCellEnterXxtattmo = NTSCStr(e.Value)
                Case "xx_tesecmo"
                    strCellEnterXxtesecmo = NTSCStr(e.Value)
            End Select
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the captured text for the focused time column with ValidaTempi, passing the column
    ''' caption. On success, the editor value becomes the returned strRet; on failure it becomes
    ''' "0". For any other column, nothing is written.
    ''' </summary>
    Public Overridable Sub grvCicli_NTSCellLeave(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles grvCicli.NTSCellLeave
        Dim strRet As String = ""
        Try
            Select Case grvCicli.FocusedColumn.Name.ToLower
                Case "xx_tattrez"
                    If ValidaTempi(xx_tattrez.Caption, strCellEnterXxtattrez, strRet) Then
                        e.Value = strRet
                    Else
                        e.Value = "0"
                    End If
                Case "xx_tesec"
                    If ValidaTempi(xx_tesec.Caption, strCellEnterXxtesec, strRet) Then
                        e.Value = strRet
                    Else
                        e.Value = "0"
                    End If
                Case "xx_tattmo"
                    If ValidaTempi(xx_tattmo.Caption, strCellEnterXxtattmo, strRet) Then
                        e.Value = strRet
                    Else
                        e.Value = "0"
                    End If
                Case "xx_tesecmo"
                    If ValidaTempi(xx_tesecmo.Caption, strCellEnterXxtesecmo, strRet) Then
                        e.Value = strRet
                    Else
                        e.Value = "0"
                    End If
            End Select
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' All four fields are reset on every leave, even after an exception. A value captured
            ' in one cell therefore cannot be validated against another cell later.
            strCellEnterXxtattrez = ""
            strCellEnterXxtesec = ""
            strCellEnterXxtattmo = ""
            strCellEnterXxtesecmo = ""
        End Try
    End Sub

    ''' <summary>
    ''' Saves when focus leaves the cycles grid, running Salva and then CicliSalva. A failure stops
    ''' the sequence but does not keep focus in the grid.
    ''' </summary>
    Public Overridable Sub grCicli_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grCicli.Leave
        Try
            If Not Salva() Then Exit Sub
            If Not CicliSalva() Then Exit Sub
        Catch ex As System.Exception
            Dim msgErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

#End Region '" GRID GRvCICLI"

#Region " Controlli"
#End Region ' " Controlli"

#End Region '" DISTINTA BASE"

End Class   'Fine classe
