' Handles the form's toolbar buttons that act on the two editable grids: zoom (lookup) on the
' focused cell, new row, save, restore and delete. Each handler checks which grid is focused,
' Movdis or Cicli, and hands the matching work to the oCleDiba entity (load, restore, delete,
' save), while zooms go through NTSZOOM with a CLE__PATB parameter object. After the row-level
' work for the component grid, delete also removes the matching node from the trDiba tree and
' re-expands its root. Any exception in a handler is reported through GestError instead of
' reaching the toolbar.
Imports DevExpress.XtraGrid.Views.Grid

Imports SytaVan.CLN__STD

Partial Public Class FRMDBDIBA
    Inherits SytaVan.FRM__CHIL

#Region " Dichiarazioni "

#End Region

#Region " ToolBar "

    ''' <summary>
    ''' Opens a lookup for the focused cell. Only controls whose type name contains "NTSGrid" are
    ''' handled, and other controls do nothing. For known columns of the two grids a specific zoom
    ''' is opened and its result is written back only when it differs from the current editing
    ''' value. Any other column falls back to NTSCallStandardZoom. An exception thrown anywhere,
    ''' including reading Rows(0) when an article lookup returns no rows, is caught and reported
    ''' below.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim c As Control = Nothing
        Dim oPar As New CLE__PATB
        ' Filled by GetDttArtico in the phase branches and cleared in Finally. Finally also runs
        ' on every Exit Sub inside Try, so the table is always released.
        Dim dttArti As New DataTable

        Try

            c = NTSFindControlForZoom()
            If c Is Nothing Then Exit Sub

            If c.GetType.ToString.IndexOf("NTSGrid") > -1 Then
                ' oPar goes through SetFastZoom first, with the grid's current editing value, and
                ' is then reused by every branch below. Those branches only add their own fields
                ' to it.
                SetFastZoom(CLN__STD.NTSCStr(CType(CType(c, NTSGrid).DefaultView, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue), oPar)

                If grMovdis.Focused Then
                    If grvMovdis.FocusedColumn.Name.ToLower = "md_codfigli" Then
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPar)
                        ' An empty result, for example when the lookup is cancelled with nothing
                        ' chosen, leaves the cell as it was.
                        If NTSZOOM.strIn.Trim = "" Then Exit Sub
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedValue(NTSZOOM.strIn)
                        ' After the code is set, the row's md_codfigli is replaced by what
                        ' RitornaRoot returns for that code and the row's md_tctipo. The stored
                        ' value can therefore differ from what the lookup returned.
                        grvMovdis.NTSGetCurrentDataRow().Item("md_codfigli") = oCleDiba.RitornaRoot(CLN__STD.NTSCStr(grvMovdis.NTSGetCurrentDataRow().Item("md_codfigli")), CLN__STD.NTSCStr(grvMovdis.NTSGetCurrentDataRow().Item("md_tctipo")))
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_faseiniz" Then
                        ' The phase zoom for the starting phase is scoped to the article being
                        ' edited (edDb_coddb). If that article's ar_gesfasi is "N", no lookup
                        ' opens.
                        oCleDiba.GetDttArtico(edDb_coddb.Text, dttArti)
                        If CLN__STD.NTSCStr(dttArti.Rows(0).Item("ar_gesfasi")) = "N" Then Exit Sub
                        oPar.strTipo = edDb_coddb.Text
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_faseiniz, NTSZOOM.strIn)
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_fasefigli" Then
                        ' Phases here belong to the component article, so a component code must
                        ' already be on the row. Without one the user gets a message and no lookup
                        ' opens.
                        If grvMovdis.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                        If Trim(NTSCStr(grvMovdis.NTSGetCurrentDataRow().Item("md_codfigli"))) = "" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128789980794594975, "Inserire il codice articolo componente prima di selezionare la fase."))
                            Exit Sub
                        End If
                        oCleDiba.GetDttArtico(NTSCStr(grvMovdis.NTSGetCurrentDataRow().Item("md_codfigli")), dttArti)
                        If CLN__STD.NTSCStr(dttArti.Rows(0).Item("ar_gesfasi")) = "N" Then Exit Sub
                        oPar.strTipo = NTSCStr(grvMovdis.NTSGetCurrentDataRow().Item("md_codfigli"))
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_fasefigli, NTSZOOM.strIn)
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_formqta" Then
                        ' The configuration procedure zoom always gets strCodart "APRID:" and
                        ' strCodPdc taken from oCleDiba.strKeyNodePFSL. Only strTipoSezione and
                        ' strTipo change per column: quantity "5", measures "6", "7" and "8",
                        ' md_fvallegame "9" with type "F", md_fistanza "B", all others type "E".
                        oPar.strTipoSezione = "5"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_formqta, NTSZOOM.strIn)
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_formmis1" Then
                        oPar.strTipoSezione = "6"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_formmis1, NTSZOOM.strIn)
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_formmis2" Then
                        oPar.strTipoSezione = "7"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_formmis2, NTSZOOM.strIn)
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_formmis3" Then
                        oPar.strTipoSezione = "8"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_formmis3, NTSZOOM.strIn)
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_fvallegame" Then
                        oPar.strTipoSezione = "9"
                        oPar.strTipo = "F"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_fvallegame, NTSZOOM.strIn)
                        Exit Sub
                    ElseIf grvMovdis.FocusedColumn.Name.ToLower = "md_fistanza" Then
                        oPar.strTipoSezione = "B"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvMovdis.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvMovdis.EditingValue) Then grvMovdis.SetFocusedRowCellValue(md_fistanza, NTSZOOM.strIn)
                        Exit Sub
                    Else
                        ' Any other Movdis column gets the generic zoom, with oPar as set by
                        ' SetFastZoom.
                        NTSCallStandardZoom()
                    End If
                ElseIf grCicli.Focused Then
                    If grvCicli.FocusedColumn.Name.ToLower = "dd_fase" Then
                        ' Same phase lookup as md_faseiniz, scoped to the article in edDb_coddb
                        ' and skipped when it does not manage phases.
                        oCleDiba.GetDttArtico(edDb_coddb.Text, dttArti)
                        If CLN__STD.NTSCStr(dttArti.Rows(0).Item("ar_gesfasi")) = "N" Then Exit Sub
                        oPar.strTipo = edDb_coddb.Text
                        NTSZOOM.strIn = NTSCStr(grvCicli.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, oPar)
                        ' Unlike the other branches, this one changes the value held by the open
                        ' editor instead of the row cell.
                        If NTSZOOM.strIn <> NTSCStr(grvCicli.EditingValue) Then grvCicli.EditingValue = NTSZOOM.strIn
                    ElseIf grvCicli.FocusedColumn.Name.ToLower = "dd_fvallegame" Then
                        oPar.strTipoSezione = "A"
                        oPar.strTipo = "F"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvCicli.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvCicli.EditingValue) Then grvCicli.SetFocusedRowCellValue(dd_fvallegame, NTSZOOM.strIn)
                    ElseIf grvCicli.FocusedColumn.Name.ToLower = "dd_fdesnote" Then
                        oPar.strTipoSezione = "C"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvCicli.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvCicli.EditingValue) Then grvCicli.SetFocusedRowCellValue(dd_fdesnote, NTSZOOM.strIn)
                    ElseIf grvCicli.FocusedColumn.Name.ToLower = "dd_ftempatt" Then
                        ' dd_ftempatt and dd_ftempese both send section "G" with type "E", so they
                        ' open the same procedure list.
                        oPar.strTipoSezione = "G"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvCicli.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvCicli.EditingValue) Then grvCicli.SetFocusedRowCellValue(dd_ftempatt, NTSZOOM.strIn)
                    ElseIf grvCicli.FocusedColumn.Name.ToLower = "dd_ftempese" Then
                        oPar.strTipoSezione = "G"
                        oPar.strTipo = "E"
                        oPar.strCodart = "APRID:"
                        oPar.strCodPdc = oCleDiba.strKeyNodePFSL
                        NTSZOOM.strIn = NTSCStr(grvCicli.EditingValue)
                        NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", DittaCorrente, oPar)
                        If NTSZOOM.strIn <> NTSCStr(grvCicli.EditingValue) Then grvCicli.SetFocusedRowCellValue(dd_ftempese, NTSZOOM.strIn)
                    Else
                        NTSCallStandardZoom()
                    End If
                Else
                    NTSCallStandardZoom()
                End If
            End If

        Catch ex As Exception
            ' The error text returned by GestError is kept only in this local, and the handler
            ' simply ends.
            Dim Errore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            dttArti.Clear()
            dttArti.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Adds a row to whichever grid view has focus. With neither focused, nothing happens.
    ''' </summary>
    Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
        Try
            If grvMovdis.Focused Then
                grvMovdis.NTSNuovo("")
            ElseIf grvCicli.Focused Then
                grvCicli.NTSNuovo("")
            End If

        Catch ex As Exception
            Dim Errore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' The form-level Salva must succeed before the focused grid's rows are saved. When it returns
    ''' False, neither MovdisSalva nor CicliSalva runs.
    ''' </summary>
    Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
        Try
            If Salva() = False Then
                Exit Sub
            End If
            If grvMovdis.Focused Then
                Call MovdisSalva()
            ElseIf grvCicli.Focused Then
                Call CicliSalva()
            End If

        Catch ex As Exception
            Dim Errore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Undoes unsaved changes on the focused grid's current row. The grid's Before call can stop
    ''' the restore by returning False. The entity then restores using the binding source's position
    ''' and filter, and the After call refreshes the view.
    ''' </summary>
    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try

            If grvMovdis.Focused Then
                If grvMovdis.NTSRipristinaRigaCorrenteBefore(dcMovdis, True) = False Then Exit Sub
                oCleDiba.MovdisRipristina(dcMovdis.Position, dcMovdis.Filter)
                grvMovdis.NTSRipristinaRigaCorrenteAfter()

            ElseIf grvCicli.Focused Then
                If grvCicli.NTSRipristinaRigaCorrenteBefore(dcCicli, True) = False Then Exit Sub
                oCleDiba.CicliRipristina(dcCicli.Position, dcCicli.Filter)
                grvCicli.NTSRipristinaRigaCorrenteAfter()
            End If


        Catch ex As Exception
            Dim Errore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current row of the focused grid. The row is copied first, because the grid
    ''' delete removes it from the bound table. The copy and the deleted row are handed to the
    ''' entity's BeforeDelete, and the change is saved at once with Salva(True). For components, the
    ''' matching tree node is also removed. Both paths then collapse and re-expand the tree root so
    ''' it is redrawn.
    ''' </summary>
    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick

        ' Gets only the schema of the bound table through Clone, so after ImportRow the copied row
        ' is always Rows(0).
        Dim dt As New DataTable
        Dim dr As DataRow = Nothing
        Dim Result As Boolean
        Dim strCodfigli As String = ""
        Dim riga As String = ""

        Try
            If grvMovdis.Focused Then
                If grvMovdis.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                ' A row with a blank component code is rejected with a message before anything is
                ' deleted.
                If Trim(NTSCStr(grvMovdis.NTSGetCurrentDataRow().Item("md_codfigli"))) = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128784030274111348, "Selezionare un componente da cancellare."))
                    Exit Sub
                End If
                dt = dsMovdis.Tables("MOVDIS").Clone
                ' The copy is taken from the row the binding source shows at its position.
                dt.ImportRow(CType(dcMovdis.Current, DataRowView).Row)
                ' Code and row number are read from the copy, because the live row is gone after
                ' the grid delete.
                strCodfigli = NTSCStr(dt.Rows(0).Item("md_codfigli"))
                riga = NTSCStr(dt.Rows(0).Item("md_riga"))
                ' When the grid delete returns False, the copy is dropped and the entity, the
                ' database and the tree stay untouched. Otherwise dr receives the deleted row.
                If grvMovdis.NTSDeleteRigaCorrente(dcMovdis, True, dr) = False Then Exit Sub
                oCleDiba.MovdisBeforeDelete(dr, dt)
                oCleDiba.MovdisSalva(True)
                ' The node key is built from the selected node name, then Cr, the code returned by
                ' TrovaCoddb for the component, then Lf, the row number, then Tab and the
                ' component code. For example, node "N1", code "D1", row "3" and component "C7"
                ' give "N1" Cr "D1" Lf "3" Tab "C7".
                Result = CancellaMovDis(trDiba.Nodes(0), SelNode.Name & ControlChars.Cr & oCleDiba.TrovaCoddb(strCodfigli) & ControlChars.Lf & riga & ControlChars.Tab & strCodfigli)
                ' Collapsing and then expanding the root rebuilds the visible branches after the
                ' change.
                trDiba.Nodes(0).Collapse()
                trDiba.Nodes(0).Expand()

            ElseIf grvCicli.Focused Then
                If grvCicli.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                ' For cycle rows, the required field checked before deleting is the phase,
                ' dd_fase.
                If Trim(NTSCStr(grvCicli.NTSGetCurrentDataRow().Item("dd_fase"))) = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128784030306455305, "Selezionare un componente da cancellare."))
                    Exit Sub
                End If
                dt = dsCicli.Tables("CICLI").Clone
                dt.ImportRow(CType(dcCicli.Current, DataRowView).Row)
                If grvCicli.NTSDeleteRigaCorrente(dcCicli, True, dr) = False Then Exit Sub
                ' The cycle path saves right away, like the component path, but removes no tree
                ' node before refreshing the root.
                oCleDiba.CicliBeforeDelete(dr, dt)
                oCleDiba.CicliSalva(True)
                trDiba.Nodes(0).Collapse()
                trDiba.Nodes(0).Expand()

            End If

        Catch ex As Exception
            Dim Errore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

End Class
