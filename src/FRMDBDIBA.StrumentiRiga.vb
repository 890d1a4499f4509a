' Toolbar handlers for the row tools of the FRMDBDIBA child form, acting on the focused row of the
' grvMovdis grid or the grvCicli grid. Most handlers first call Salva and stop when it returns
' False, then read the focused row and hand off either to form methods or to another child program
' opened through oMenu.RunChild. Every handler routes exceptions to GestError with the
' application's error info and log file instead of letting them propagate. Copying and pasting
' pairings share state through form fields: tlbCopiaAbbinamenti_ItemClick stores the source code,
' row, scale codes and the bAbbinamentiTaglie/bAbbinamentiColori presence flags, and
' tlbIncollaAbbinamenti_ItemClick reads them as its source, so copy must run before paste.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLS__LOG

Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

#Region " Dichiarazioni "

#End Region

    ''' <summary>
    ''' Unlike the other handlers this one does not call Salva first; if neither grid has focus the
    ''' Select matches nothing and no row is inserted.
    ''' </summary>
    Public Overridable Sub tlbRecordInserisci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordInserisci.ItemClick
        Try
            Select Case True
                Case grvMovdis.Focused
                    ' A focused materials grid with no current row exits silently; otherwise the
                    ' focused row's md_codfigli value is passed to RigheInserisci, while the
                    ' phases grid passes an empty string.
                    If grvMovdis.NTSGetCurrentDataRow Is Nothing Then Exit Sub
                    Call RigheInserisci(NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_codfigli")))
                Case grvCicli.Focused
                    Call RigheInserisci("")
            End Select

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbOle_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOle.ItemClick
        Dim strParForm As String = ""

        Try
            ' The record must save successfully before the associated objects program is opened on
            ' it.
            If Not Salva() Then Exit Sub

            ' The parameter string for BS__AOLE is built from fixed §-separated fields with the
            ' code from edDb_coddb appended last.
            strParForm = "APRI§D§0§" & edDb_coddb.Text

            oMenu.RunChild("BS__AOLE", "CLS__AOLE", oApp.Tr(Me, 128781274397110799, "Oggetti associati"), DittaCorrente, "", "", Nothing, strParForm, True, True)


        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The record is saved first, then empty rows are inserted for the md_codfigli of the focused
    ''' materials row; nothing happens when there is no current row.
    ''' </summary>
    Public Overridable Sub tlbNuovaRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovaRiga.ItemClick

        Try
            If Not Salva() Then Exit Sub
            If grvMovdis.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            Call RigheVuoteInserisci(NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_codfigli")))


        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Saves first so InserisciDaCommessa starts from stored data; a failed save aborts the
    ''' duplication.
    ''' </summary>
    Public Overridable Sub tlbDuplicaDaCommessa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplicaDaCommessa.ItemClick

        Try
            If Not Salva() Then Exit Sub

            InserisciDaCommessa()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Same save-then-act pattern as the other toolbar commands, delegating to
    ''' InserisciRigheDaDistinta.
    ''' </summary>
    Public Overridable Sub tlbInserisciRigheDaDistinta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInserisciRigheDaDistinta.ItemClick

        Try
            If Not Salva() Then Exit Sub

            InserisciRigheDaDistinta()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Saves, then delegates to RecordImportaFasi; no row or grid checks are made here.
    ''' </summary>
    Public Overridable Sub tlbImportaFasiLavDaFasiArt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImportaFasiLavDaFasiArt.ItemClick
        Try
            If Not Salva() Then Exit Sub

            RecordImportaFasi()

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Saves, then delegates to RecordChipers.
    ''' </summary>
    Public Overridable Sub tlbRecordChipers_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordChipers.ItemClick
        Try
            If Not Salva() Then Exit Sub


            RecordChipers()


        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' The initial value of oCleDiba.bControllaAbbinamenti is kept in bAbbinamenti and written back
    ''' in Finally, so turning the check off lasts only for this click, even after an early exit or
    ''' an exception.
    ''' </summary>
    Public Overridable Sub tlbAbbinamentoColori_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAbbinamentoColori.ItemClick
        Dim bAbbinamenti As Boolean

        Try
            bAbbinamenti = oCleDiba.bControllaAbbinamenti

            If Not pnDiba.Visible Then Exit Sub
            If grvMovdis.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            If bAbbinamenti Then
                ' Commits any pending editor value, so RowState reflects the last edit before it
                ' is tested.
                ValidaLastControl()
                ' Only a row that is new or changed has the pairing check turned off before Salva;
                ' an unchanged row saves with the check still active.
                If grvMovdis.NTSGetCurrentDataRow.RowState = DataRowState.Added _
                Or grvMovdis.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then
                    oCleDiba.bControllaAbbinamenti = False

                End If
            End If

            If Not Salva() Then Exit Sub

            ' Only link types D, E, C and G open the pairing editor; any other md_tctipo value
            ' ends the click without a message.
            If NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_tctipo")) = "D" _
            Or NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_tctipo")) = "E" _
            Or NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_tctipo")) = "C" _
            Or NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_tctipo")) = "G" _
            Then
                ' The save handler is called directly with a Nothing event argument, so that
                ' handler must not depend on e.
                tlbRecordSalva_ItemClick(Me, Nothing)

                Call AbbinamentoColori()

            End If

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            oCleDiba.bControllaAbbinamenti = bAbbinamenti
        End Try
    End Sub

    ''' <summary>
    ''' Records the focused materials row as the copy source for a later paste; nothing is copied
    ''' here, only form fields are set.
    ''' </summary>
    Public Overridable Sub tlbCopiaAbbinamenti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCopiaAbbinamenti.ItemClick
        Dim ds As New DataSet

        Try
            If Not Salva() Then Exit Sub

            If Not pnDiba.Visible Then Exit Sub
            If grvMovdis.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' These form fields are read by tlbIncollaAbbinamenti_ItemClick: md_coddb and md_riga
            ' identify the source, and the two scale codes are compared against the destination
            ' there.
            strCodPadre = NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_coddb"))
            dRigaFiglio = NTSCDec(grvMovdis.NTSGetCurrentDataRow.Item("md_riga"))
            nScalaTagliaPadre = NTSCInt(grvMovdis.NTSGetCurrentDataRow.Item("md_tccodtap"))
            nScalaTagliaFiglio = NTSCInt(grvMovdis.NTSGetCurrentDataRow.Item("md_tccodtaf"))

            ' If LeggiAbbinamenti reports failure the click ends, leaving the presence flags with
            ' the values they already had.
            If Not oCleDiba.LeggiAbbinamenti(strCodPadre, dRigaFiglio, ds) Then
                Exit Sub
            End If

            ' Rows in MOVDISTT set bAbbinamentiTaglie and rows in MOVDISTC set bAbbinamentiColori;
            ' the paste handler copies only the kinds flagged here.
            If ds.Tables("MOVDISTT").Rows.Count = 0 Then
                bAbbinamentiTaglie = False
            Else
                bAbbinamentiTaglie = True
            End If

            If ds.Tables("MOVDISTC").Rows.Count = 0 Then
                bAbbinamentiColori = False
            Else
                bAbbinamentiColori = True
            End If

            ' With both tables empty the user is told there is nothing to copy, and both flags
            ' stay False, so a later paste copies nothing.
            If Not bAbbinamentiTaglie And Not bAbbinamentiColori Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128795159078882121, _
                "Nessun abbinamento da copiare." & vbCrLf & _
                "Impossibile procedere."))
                Exit Sub

            End If

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Pastes the pairings stored by the copy handler onto the focused materials row. The local
    ''' strCodPadre hides the form field, so strCodPadre is the destination here and Me.strCodPadre
    ''' is the copied source.
    ''' </summary>
    Public Overridable Sub tlbIncollaAbbinamenti_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIncollaAbbinamenti.ItemClick
        Dim bAbbinamentiTaglieSuOrigine As Boolean                   'Flag su quale tipo di abbinamento e' possibile fare per ORIGINE
        Dim bAbbinamentiColoriSuOrigine As Boolean
        Dim bAbbinamentiTaglieSuDestinazione As Boolean              'Flag su quale tipo di abbinamento e' possibile fare per DESTINAZIONE
        Dim bAbbinamentiColoriSuDestinazione As Boolean
        Dim bCopiaAbbinamentiTaglie As Boolean                       'Flag se copiare o meno abbinamenti taglie
        Dim bCopiaAbbinamentiColori As Boolean                       'Flag se copiare o meno abbinamenti colori
        Dim dsAbbinamenti As New DataSet
        Dim nScalaPadre As Integer                                   'Scala taglie DI DESTINAZIONE
        Dim nScalaFiglio As Integer
        Dim strCodPadre As String                                    'Articolo DI DESTINAZIONE
        Dim strCodFiglio As String
        Dim dRigaPadre As Decimal
        Dim strMessaggiTaglie As String = ""
        Dim strMessaggiColori As String = ""
        Dim strMess As String = ""
        Dim strTipoLegame As String
        Dim strTimbro As String = ""
        Dim strNoth As String = ""

        Try
            If Not Salva() Then Exit Sub

            If Not pnDiba.Visible Then Exit Sub
            If grvMovdis.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            '-- Inizializzo i flag di abbinamento su origine
            bAbbinamentiColoriSuOrigine = False
            bAbbinamentiTaglieSuOrigine = False

            ' Every destination value comes from the focused row; the source values are the fields
            ' set by the copy handler.
            strCodPadre = NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_coddb"))
            strCodFiglio = NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_codfigli"))

            dRigaPadre = NTSCDec(grvMovdis.NTSGetCurrentDataRow.Item("md_riga"))
            strTipoLegame = NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_tctipo"))
            nScalaPadre = NTSCInt(grvMovdis.NTSGetCurrentDataRow.Item("md_tccodtap"))
            nScalaFiglio = NTSCInt(grvMovdis.NTSGetCurrentDataRow.Item("md_tccodtaf"))


            ' The destination link type decides which kinds it accepts: D and E allow colori, C
            ' allows taglie, G allows both, and any other type allows neither.
            Select Case strTipoLegame
                Case "D", "E"
                    bAbbinamentiColoriSuOrigine = True
                Case "C"
                    bAbbinamentiTaglieSuOrigine = True
                Case "G"
                    bAbbinamentiColoriSuOrigine = True
                    bAbbinamentiTaglieSuOrigine = True

            End Select

            ' A destination whose type allows neither kind is rejected before anything is read.
            If Not bAbbinamentiTaglieSuOrigine And Not bAbbinamentiColoriSuOrigine Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128795159078882122, _
                "Tipo di legame che non permette di copiare abbinamenti." & vbCrLf & _
                "Impossibile procedere."))
                Exit Sub
            End If

            '-- forzo la disabilitazione delle due opzioni che non posso bypassare
            If Not bAbbinamentiTaglie And bAbbinamentiColori Then
                If Not bAbbinamentiColoriSuOrigine Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128795159078882123, _
                    "Tipo di legame che non permette di copiare abbinamenti colori." & vbCrLf & _
                    "Impossibile procedere."))
                    Exit Sub
                End If
            End If

            If bAbbinamentiTaglie And Not bAbbinamentiColori Then
                If Not bAbbinamentiTaglieSuOrigine Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128795159078882124, _
                    "Tipo di legame che non permette di copiare abbinamenti taglie." & vbCrLf & _
                    "Impossibile procedere."))
                    Exit Sub
                End If
            End If

            ' When the source has both kinds but the destination accepts only one, the user is
            ' informed and the paste continues with that one. For example, a type D destination
            ' copies colori only.
            If bAbbinamentiTaglie And bAbbinamentiColori Then
                If Not bAbbinamentiTaglieSuOrigine And bAbbinamentiColoriSuOrigine Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882125, _
                    "Tipo di legame che non permette di copiare abbinamenti taglie." & vbCrLf & _
                    "Verranno copiati solo gli abbinamenti colore."))
                End If

                If bAbbinamentiTaglieSuOrigine And Not bAbbinamentiColoriSuOrigine Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882126, _
                    "Tipo di legame che non permette di copiare abbinamenti colori." & vbCrLf & _
                    "Verranno copiati solo gli abbinamenti taglie."))
                End If
            End If


            '-- INIZIO GESTIONE ABBINAMENTI TAGLIE --
            bCopiaAbbinamentiTaglie = False
            bCopiaAbbinamentiColori = False

            ' A kind is copied only when the source has it and the destination type accepts it;
            ' the checks below can still turn either flag off.
            If bAbbinamentiTaglie And bAbbinamentiTaglieSuOrigine Then
                bCopiaAbbinamentiTaglie = True
            End If

            If bAbbinamentiColori And bAbbinamentiColoriSuOrigine Then
                bCopiaAbbinamentiColori = True
            End If

            '-- Verifico se i codici di scala taglia collimano
            If bCopiaAbbinamentiTaglie Then

                ' With a nonzero child scale on the destination, both parent and child scales must
                ' match the copied ones; with a zero child scale only the parent scale is
                ' compared. For example, source 3/5 and destination 3/0 pass, while destination
                ' 3/4 is refused.
                If nScalaFiglio <> 0 Then

                    '-- Verifico se i codici di scala taglia collimano
                    If nScalaTagliaPadre <> nScalaPadre Or nScalaTagliaFiglio <> nScalaFiglio Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882127, _
                        "Le scale taglie di origine e di destinazione non coincidono." & vbCrLf & _
                        "Impossibile procedere alla copia degli abbinamenti taglie."))
                        bCopiaAbbinamentiTaglie = False

                    Else
                        '-- controllo che non ci sia gia' qualche abbinamento
                        If Not oCleDiba.LeggiAbbinamenti(strCodPadre, dRigaPadre, dsAbbinamenti) Then
                            Exit Sub
                        End If


                        ' Existing taglie rows on the destination block only the taglie copy;
                        ' colori can still proceed.
                        If dsAbbinamenti.Tables("MOVDISTT").Rows.Count > 0 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882128, _
                                               "Abbinamenti taglie già esistenti." & vbCrLf & _
                                               "Impossibile procedere alla copia degli abbinamenti taglie."))
                            bCopiaAbbinamentiTaglie = False

                        End If

                    End If


                Else

                    '-- Verifico se i codici di scala taglia collimano
                    If nScalaTagliaPadre <> nScalaPadre Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882229, _
                        "Le scale taglie di origine e di destinazione non coincidono." & vbCrLf & _
                        "Impossibile procedere alla copia degli abbinamenti taglie."))
                        bCopiaAbbinamentiTaglie = False

                    Else
                        '-- controllo che non ci sia gia' qualche abbinamento
                        If Not oCleDiba.LeggiAbbinamenti(strCodPadre, dRigaPadre, dsAbbinamenti) Then
                            Exit Sub
                        End If


                        If dsAbbinamenti.Tables("MOVDISTT").Rows.Count > 0 Then
                            oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882230, _
                                               "Abbinamenti taglie già esistenti." & vbCrLf & _
                                               "Impossibile procedere alla copia degli abbinamenti taglie."))
                            bCopiaAbbinamentiTaglie = False

                        End If
                    End If

                End If

            End If
            '-- FINE GESTIONE ABBINAMENTI TAGLIE --


            '-- INIZIO GESTIONE ABBINAMENTI COLORI --
            '-- controllo che non ci sia gia' qualche abbinamento
            If bCopiaAbbinamentiColori Then
                ' The destination's pairings are read again into the same dsAbbinamenti, this time
                ' to test MOVDISTC.
                If Not oCleDiba.LeggiAbbinamenti(strCodPadre, dRigaPadre, dsAbbinamenti) Then
                    Exit Sub
                End If


                If dsAbbinamenti.Tables("MOVDISTC").Rows.Count > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882129, _
                                       "Abbinamenti colori già esistenti." & vbCrLf & _
                                       "Impossibile procedere alla copia degli abbinamenti colori."))
                    bCopiaAbbinamentiColori = False

                End If

            End If
            '-- FINE GESTIONE ABBINAMENTI COLORI --

            '-- eseguo la copia
            If Not oCleDiba.CopiaAbbinamenti(Me.strCodPadre, dRigaFiglio, strCodPadre, dRigaPadre, bCopiaAbbinamentiTaglie, bCopiaAbbinamentiColori, strMessaggiColori, strCodFiglio, strNoth, strMessaggiTaglie) Then
                Exit Sub
            End If

            '-- Gestione dei messaggi
            If Not bCopiaAbbinamentiTaglie And Not bCopiaAbbinamentiColori Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882130, _
                "Nessun abbinamento copiato."))
            End If

            If bCopiaAbbinamentiTaglie And Not bCopiaAbbinamentiColori Then
                If strMessaggiTaglie <> "" Then
                    ' The verification reminder is appended only when there are taglie notes to
                    ' show.
                    strMessaggiTaglie += vbCrLf & vbCrLf & oApp.Tr(Me, 130427358670669550, "Verificare gli Abbinamenti Taglie copiati!")
                End If
                oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882190, "Abbinamenti Taglie copiati.") & vbCrLf & vbCrLf & strMessaggiTaglie)
            End If

            If Not bCopiaAbbinamentiTaglie And bCopiaAbbinamentiColori Then
                ' The two colori note strings are separated by a blank line only when both are
                ' non-empty; otherwise plain concatenation yields whichever one has text.
                If strMessaggiColori <> "" And strNoth <> "" Then
                    strMess = strMessaggiColori & vbCrLf & vbCrLf & strNoth
                Else
                    strMess = strMessaggiColori & strNoth
                End If

                If strMess <> "" Then
                    strMess += vbCrLf & vbCrLf & oApp.Tr(Me, 130427358871920838, "Verificare gli Abbinamenti Colori copiati!")
                End If
                oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882120, "Abbinamenti Colori copiati.") & vbCrLf & vbCrLf & strMess)
            End If

            If bCopiaAbbinamentiTaglie And bCopiaAbbinamentiColori Then
                If strMessaggiTaglie <> "" Then
                    strMessaggiTaglie += vbCrLf & vbCrLf & oApp.Tr(Me, 130427359340673838, "Verificare gli Abbinamenti Taglie copiati!")
                End If

                If strMessaggiColori <> "" And strNoth <> "" Then
                    strMess = strMessaggiColori & vbCrLf & vbCrLf & strNoth
                Else
                    strMess = strMessaggiColori & strNoth
                End If

                If strMess <> "" Then
                    strMess += vbCrLf & vbCrLf & oApp.Tr(Me, 130427359446612016, "Verificare gli Abbinamenti Colori copiati!")
                End If

                ' strTimbro puts the taglie notes between the two headings and is empty when there
                ' are none.
                If strMessaggiTaglie <> "" Then
                    strTimbro = vbCrLf & strMessaggiTaglie & vbCrLf & vbCrLf
                Else
                    strTimbro = ""
                End If

                ' strTimbro is concatenated into the text passed to Tr, and the colori notes are
                ' appended after the translated text.
                oApp.MsgBoxInfo(oApp.Tr(Me, 128795159078882132, "Abbinamenti Taglie copiati." & vbCrLf & "|" & strTimbro & "|Abbinamenti Colori copiati.") & vbCrLf & vbCrLf & strMess)
            End If

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a modal editor on the note of the focused row in either grid and writes the edited
    ''' text back when the user confirms.
    ''' </summary>
    Public Overridable Sub tlbNoteRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNoteRiga.ItemClick
        Dim frm As FRMDBMSGB = Nothing

        Try

            ' The form is created before any check, so the Finally block disposes it on every
            ' path, including the early exits.
            frm = CType(NTSNewFormModal("FRMDBMSGB"), FRMDBMSGB)

            '-- 1° CONTROLLO: verifico se e' stata richiamata una griglia
            Select Case True
                Case grvMovdis.Focused
                    ' Editing needs the note column to be visible and a current row to exist; each
                    ' failed check shows an error and exits.
                    If Not grvMovdis.Columns("md_note").Visible Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129348939117507779, _
                                               "Attenzione!" & vbCrLf & _
                                               "La colonna 'NOTE' non è visibile." & vbCrLf & _
                                               "Impossibile visualizzarne il contenuto."))
                        Exit Sub
                    End If

                    If grvMovdis.NTSGetCurrentDataRow Is Nothing Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129348939200393099, _
                                               "Posizionarsi su una riga già esistente."))
                        Exit Sub
                    End If
                Case grvCicli.Focused
                    If Not grvCicli.Columns("dd_note").Visible Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128557689742844788, _
                                               "Attenzione!" & vbCrLf & _
                                               "La colonna 'NOTE' non è visibile." & vbCrLf & _
                                               "Impossibile visualizzarne il contenuto."))
                        Exit Sub
                    End If

                    If grvCicli.NTSGetCurrentDataRow Is Nothing Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128557689491840788, _
                                               "Posizionarsi su una riga già esistente."))
                        Exit Sub
                    End If
            End Select

            ' Commits any pending cell edit, so the note read next is the current value.
            ValidaLastControl()

            ' If neither grid has focus, the dialog opens with no text loaded, and confirming
            ' writes nothing back.
            frm.Init(oMenu, Nothing, DittaCorrente, Nothing)

            Select Case True
                Case grvMovdis.Focused
                    frm.edMess.Text = grvMovdis.NTSGetCurrentDataRow.Item("md_note").ToString
                    frm.Text = oApp.Tr(Me, 130427360107397495, "NOTE RIGA MATERIALI")
                Case grvCicli.Focused
                    frm.edMess.Text = grvCicli.NTSGetCurrentDataRow.Item("dd_note").ToString
                    frm.Text = oApp.Tr(Me, 130427360198179326, "NOTE RIGA FASI DI LAVORAZIONE")
            End Select

            frm.ShowDialog()

            If frm.bOk Then
                ' Focus is tested again after the dialog closes, so the text is written to
                ' whichever grid holds focus at that moment, through SetFocusedRowCellValue on its
                ' note column.
                Select Case True
                    Case grvMovdis.Focused
                        grvMovdis.SetFocusedRowCellValue(md_note, frm.edMess.Text)
                    Case grvCicli.Focused
                        grvCicli.SetFocusedRowCellValue(dd_note, frm.edMess.Text)
                End Select
            End If

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            If frm Is Nothing = False Then
                frm.Dispose()
            End If
            frm = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Opens the item master program on the focused row's component code, after committing the
    ''' pending edit and saving.
    ''' </summary>
    Public Overridable Sub tlbApriAnagArticolo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAnagArticolo.ItemClick
        Try
            ValidaLastControl()

            If Not Salva() Then Exit Sub

            ' A hidden materials grid ends the click silently, while an empty MOVDIS table or a
            ' missing current row gets an explanatory message.
            If Not grMovdis.Visible Then Exit Sub

            If dsMovdis.Tables("MOVDIS").Rows.Count = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129439901526748089, _
                                        "Attenzione!" & vbCrLf & _
                                        "Indicare un articolo componente valido" & vbCrLf & _
                                        "prima di passare all'apertura dell'Anagrafica relativa."))
                Exit Sub
            End If

            If grvMovdis.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129439902246189777, _
                                        "Attenzione!" & vbCrLf & _
                                        "Posizionarsi su una riga già esistente."))
                Exit Sub
            End If

            ' The item master program receives "APRI;" followed by the focused row's md_codfigli.
            oMenu.RunChild("BSMGARTI", "CLSMGARTI", oApp.Tr(Me, 128782966750076000, "Anagrafica articoli"), DittaCorrente, "", "", Nothing, "APRI;" & NTSCStr(grvMovdis.NTSGetCurrentDataRow.Item("md_codfigli")), True, True)

        Catch ex As Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
