' Manages the form's distinta base tree and the grids beside it, and turns typed times into stored
' values. FileApriDoc opens a document through oCleDiba, binds the DISTBAS table to dcDiba and
' builds the root tree node. It then loads cycles and links and expands the root. NodeClick,
' trDiba_AfterSelect and Trova move the selection and reload headers, sharing SelNode,
' PrecSelNode, ExpNode, dsDiba and the oCleDiba entity. grvMovdis_RowColChange refills the unit
' combo for the focused link row. ValidaTempi relies on NumOccorrenze to tell typed time formats
' apart.
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

#Region "Events FRMDBDIBA"
    ''' <summary>
    ''' Opens the requested document and rebuilds the tree from scratch. Ritorna runs first so the
    ''' check and open start from the record originally read. Returns False when the entity refuses
    ''' the open or Apri fails; errors are rethrown as NTSException.
    ''' </summary>
    Overridable Function FileApriDoc() As Boolean
        Dim bEspanso As Boolean
        Dim oNode As TreeNode
        Dim strChilNode As String = ""
        Dim strExpNode As String = ""
        Dim strNomeRamo As String = ""

        Try

            'ritorna al record letto in input nel caso fosse stato spostato
            Ritorna()

            ' The code is upper-cased before the check; strNomeRamo comes back filled when the
            ' branch name should replace the filter code.
            If oCleDiba.FileApriDocCheckApri(UCase(oCleDiba.strCodartaperto), strNomeRamo) = True Then

                oCleDiba.strCodartaperto = ""
                If strNomeRamo <> "" Then edFilCodArtPad.Text = strNomeRamo

                ' Keeps the first opened code, copied before Apri can change strDibaCoddb.
                oCleDiba.strFirstDibaCoddb = oCleDiba.strDibaCoddb
                If oCleDiba.Apri(DittaCorrente, edFilCodArtPad.Text, strChilNode, strExpNode, lbXx_Descr.Text, dsDiba) = False Then Return False

                'Legami della distinta base (MOVDIS)
                dcDiba.DataSource = dsDiba.Tables("DISTBAS")
                ' Positions on the last DISTBAS row before binding, so the controls show that row
                ' once ResetBindings refreshes them.
                dcDiba.MoveLast()
                Bindcontrols()
                dcDiba.ResetBindings(False)

                Stato(1)
                SetDecod()

                ' Apri returns the node text prefix in strChilNode; the article description it
                ' wrote into lbXx_Descr is appended to form the visible label.
                strChilNode = strChilNode & lbXx_Descr.Text

                oNode = New TreeNode
                ' The "!" prefix marks the root key; NodeClick strips it when it reads the parent
                ' code back from a node name.
                oNode.Name = "!" & strExpNode
                oNode.Text = strChilNode
                oNode.ImageIndex = 1
                oNode.SelectedImageIndex = 2

                trDiba.Nodes.Add(oNode)
                trDiba.SelectedNode = oNode
                SelNode = oNode
                ExpNode = oNode

                ' Cycles and links are loaded before EspandiRamo, so the root can be expanded with
                ' its children at level 0.
                CicliApri()

                MovdisApri()
                bEspanso = EspandiRamo(oNode, 0)
                edDb_coddb.Enabled = False
                edDb_fascialiv.Focus()
                ' bFirstTime is raised only around the first Expand, so the entity can tell this
                ' initial expansion from later user ones.
                oCleDiba.bFirstTime = True
                SelNode.Expand()
                oCleDiba.bFirstTime = False

                trDiba.Nodes(0).ImageIndex = 1
                trDiba.Nodes(0).SelectedImageIndex = 2


                grvMovdis.Focus()
                ' Calls the row-change handler by hand so the detail controls match the focused
                ' link row without waiting for a user move.
                grvMovdis_NTSFocusedRowChanged(Me, Nothing)

                'Se é attivo un filtro imposto sul tasto di filtro lo aggiorno in
                'questa fase altrimenti resta memorizzato lo stato dell'ultimo
                'filtro che si é impostato the last time!!
                If IsNumeric(edFilComm.Text) Then
                    ' Only a numeric commessa filter is copied to the entity; otherwise the value
                    ' left by the previous filter stays in place.
                    oCleDiba.nFiltroCommessa = NTSCInt(edFilComm.Text)
                End If
            Else
                Return False
            End If
            Return True
        Catch ex As Exception : Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function


    ''' <summary>
    ''' Adapts the unit-of-measure combo to the focused link row. It returns True without doing
    ''' anything while links are loading, or when there is no entity or unit table. An exception is
    ''' logged and the function then returns the default False.
    ''' </summary>
    Overridable Function grvMovdis_RowColChange() As Boolean
        Dim oList As BindingSource = New BindingSource
        Dim dttArtUm As New DataTable
        Dim strTmp As String = ""
        Dim Leg() As String = Nothing

        Try

            If bOnLoadingMovdis Then Return True
            If oCleDiba Is Nothing Then Return True

            If dttUm Is Nothing Then Return True

            If md_unmis.ColumnEdit Is Nothing = False Then
                ' Starts from the full unit list, so columns other than md_unmis and rows without
                ' a child code use every unit.
                CType(md_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                If grvMovdis.FocusedColumn.Name = "md_unmis" AndAlso NTSCStr(grvMovdis.GetFocusedRowCellValue(md_codfigli)) <> "" AndAlso NTSCStr(grvMovdis.GetFocusedRowCellValue(md_codfigli)).Trim <> "" Then

                    grvMovdis.liListCmb.Visible = False

                    grMovdis.Refresh()


                    ' The entity returns the child article's units as one "§"-separated string.
                    ' For example "PZ§KG" becomes two rows in the single tb_codumis column.
                    strTmp = oCleDiba.GetArticoUnMis(NTSCStr(grvMovdis.GetFocusedRowCellValue(md_codfigli)))

                    Leg = strTmp.Split("§"c)
                    dttArtUm.Columns.Add("tb_codumis", GetType(String))

                    For i As Integer = 0 To Leg.Length - 1
                        dttArtUm.Rows.Add(Leg(i))
                    Next
                    dttArtUm.AcceptChanges()
                    CType(md_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttArtUm
                    oList.DataSource = dttArtUm

                    ' Advances the BindingSource until its current row matches the unit already in
                    ' the cell. With "PZ§KG" and cell "KG" the position ends at 1. With no match
                    ' it stops on the last row, because MoveNext does not go past the end.
                    For i As Integer = 0 To oList.List.Count - 1
                        If NTSCStr(CType(oList.Current, DataRowView).Row.Item("tb_codumis")) <> NTSCStr(grvMovdis.GetFocusedRowCellValue(md_unmis)) Then
                            oList.MoveNext()
                        Else
                            Exit For
                        End If
                    Next
                    grvMovdis.liListCmb.DataSource = oList

                    grvMovdis.liListCmb.Visible = True
                End If
            End If

            ' Sets whether the unit column can be edited, depending on which grid has focus and
            ' whether a current row exists.
            If grMovdis.Visible = True And grvMovdis.Focused = False Then
                If grvMovdis.Focused Then md_unmis.Enabled = False
            Else
                If grvMovdis.NTSGetCurrentDataRow Is Nothing Then
                    md_unmis.Enabled = False
                Else
                    If grvMovdis.Focused Or grvCicli.Focused Then GctlSetVisEnab(md_unmis, False)
                End If
            End If

            Return True
        Catch ex As Exception
            Dim strTmp1 As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Opens the options form for the focused link or cycle row. It returns True for a blank code,
    ''' and False unless the article's ar_tipoopz is "G" or "C".
    ''' </summary>
    Overridable Function RecordChipers() As Boolean

        Dim oChmo As FRMDBCHMO = Nothing
        Dim oChci As FRMDBCHCI = Nothing
        Dim oCleChiper As New CLE__CLDP
        Dim dttArtico As New DataTable

        Try

            'controllo se l'articolo ha opzionabilità gruppo o configurato
            'nella tab dati nascosti
            If edDb_coddb.Text.Trim = "" Then Return True
            oCleDiba.GetDttArtico(edDb_coddb.Text, dttArtico)
            ' Reads Rows(0) directly, so GetDttArtico must return at least one row for the code.
            If NTSCStr(dttArtico.Rows(0)("ar_tipoopz")) = "G" Or NTSCStr(dttArtico.Rows(0)("ar_tipoopz")) = "C" Then
            Else
                Return False
            End If


            ' Select Case True picks the grid that has focus. Each branch copies its row's keys
            ' into oCleDiba before opening its modal form, which gets the same entity through
            ' InitEntity. With neither grid focused, nothing opens and True is still returned.
            Select Case True

                Case grvMovdis.Focused
                    oCleDiba.strChmoCoddb = edDb_coddb.Text
                    oCleDiba.dChmoRiga = NTSCDec(grvMovdis.NTSGetCurrentDataRow!md_riga)
                    oCleDiba.strChmoCodfigli = NTSCStr(grvMovdis.NTSGetCurrentDataRow!md_codfigli)
                    oCleDiba.strChmoDesfigli = NTSCStr(grvMovdis.NTSGetCurrentDataRow!xx_codfigli)

                    oChmo = DirectCast(NTSNewFormModal("FRMDBCHMO"), FRMDBCHMO)
                    oChmo.Init(oMenu, oCleChiper, DittaCorrente, Nothing)
                    oChmo.InitEntity(oCleDiba)
                    oChmo.ShowDialog()

                Case grvCicli.Focused
                    oCleDiba.strChciCoddb = edDb_coddb.Text
                    oCleDiba.dChciRiga = NTSCDec(grvCicli.NTSGetCurrentDataRow!dd_riga)
                    oCleDiba.nChciFase = NTSCInt(grvCicli.NTSGetCurrentDataRow!dd_fase)
                    oCleDiba.nChciCodlavo = NTSCInt(grvCicli.NTSGetCurrentDataRow!dd_codlavo)
                    oCleDiba.strChciDeslavo = NTSCStr(grvCicli.NTSGetCurrentDataRow!xx_codlavo)

                    oChci = DirectCast(NTSNewFormModal("FRMDBCHCI"), FRMDBCHCI)
                    oChci.Init(oMenu, oCleChiper, DittaCorrente, Nothing)
                    oChci.InitEntity(oCleDiba)
                    oChci.ShowDialog()
            End Select

            Return True
        Catch ex As Exception : Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Finally
            ' Both modal forms are disposed here, so a failure inside ShowDialog does not leave
            ' one open.
            If oChmo Is Nothing = False Then oChmo.Dispose()
            oChmo = Nothing
            If oChci Is Nothing = False Then oChci.Dispose()
            oChci = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Shows the header for the clicked node. For a non-root node that is not a semifinished
    ''' article, it also shows the parent's header and the parent's level, group and phantom values
    ''' in the leaf controls.
    ''' </summary>
    Overridable Sub NodeClick(ByVal curNode As TreeNode)

        Dim bExpanded As Boolean
        Dim strNodeSel As String = ""
        Dim strNodeDescr As String = ""
        Dim dtt As New DataTable

        Try
            edDb_fascialivFoglia.Visible = False
            ckDb_gruppoFoglia.Visible = False
            ckDb_fantasmaFoglia.Visible = False

            ' A first DISTBAS row in Added state is a new unsaved header, so selection changes are
            ' ignored until it is saved or dropped.
            If dsDiba.Tables("DISTBAS").Rows(0).RowState = DataRowState.Added Then Return

            PrecSelNode = SelNode
            SelNode = curNode

            ' EstraiDaKey and then EstraiDaNome pull the article code out of the node name.
            strNodeSel = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(curNode.Name, 0, True), 1)
            If oCleDiba.IsSemiLavorato(strNodeSel) Then
                NuovaTestata(curNode)
                bExpanded = curNode.IsExpanded

            Else

                ' A root that is not semifinished cannot be shown, so the user is told and the
                ' form is restored through the Ripristina toolbar handler.
                If curNode.Parent Is Nothing Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130493018980977330, "ATTEZIONE!! Sull'articolo selezionato non è presente il codice Distinta Base." & vbCrLf & "Per poter completare l'operazione è necessario accedere all'anagrafica dell'articolo e indicare il codice Distinta Base."))
                    tlbRipristina_ItemClick(Nothing, Nothing)
                    Return
                End If

                'se NON è il primo nodo, visualizzo
                'la testata del nodo padre
                NuovaTestata(curNode.Parent)
                'visualizzo la testata del nodo selezionato
                NuovaTestata(curNode)

                bExpanded = curNode.IsExpanded
                strNodeSel = oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(curNode.Parent.Name, 0, True), 1)

                ' The root's name begins with "!" (set in FileApriDoc), which is removed before
                ' the code is looked up.
                If strNodeSel.Substring(0, 1) = "!" Then strNodeSel = strNodeSel.Substring(1)
                If strNodeSel = "" Then
                    ckDb_gruppoFoglia.Checked = False
                    ckDb_fantasmaFoglia.Checked = False

                Else
                    ' The leaf controls appear only when the parent has a DISTBAS row; "S" in
                    ' xx_gruppo and xx_fantasma means checked.
                    oCleDiba.GetDistbas(strNodeSel, dtt)

                    If dtt.Rows.Count > 0 Then

                        edDb_fascialivFoglia.Text = NTSCStr(dtt.Rows(0)("xx_fascialiv"))
                        ckDb_gruppoFoglia.Checked = IIf(NTSCStr(dtt.Rows(0)("xx_gruppo")) = "S", True, False)
                        ckDb_fantasmaFoglia.Checked = IIf(NTSCStr(dtt.Rows(0)("xx_fantasma")) = "S", True, False)
                        edDb_fascialivFoglia.Visible = True
                        ckDb_gruppoFoglia.Visible = True
                        ckDb_fantasmaFoglia.Visible = True
                    End If

                    dtt.Clear()
                    dtt.Dispose()

                End If

            End If


            ' Reloads the description for whichever code the header now shows, skipping a new
            ' unsaved header.
            If dsDiba.Tables("DISTBAS").Rows(0).RowState <> DataRowState.Added Then
                If Len(NTSCStr(edDb_coddb.Text)) > 0 Then
                    oCleDiba.GetDescrArtico(NTSCStr(edDb_coddb.Text), strNodeDescr, dtt)
                    lbXx_Descr.Text = strNodeDescr
                End If
            End If

        Catch ex As Exception : Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Sub

    Overridable Sub trDiba_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trDiba.AfterSelect
        Dim strChilNode As String = ""
        Dim strExpNode As String = ""

        Try
            ' Nodes without children are left alone. Otherwise pending edits are saved, or
            ' rejected if Salva fails, before Apri reloads the record and the bindings are rebuilt
            ' as in FileApriDoc.
            If trDiba.SelectedNode.Nodes.Count = 0 Then Return
            'Per evitare l'Error
            If Salva() = False Then dsDiba.Tables("DISTBAS").RejectChanges()
            'Ripristino il record salvato in precedenza 
            If oCleDiba.Apri(DittaCorrente, edFilCodArtPad.Text, strChilNode, strExpNode, lbXx_Descr.Text, dsDiba) = False Then Return

            'Legami della distinta base (MOVDIS)
            dcDiba.DataSource = dsDiba.Tables("DISTBAS")
            dcDiba.MoveLast()
            Bindcontrols()
            dcDiba.ResetBindings(False)

        Catch ex As Exception : Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Sub

    ''' <summary>
    ''' Walks the tree along the key path held in strCatena, expanding each matching child, then
    ''' shows the header of the node it reaches. Errors are logged, not thrown.
    ''' </summary>
    Overridable Function Trova() As Boolean

        Dim i, idx As Integer
        Dim strTmp As String
        Dim Leg() As String 'stringlist per splittare la stringa degli alimentatori

        Try
            If Trova Then Return True

            'se non esistono nodi collegati
            If trDiba.SelectedNode.Nodes.Count = 0 Then Return True

            ' For "A§B§C§" the split gives four parts with UBound 3, so the walk starts at index 1
            ' ("B") and then goes to "A".
            Leg = strCatena.Split(CChar("§"))

            With trDiba
                ' Runs from the third-from-last part down to the first. Each step searches only
                ' the children of the currently selected node.
                For i = UBound(Leg) - 2 To LBound(Leg) Step -1
                    idx = 0
                    ' scorro i nodi a primo Livello del Tree
                    For idx = 0 To .SelectedNode.Nodes.Count - 1
                        ' On a match the selection moves down one level and its branch is
                        ' expanded. The later parts are then looked for among that node's
                        ' children.
                        If .SelectedNode.Nodes(idx).Name = Leg(i) Then
                            .SelectedNode.Expand()
                            .SelectedNode = .SelectedNode.Nodes(idx)
                            EspandiRamo(.SelectedNode, 0)
                            Exit For
                        End If
                    Next
                Next

                NodeClick(.SelectedNode)
            End With

        Catch ex As Exception
            strTmp = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Counts the characters of strPara equal to cCar, using 1-based Mid$. For example "12,30,15"
    ''' with "," gives 2; a cCar longer than one character never matches.
    ''' </summary>
    Overridable Function NumOccorrenze(ByVal strPara As String, ByVal cCar As String) As Integer

        Dim nOccorrenze As Integer = 0
        Dim nIndex As Integer

        Try
            For nIndex = 1 To Len(strPara)
                If Mid$(strPara, nIndex, 1) = cCar Then
                    nOccorrenze = nOccorrenze + 1
                End If
            Next nIndex

            NumOccorrenze = nOccorrenze

        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks a typed time and returns it in strOut as hours, the culture's decimal separator and
    ''' MMSS, dropping "00" seconds. For example "0830" gives "08,30" and "08.30.15" gives "08,3015"
    ''' with a comma separator. On a bad format it shows a message and returns False.
    ''' </summary>
    Overridable Function ValidaTempi(ByVal strNomeCampo As String, ByVal strIn As String, ByRef strOut As String) As Boolean
        Dim nIdx As Integer = 0
        Dim nController As Integer = 0
        Dim nHH As Integer = 0, nMM As Integer = 0, nSS As Integer = 0
        ' The separator put into the result is the current culture's currency decimal separator.
        Dim strDecimalSeparator As String = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator

        Try
            ' Dots become commas so both typed separators are handled the same way.
            strIn = strIn.Replace(".", ",")

            Select Case NumOccorrenze(strIn, ",")
                Case 0
                    ' With no separator, the length picks the split. Length 2 or 3 is hours only
                    ' ("120" becomes "120,00,00"), 4 is HHMM, 6 is HHMMSS; lengths 1 and 5 fail.
                    Select Case strIn.Length - 2
                        Case 0, 1
                            strOut = strIn & ",00,00"
                        Case 2
                            strOut = strIn.Substring(0, 2) & "," & strIn.Substring(2) & ",00"
                        Case 4
                            strOut = strIn.Substring(0, 2) & "," & strIn.Substring(2, 2) & "," & strIn.Substring(4)
                        Case Else
                            'caratteri inseriti nel formato: 0 decoratori: 0
                            'Error Msg
                            GoTo __Error
                    End Select

                Case 1
                    ' With one separator: length 5 is HH,MM, length 6 is HHH,MM, and length 7 is
                    ' HH,MMSS, which is kept as typed. The separator must sit at the position each
                    ' length expects.
                    Select Case strIn.Length - 5
                        Case 0
                            'caratteri inseriti nel formato: 5 decoratori: 1
                            If strIn.Substring(2, 1) <> "," Then GoTo __Error
                            strOut = strIn & ",00"
                        Case 1
                            'caratteri inseriti nel formato: 6 decoratori: 1
                            If strIn.Substring(3, 1) <> "," Then GoTo __Error
                            strOut = strIn & ",00"
                        Case 2
                            'caratteri inseriti nel formato: 7 decoratori: 1
                            If strIn.Substring(2, 1) <> "," Then GoTo __Error
                            strOut = strIn
                        Case Else
                            GoTo __Error
                    End Select
                Case 2
                    ' Two separators are accepted only as HH,MM,SS with the commas at positions 2
                    ' and 5.
                    Select Case strIn.Length
                        Case 8
                            If strIn.Substring(2, 1) <> "," Or strIn.Substring(5, 1) <> "," Then GoTo __Error
                            'caratteri inseriti nel formato: 8 decoratori: 2
                            strOut = strIn
                        Case Else
                            GoTo __Error
                    End Select
            End Select

            ' A non-comma at index 2 means three-digit hours. Hours have no upper limit, but
            ' minutes and seconds are checked below.
            If strOut.Substring(2, 1) <> "," Then
                nHH = NTSCInt(strOut.Substring(0, 3))
            Else
                If IsNumeric(strOut.Substring(0, 2)) Then
                    nHH = NTSCInt(strOut.Substring(0, 2))
                Else
                    GoTo __Error
                End If
            End If

            ' The minutes start at index 3 in "HH,MM..." and "HH,MMSS", and at index 4 in
            ' "HHH,MM,...".
            If strOut.Substring(3, 1) <> "," Then
                nMM = NTSCInt(strOut.Substring(3, 2))
            Else
                If IsNumeric(strOut.Substring(4, 2)) Then
                    nMM = NTSCInt(strOut.Substring(4, 2))
                Else
                    GoTo __Error
                End If
            End If

            ' Seconds are always the last two characters; in "08,3015" that is "15".
            If IsNumeric(Microsoft.VisualBasic.Right(strOut, 2)) Then
                nSS = NTSCInt(Microsoft.VisualBasic.Right(strOut, 2))
            Else
                GoTo __Error
            End If

            If nMM > 59 Or nMM < 0 Then GoTo __Error
            If nSS > 59 Or nSS < 0 Then GoTo __Error

            ' Rebuilds as hours, separator, minutes and seconds. For example "120,30,00" becomes
            ' "120,3000", and "08,30,15" becomes "08,3015".
            If strOut.Substring(2, 1) <> "," Then
                strOut = strOut.Substring(0, 3) & strDecimalSeparator & strOut.Substring(4, 2) & Microsoft.VisualBasic.Right(strOut, 2)
            Else
                strOut = strOut.Substring(0, 2) & strDecimalSeparator & strOut.Substring(3, 2) & Microsoft.VisualBasic.Right(strOut, 2)
            End If

            ' Trailing "00" seconds are dropped, so "08,3000" becomes "08,30".
            If Microsoft.VisualBasic.Right(strOut, 2) = "00" Then strOut = strOut.Substring(0, strOut.Length - 2)

            Return True
__Error:
            ' Reached only through GoTo; the field name is placed in the translated message
            ' between the "|" markers.
            oApp.MsgBoxErr(oApp.Tr(Me, 129181467185093785, "Attenzione!" & vbCrLf & "L'ora inserita nel campo '|" & strNomeCampo & "|' non è valida." & vbCrLf & _
                                  "Formati consentiti senza separatore: --> HH - HHMM - HHMMSS" & vbCrLf & _
                                  "Con separatore '.' oppure ',': --> HH,MM - HH.MM - HH,MMSS - HH.MMSS - HHH - HHH,MM - HHH.MM"))

            Return False
        Catch ex As Exception
            ' An unexpected exception is logged, and the function returns the default False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


#End Region

End Class
