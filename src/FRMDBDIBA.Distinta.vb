' Drives a form that opens, reopens, creates, saves and duplicates a bill of materials (distinta
' base) and shows it as a tree with bound grids. The entity object oCleDiba is the shared state:
' modal dialogs and this form write codes, filters and flags into it, and its methods read them
' back. Each open path follows the same order. First oCleDiba fills dsDiba. Then the DISTBAS table
' is bound and the root node is built with a "!"-prefixed key. Then cycles and movements are
' loaded, and the root is expanded. Entity events arrive as pipe-separated tokens and update the
' same object.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

    '----
    '----

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim b As Boolean
        Dim frmNote As FRMDBMSGB = Nothing
        Dim oPar As New CLE__PATB

        ' Nothing runs, including the base handler, unless this check returns True.
        If Not IsMyThrowRemoteEvent() Then
            Exit Sub
        End If

        ' The base handler runs before the tokens are parsed, so its work comes first.
        MyBase.GestisciEventiEntity(sender, e)

        Dim strErr As String, i As Integer

        i = 0

        Try
            ' A string shorter than 10 characters cannot hold even one tag, so it is ignored.
            If e.TipoEvento.Length < 10 Then
                Exit Sub
            End If
            ' Each token begins with a 10-character tag that includes the colon. A token shorter
            ' than that makes Substring throw, and the Catch then logs it and drops any tokens
            ' after it.
            Dim strEventi() As String = e.TipoEvento.Split("|"c)
            'Conterrà tanti eventi quanti sono quelli arrivati per un "oDb.GestisciEventiEntity(Me, ....)"
            For i = 0 To strEventi.Length - 1
                'Ogni valore sarà formato da "TIPOEVENTO:STRDATI"
                Select Case strEventi(i).Substring(0, 10) 'PRENDE I PRIMI 10 CARATTERI
                    Case "NUOVARIGA:"

                        ' Copies the current customer and order filter texts into the entity so a
                        ' new row can use them.
                        oCleDiba.stredFilCodClientiForm = Me.edFilCodClienti.Text
                        oCleDiba.stredFilCommForm = Me.edFilComm.Text

                    Case "ISCICLICO:"
                        ' Stores in the entity whether the pending child code would create a cycle
                        ' under the selected node.
                        oCleDiba.bIsCiclico = IsCiclico(SelNode, oCleDiba.strIsCiclicoMd_codfigli)

                    Case "ZOOMARTIC:"
                        'Chiamo lo zoom dalla stessa form che realmente prima lo chiamava
                        '------
                        NTSZOOM.strIn = ""
                        ' oPar is created once per call and reused for every ZOOMARTIC token.
                        oPar.nMagaz = 0
                        oPar.nListino = 0
                        ' The chosen article code comes back in NTSZOOM.strIn. That field was
                        ' cleared first, so an empty result means nothing was chosen.
                        NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPar)
                        oCleDiba.stredCodFi = NTSZOOM.strIn
                        '------

                    Case "NODOTREEV:"
                        Dim strKey As String
                        Dim strDescr As String

                        ' The key packs the selected node name, the child code, the row number and
                        ' the code again, with CR, LF and TAB as separators. For example, node
                        ' "!X", code "A1" and row 3 give "!X" CR "A1" LF "3" TAB "A1".
                        strKey = SelNode.Name & vbCr & oCleDiba.strCommMd_codfigli & vbLf & CStr(oCleDiba.dCommRiga) & vbTab & oCleDiba.strCommMd_codfigli
                        strDescr = oCleDiba.strCommMd_codfigli & " - " & oCleDiba.strCommAr_descr

                        ' The new node is inserted under the tree root, trDiba.Nodes(0), and not
                        ' under SelNode. The image choice depends on whether the child is a
                        ' semi-finished item.
                        b = InserisciDB(trDiba.Nodes(0), strKey, oCleDiba.strCommAr_descr, oCleDiba.IsSemiLavorato(oCleDiba.strCommMd_codfigli))

                    Case "NOTEARTIC:"
                        frmNote = CType(NTSNewFormModal("FRMDBMSGB"), FRMDBMSGB)
                        frmNote.Init(oMenu, Nothing, DittaCorrente, Nothing)
                        ' The note text is everything after the 10-character tag.
                        frmNote.edMess.Text = strEventi(i).Substring(10)
                        ' Hiding Cancel and Zoom leaves OK as the only button, so the dialog only
                        ' displays the note.
                        frmNote.cmdAnnulla.Visible = False
                        frmNote.cmdZoom.Visible = False
                        frmNote.Text = "NOTE ARTICOLO"
                        frmNote.cmdOk.Focus()
                        frmNote.ShowDialog()
                        ' The form is disposed right after ShowDialog returns, so each note gets
                        ' its own dialog instance.
                        frmNote.Dispose()
                End Select
            Next

        Catch ex As Exception
            ' Errors are logged and end the handler, and any remaining tokens are skipped.
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
            Return
        End Try

    End Sub


    ''' <summary>
    ''' The flag pair picks the path. bToolBar True with bSaltaModale False shows the code-choice
    ''' dialog and resets the filters. bToolBar True with bSaltaModale True skips both branches and
    ''' keeps the current oCleDiba.strDibaCoddb without calling Ritorna. bToolBar False takes the
    ''' code from the edit fields. The function returns True only when the whole load completes.
    ''' </summary>
    Public Overridable Function Apri(ByVal bToolBar As Boolean, ByVal bSaltaModale As Boolean) As Boolean

        Dim frmCodice As FRMDBCODB = Nothing

        Dim TreeNode As System.Windows.Forms.TreeNode
        Dim oCLE__CLDP As New CLE__CLDP
        Dim b As Boolean
        Dim NodeName As String
        Dim TreeView_rootStr As String

        TreeView_rootStr = ""
        NodeName = ""
        '--------


        Try

            ' The dialog is created on every path, even when it is not shown, so that Finally can
            ' dispose it.
            frmCodice = CType(NTSNewFormModal("FRMDBCODB"), FRMDBCODB)
            If bToolBar Then
                If Not bSaltaModale Then

                    ' Ritorna runs before the dialog so the previous tree and data are cleared
                    ' before another code is chosen.
                    Ritorna()

                    oCleDiba.strDibaCoddb = ""
                    ' bDibaOpen tells the shared dialog it is opening an existing bill, not
                    ' creating one.
                    oCleDiba.bDibaOpen = True
                    frmCodice.Init(oMenu, oCLE__CLDP, DittaCorrente, Nothing)
                    frmCodice.InitEntity(oCleDiba)
                    frmCodice.ShowDialog()
                    oCleDiba.bDibaGruppo = False
                    edFilCodArtPad.Text = oCleDiba.strFilCodArtPad
                    If oCleDiba.strDibaCoddb = "" Then
                        ' An empty code means the dialog was cancelled. Exit Try skips the load,
                        ' Finally disposes the dialog, and the function returns False.
                        Exit Try
                    End If

                    ' The filters are reset only after a code was chosen: today's date and "0" for
                    ' customer, order and lot.
                    edFilDataValid.Text = Now.ToShortDateString
                    edFilCodClienti.Text = "0"
                    edFilComm.Text = "0"
                    edFilLotto.Text = "0"
                End If
            Else
                oCleDiba.strFilCodArtPad = edFilCodArtPad.Text.Trim
                oCleDiba.strDibaCoddb = edDb_coddb.Text.Trim
                Ritorna()
            End If
            oCleDiba.strCodiceRoot = oCleDiba.strDibaCoddb.Trim
            TreeView_rootStr = ""
            ' The first opened code is recorded separately from the root code.
            oCleDiba.strFirstDibaCoddb = oCleDiba.strDibaCoddb
            ' oCleDiba.Apri fills dsDiba and sets NodeName and TreeView_rootStr, which are used
            ' below to build the root node.
            If Not oCleDiba.Apri(DittaCorrente, edFilCodArtPad.Text, NodeName, TreeView_rootStr, Me.lbXx_Descr.Text, dsDiba) Then
                Return False
            End If

            TreeView_rootStr = TreeView_rootStr.Trim()

            'collego dataset-datasourceMd a datacontrolMd
            dcDiba.DataSource = dsDiba.Tables("DISTBAS")
            ' Binding happens after positioning on the last row. ResetBindings then refreshes the
            ' grid columns against the new source.
            dcDiba.MoveLast()
            Bindcontrols()
            'risincronizzo il datasource delle colonne grid con DtPar.datasource
            dcDiba.ResetBindings(False)
            Stato(1)

            SetDecod()

            'PER IL TREE
            NodeName += Me.lbXx_Descr.Text 'aggiungo la descrizione nel nodo root
            TreeNode = New System.Windows.Forms.TreeNode
            ' The "!" prefix marks the node as the root. Its key comes from TreeView_rootStr.
            TreeNode.Name = "!" & TreeView_rootStr
            TreeNode.Text = NodeName

            TreeNode.ImageIndex = 1
            TreeNode.SelectedImageIndex = 2

            trDiba.Nodes.Add(TreeNode)
            trDiba.SelectedNode = TreeNode
            Me.SelNode = TreeNode
            ' SelNode and ExpNode both start at the root, so the cycle and movement loaders read
            ' it as the current node.
            ExpNode = TreeNode

            CicliApri()
            Me.MovdisApri()

            'ESPANDO LA ROOT
            b = EspandiRamo(TreeNode, 0)
            Me.edDb_coddb.Enabled = False
            Me.edDb_fascialiv.Focus()
            ' bFirstTime is True only while the root's Expand call runs, so code that reads it can
            ' recognise this first expansion.
            oCleDiba.bFirstTime = True
            SelNode.Expand()
            oCleDiba.bFirstTime = False

            'cambio l'immagine di chiuso in quella aperta
            trDiba.Nodes(0).ImageIndex = 1
            trDiba.Nodes(0).SelectedImageIndex = 2

            grvMovdis.Focus()
            ' Calling the focused-row handler directly loads the detail for the row already
            ' focused after the grid gets focus.
            grvMovdis_NTSFocusedRowChanged(Me, Nothing)

            If IsNumeric(edFilComm.Text) Then
                ' The order filter is stored only when the text is numeric, so a non-numeric entry
                ' keeps the previous value.
                oCleDiba.nFiltroCommessa = NTSCInt(edFilComm.Text)
            End If

            Apri = True

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmCodice Is Nothing Then
                frmCodice.Dispose()
            End If
            frmCodice = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reloads the bill named by oCleDiba.strDibaCoddb without showing any dialog. It follows the
    ''' same binding and tree steps as Apri but builds the root key itself.
    ''' </summary>
    Public Overridable Function Riapri() As Boolean
        Dim frmCodice As FRMDBCODB = Nothing

        Dim TreeNode As System.Windows.Forms.TreeNode
        Dim oCLE__CLDP As New CLE__CLDP
        Dim b As Boolean

        '--------
        Dim NodeName As String
        Dim TreeView_rootStr As String


        NodeName = ""
        TreeView_rootStr = ""
        '--------


        Try

            frmCodice = CType(NTSNewFormModal("FRMDBCODB"), FRMDBCODB)

            Ritorna()

            ' The root code and parent filter come from the current entity and field values.
            ' Duplica sets them just before calling this method.
            oCleDiba.strCodiceRoot = oCleDiba.strDibaCoddb
            oCleDiba.strFilCodArtPad = edFilCodArtPad.Text

            If Not oCleDiba.Apri(DittaCorrente, edFilCodArtPad.Text, NodeName, TreeView_rootStr, Me.lbXx_Descr.Text, dsDiba) Then
                Return False
            End If

            'collego dataset-datasourceMd a datacontrolMd
            dcDiba.DataSource = dsDiba.Tables("DISTBAS")
            dcDiba.MoveLast()
            Bindcontrols()
            'risincronizzo il datasource delle colonne grid con DtPar.datasource
            dcDiba.ResetBindings(False)
            Stato(1)

            SetDecod()

            'PER IL TREE
            NodeName += Me.lbXx_Descr.Text 'aggiungo la descrizione nel nodo root

            ' The key is the first DISTBAS row's db_coddb, then LF and TAB, then the parent filter
            ' in upper case, or the bill code when the filter is empty. For example, "A100" with
            ' filter "b200" gives "A100" LF TAB "B200".
            TreeView_rootStr = NTSCStr(dsDiba.Tables("DISTBAS").Rows(0).Item("db_coddb")) & vbLf & vbTab

            If Len(edFilCodArtPad.Text) = 0 Then
                TreeView_rootStr &= oCleDiba.strDibaCoddb
            Else
                TreeView_rootStr &= UCase(edFilCodArtPad.Text)
            End If

            TreeNode = New System.Windows.Forms.TreeNode
            TreeNode.Name = "!" & TreeView_rootStr
            TreeNode.Text = NodeName

            TreeNode.ImageIndex = 1
            TreeNode.SelectedImageIndex = 2

            trDiba.Nodes.Add(TreeNode)
            trDiba.SelectedNode = TreeNode
            Me.SelNode = TreeNode
            ExpNode = TreeNode

            CicliApri()
            Me.MovdisApri()

            'ESPANDO LA ROOT
            b = EspandiRamo(TreeNode, 0)
            Me.edDb_coddb.Enabled = False
            Me.edDb_fascialiv.Focus()
            oCleDiba.bFirstTime = True
            SelNode.Expand()
            oCleDiba.bFirstTime = False

            'cambio l'immagine di chiuso in quella aperta
            trDiba.Nodes(0).ImageIndex = 1
            trDiba.Nodes(0).SelectedImageIndex = 2

            ' Unlike Apri, this method does not focus the movements grid or run its row-changed
            ' handler.
            If IsNumeric(edFilComm.Text) Then
                oCleDiba.nFiltroCommessa = NTSCInt(edFilComm.Text)
            End If

            Riapri = True

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmCodice Is Nothing Then frmCodice.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Walks up from oNode and appends each ancestor's Name followed by "§" to the strCatena field.
    ''' For a node C under B under root R, after Nuovo sets strCatena to "C§", the walk gives
    ''' "C§B§R§". The root itself stops the recursion.
    ''' </summary>
    Public Overridable Sub TrovaPadre(ByRef oNode As System.Windows.Forms.TreeNode)
        Try
            ' Controllo presenza del nodo root
            If oNode.Parent Is Nothing Then 'SALTO IL PRIMO
                Exit Sub
            End If
            'Recupero i nodi padre
            If Not oNode.Parent Is Nothing Then
                strCatena = strCatena & oNode.Parent.Name & "§"
                TrovaPadre(oNode.Parent)
            End If
        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When the tree panel is visible, the selected leaf becomes the parent of a new sub-bill, and
    ''' the tree is rebuilt with that bill. Otherwise a new bill is created from strCodart or from
    ''' the code dialog. Early exits on the first path still return True. False comes from the
    ''' second path when no code is chosen, when NuovoStato0 fails, or when an exception occurs.
    ''' </summary>
    Public Overridable Function Nuovo(ByVal strCodart As String) As Boolean
        '-----------------------
        Dim TreeNode As System.Windows.Forms.TreeNode

        Dim NodeName As String
        Dim TreeView_rootStr As String

        Dim frmCodice As FRMDBCODB = Nothing
        Dim oCLE__CLDP As New CLE__CLDP
        Dim dtTemp As New DataTable
        NodeName = ""
        '-----------------------
        Try
            frmCodice = CType(NTSNewFormModal("FRMDBCODB"), FRMDBCODB)

            If pnDiba.Visible = True Then
                ''Imposta il nodo correntemente selezionato come padre e apre la distinta ad esso legata

                If IsNothing(trDiba.SelectedNode) Then
                    Return True
                End If
                ' Only a leaf node (image 0) can receive a new bill.
                If Not trDiba.SelectedNode.ImageIndex = 0 Then
                    Return True 'se l immagine del padre è <> da foglia vuoldire che non è un semilavorato
                End If

                ' Pending changes must be saved first. If saving fails or is declined, the method
                ' stops without rebuilding the tree.
                If Not Salva() Then
                    Return True
                End If

                ' The article code is taken from part 1 of the first key segment of the selected
                ' node's name.
                If Not oCleDiba.ControllaArticolo(oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(SelNode.Name, 0, True), 1)) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129180385942208715, "Attenzione!" & vbCrLf & _
                                                                 "Non è possibile inserire una nuova distinta su un articolo a variante." & vbCrLf & _
                                                                 "E' possibile inserirla sul codice root solo se l'articolo padre è un articolo fittizio."))
                    Return True
                End If

                ' The selected leaf must first be turned into a branch. If that fails, nothing
                ' else changes.
                If Not oCleDiba.DaFogliaARamo(oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(SelNode.Name, 0, True), 1)) Then
                    Return True
                End If

                ' strCatena starts with the selected node's own name. TrovaPadre then adds its
                ' ancestors so the path can be found again after the tree is cleared.
                strCatena = trDiba.SelectedNode.Name & "§"

                If Not trDiba.SelectedNode.Parent Is Nothing Then
                    ' Ricostruisco l'albero completo dei discendenti dal nodo selezionato
                    TrovaPadre(trDiba.SelectedNode)
                End If

                'svuoto il treeview
                trDiba.Nodes.Clear()

                dcDiba.ResetBindings(False)


                ' With the parent filter on, the filter code replaces the bill code, so the
                ' reopened root is the filtered parent.
                If oCleDiba.bUsaFiltroPadre Then
                    oCleDiba.strFilCodArtPad = edFilCodArtPad.Text.Trim
                    edDb_coddb.Text = edFilCodArtPad.Text.Trim
                End If
                oCleDiba.strDibaCoddb = edDb_coddb.Text.Trim

                ' Apri(False, True) reloads from the edit fields without a dialog. Trova then
                ' works on the rebuilt tree.
                Apri(False, True)
                Trova()
                grvMovdis.Focus()

            Else
                ''Creazione Nuova Distinta Base
                Ritorna()
                oCleDiba.strDibaCoddb = ""
                oCleDiba.bDibaOpen = False

                'Va in zoom se l'utente non ha già chiamato da fuori distinta oppure ha chiamato senza scegliere l'articolo
                If Not strCodart = "" Then
                    oCleDiba.strDibaCoddb = strCodart
                    oCleDiba.strFilCodArtPad = ""
                Else
                    frmCodice.Init(oMenu, oCLE__CLDP, DittaCorrente, Nothing)
                    frmCodice.InitEntity(oCleDiba)
                    frmCodice.ShowDialog()
                End If

                oCleDiba.bDibaGruppo = False
                edFilCodArtPad.Text = oCleDiba.strFilCodArtPad
                ' An empty code means nothing was chosen, so nothing is created.
                If oCleDiba.strDibaCoddb = "" Then
                    Return False
                End If

                edDb_coddb.Text = oCleDiba.strDibaCoddb

                'Setta il flag referente al gruppo
                If oCleDiba.bDibaGruppo Then
                    ckDb_gruppo.Checked = True
                Else : ckDb_gruppo.Checked = False
                End If

                ' NuovoStato0 prepares dsDiba for the new bill. Binding only happens after it
                ' succeeds.
                If Not oCleDiba.NuovoStato0(dsDiba, edFilCodArtPad.Text) Then
                    Return False
                End If

                'collego dataset-datasourceMd a datacontrolMd
                dcDiba.DataSource = dsDiba.Tables("DISTBAS")
                dcDiba.MoveLast()
                Bindcontrols()
                'risincronizzo il datasource delle colonne grid con DtPar.datasource
                dcDiba.ResetBindings(False)

                If Len(NTSCStr(Me.edDb_coddb.Text)) > 0 Then
                    ' Prendo il valore dell'articolo
                    oCleDiba.GetDescrArtico(NTSCStr(Me.edDb_coddb.Text), NodeName, dtTemp)
                    Me.lbXx_Descr.Text = NodeName
                End If

                Dim strTestoNodo As String
                strTestoNodo = oCleDiba.strDibaCoddb & " - " & Me.lbXx_Descr.Text
                ' A new root's key repeats the code on both sides of LF and TAB. For example, "A1"
                ' gives "!A1" LF TAB "A1".
                TreeView_rootStr = oCleDiba.strDibaCoddb & vbLf & vbTab
                TreeView_rootStr &= oCleDiba.strDibaCoddb
                TreeNode = New System.Windows.Forms.TreeNode
                TreeNode.Name = "!" & TreeView_rootStr
                TreeNode.Text = strTestoNodo

                TreeNode.ImageIndex = 1
                TreeNode.SelectedImageIndex = 2

                trDiba.Nodes.Add(TreeNode)
                trDiba.SelectedNode = TreeNode
                ExpNode = TreeNode
                SelNode = TreeNode
                CicliApri()
                MovdisApri()

                Stato(1)

                edDb_coddb.Text = oCleDiba.strDibaCoddb

                'Setta il flag referente al gruppo
                If oCleDiba.bDibaGruppo Then
                    ckDb_gruppo.Checked = True
                Else : ckDb_gruppo.Checked = False
                End If

                ' The description is fetched again after the grids load and the state changes.
                If Len(NTSCStr(Me.edDb_coddb.Text)) > 0 Then
                    ' Prendo il valore dell'articolo
                    oCleDiba.GetDescrArtico(NTSCStr(Me.edDb_coddb.Text), NodeName, dtTemp)
                    Me.lbXx_Descr.Text = NodeName
                End If

                ' The bill code is locked once the root exists, so the key and the record stay
                ' consistent.
                edDb_coddb.Enabled = False 'rendo non modificabile il codice db
                Me.edDb_fascialiv.Focus()
                oCleDiba.strCodiceRoot = oCleDiba.strDibaCoddb
            End If


            If IsNumeric(edFilComm.Text) Then
                oCleDiba.nFiltroCommessa = NTSCInt(edFilComm.Text)
            End If
            Return True
        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmCodice Is Nothing Then
                frmCodice.Dispose()
            End If
            frmCodice = Nothing
            ' The temporary description table is cleared and disposed on every exit path.
            dtTemp.Clear()
            dtTemp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves the focused grid first, then the header after confirmation. The result is True when
    ''' the header has no changes or is saved. It is False on a failed check, a declined prompt or a
    ''' failed save, and also after an exception, through the function's default value.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim nRes As Windows.Forms.DialogResult

        Dim strKey As String = ""
        Try
            ' Validating the last edited control first commits any pending edit so it is counted
            ' as a change.
            ValidaLastControl()

            ' Only the grid that has focus is saved. A pending edit in the other grid is not saved
            ' here.
            If grvMovdis.Focused Then
                If Not MovdisSalva() Then
                    Return False
                End If
            Else
                If grvCicli.Focused Then
                    If Not CicliSalva() Then
                        Return False
                    End If
                End If
            End If

            If oCleDiba.RecordIsChanged Then
                'Esegue controlli prima di salvare 
                'la distinta base
                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If

                '"Confermi il salvataggio della distinta base?"
                nRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128783850450328182, "Confermi il salvataggio della distinta base?"))
                If nRes = Windows.Forms.DialogResult.Cancel Then
                    Return False
                ElseIf nRes = Windows.Forms.DialogResult.No Then
                    Return False
                ElseIf nRes = Windows.Forms.DialogResult.Yes Then
                    ' The selected node's name goes to the entity save. strKey is passed empty and
                    ' can be filled by that call.
                    If Not oCleDiba.Salva(False, SelNode.Name, strKey) Then
                        Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Copies the current bill to an article chosen in the duplicate dialog, then reopens according
    ''' to a setting. If no bill is shown, the open dialog appears first. A bill that is new and
    ''' unsaved cannot be duplicated.
    ''' </summary>
    Public Overridable Function Duplica() As Boolean
        Dim frmDuplica As FRMDBDUDB = Nothing
        Dim oCLE__CLDP As New CLE__CLDP

        Dim dtPar As New DataTable

        Dim strgesfasioriginale As String 'gesfasi padre
        Dim strgesfasiduplicato As String 'gesfasi padre

        Try

            strgesfasioriginale = ""
            strgesfasiduplicato = ""
            frmDuplica = CType(NTSNewFormModal("FRMDBDUDB"), FRMDBDUDB)
            If Not trDiba.Visible Then
                ' Apri(True, False) shows the code-choice dialog. An empty code means the user
                ' cancelled it.
                Apri(True, False)
                If oCleDiba.strDibaCoddb = "" Then
                    Return False
                End If
            Else
                If dsDiba.Tables("DISTBAS").Rows(0).RowState = DataRowState.Added Then
                    Return False
                End If

                ' When the tree has focus and the selected item is a raw material, the message
                ' only informs the user. Duplication then continues with the bill that contains
                ' that item.
                If trDiba.Focused Then
                    'richiesta conferma duplicazione dell'intero ramo 
                    'nel caso di creazione di una distinta associata ad un semilavorato
                    If Not oCleDiba.IsSemiLavorato(oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(trDiba.SelectedNode.Name, 0, True), 1)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128795159078882119, "E' stata selezionata una materia prima." & vbCrLf & _
                                                                       "Pertanto verrà duplicata la distinta base relativa" & vbCrLf & _
                                                                       "al semilavorato di cui è componente."))
                    End If
                End If

            End If

            ' dtPar is reused by both ValCodiceDb lookups, and Rows(0) is read after each one to
            ' get that article's phase flag.
            If oMenu.ValCodiceDb(oCleDiba.strDibaCoddb, DittaCorrente, "ARTICO", "S", "", dtPar, "", "", "") Then
                strgesfasioriginale = NTSCStr(dtPar.Rows(0).Item("ar_gesfasi"))
            End If

            ' This check is repeated after the first branch because Apri may have just loaded the
            ' data.
            If dsDiba.Tables("DISTBAS").Rows(0).RowState = DataRowState.Added Then
                Return False
            End If

            'INIZIALIZZO LE VARIABILI CHE CONTERRONO LE INFO GETFASI DELL'ARTICOLO
            oCleDiba.strDudbCodart = ""
            frmDuplica.Init(oMenu, oCLE__CLDP, DittaCorrente, Nothing)
            frmDuplica.Text = frmDuplica.Text & " : '" & edDb_coddb.Text & "'"
            frmDuplica.InitEntity(oCleDiba)
            frmDuplica.ShowDialog()

            If oCleDiba.strDudbCodart = "" Then
                Return False
            End If


            If oMenu.ValCodiceDb(oCleDiba.strDudbCodart, DittaCorrente, "ARTICO", "S", "", dtPar, "", "", "") Then
                strgesfasiduplicato = NTSCStr(dtPar.Rows(0).Item("ar_gesfasi"))
            End If

            'duplico i dati
            If Not oCleDiba.Duplica(edDb_coddb.Text, edFilDataValid.Text) Then
                Return False
            End If

            ' The warning appears only when the source article is not phase-managed ("N") and the
            ' target is ("S").
            If strgesfasioriginale = "N" And strgesfasiduplicato = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129524513834202261, "Si sta duplicando una distinta base di un articolo non a fasi con uno a fasi; ricordasi di compilare sulla nuova distinta generata la colonna 'Fase iniziale' altrimenti i figli non saranno considerati."))
            End If

            ' The reopen setting defaults to "Mai" and is compared in upper case. "MAI" never
            ' reopens. "SEMPRE" always reopens on the copy. "SOLO PADRE" reopens only when the
            ' duplicated bill is the tree root.
            oCleDiba.strRiapri = UCase(oMenu.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "ApriDistintaDuplicata", "Mai", " ", "Mai"))
            ' The filters are reset for any setting other than MAI, even when "SOLO PADRE" does
            ' not end up reopening.
            If Not oCleDiba.strRiapri = "MAI" Then
                edFilDataValid.Text = Now.ToShortDateString
                edFilCodClienti.Text = "0"
                edFilComm.Text = "0"
                edFilLotto.Text = "0"
            End If

            If oCleDiba.strRiapri = "SEMPRE" Then
                oCleDiba.strDibaCoddb = oCleDiba.strDudbCodart
                edFilCodArtPad.Text = oCleDiba.strDudbCodart
                Riapri()
            Else
                ' Part 3 of the root key's first segment is upper-cased and then compared with the
                ' bill code field as it is.
                If oCleDiba.strRiapri = "SOLO PADRE" And UCase(oCleDiba.EstraiDaNome(oCleDiba.EstraiDaKey(trDiba.Nodes(0).Name, 0, True), 3)) = edDb_coddb.Text Then
                    oCleDiba.strDibaCoddb = oCleDiba.strDudbCodart
                    edFilCodArtPad.Text = oCleDiba.strDudbCodart
                    Riapri()
                End If
            End If

            Return True

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            'senza questo comando i vari evento di changed rimangono appesi
            If Not frmDuplica Is Nothing Then
                ' Disposing the dialog releases its changed-event handlers, which otherwise stay
                ' attached.
                frmDuplica.Dispose()
            End If
            frmDuplica = Nothing

        End Try

    End Function

End Class
