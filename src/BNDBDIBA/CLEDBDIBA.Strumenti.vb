' Entity della distinta base: duplicazione, copie di righe, fasi, abbinamenti taglie/colori, configuratore, controlli.
Partial Public Class CLEDBDIBA

#Region " Duplicazione e copie "
  'Copia testata, materiali e cicli validi alla data sotto la distinta dell'articolo strDudbCodart.
  Public Overridable Function Duplica(ByVal strCoddb As String, ByVal strDataValid As String) As Boolean
    Try
      ' The destination comes from the field strDudbCodart, not from a parameter. It is
      ' upper-cased and trimmed here, and the field gets this normalised value back only after the
      ' whole copy has succeeded.
      Dim strArt As String = UCase(NTSCStr(strDudbCodart).Trim)
      ' Exact lookup: the destination must be a real article code, not only the distinta code of
      ' another article.
      If LeggiArtico(strArt, True).Rows.Count = 0 Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000001, "Articolo '|" & strArt & "|' inesistente."))
      End If
      ' Both distinta codes go through TrovaCoddb, so an article that points to another distinta
      ' through ar_coddb is checked and written under that code. An existing destination header
      ' stops the copy before anything is written.
      Dim strDest As String = TrovaCoddb(strArt)
      If EsisteDistinta(strDest) Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000020, "Esiste già la distinta base '|" & strDest & "|' per l'articolo di destinazione."))
      End If
      Dim strOrig As String = TrovaCoddb(strCoddb.Trim)
      ' One parameter array built for the date filter serves both the materials copy and the
      ' cycles copy, because both filters come from the same validity date.
      Dim aPar() As Object = ParamFiltro(strDataValid, Nothing, Nothing, Nothing, Nothing)
      ' Every copy runs on the single connection and transaction that InTransazione opens. A
      ' failure in any step therefore rolls back the header and every row already copied.
      InTransazione(Sub()
                      ' The header goes first and unfiltered: the distbas row is copied with only
                      ' db_coddb replaced by the destination.
                      CopiaRighe("distbas", "db_", strOrig, strDest, "", {})
                      ' Materials and cycles are filtered by the validity date and keep their
                      ' original row numbers in the destination, because no column is substituted.
                      CopiaRighe("movdis", "md_", strOrig, strDest, FiltroRighe("md_", strDataValid, Nothing, Nothing, Nothing, Nothing), {}, aPar)
                      CopiaRighe("cicli", "dd_", strOrig, strDest, FiltroRighe("dd_", strDataValid, Nothing, Nothing, Nothing, Nothing), {}, aPar)
                      'Abbinamenti e chiavi di percorso delle righe copiate.
                      Dim strCopiate As String = " in (select md_riga from movdis where codditt=@ditta and md_coddb=@dest)"
                      ' These copies must come after materials and cycles, because the subquery
                      ' reads rows already under @dest. Size and colour pairings of materials
                      ' excluded by the date filter are therefore left behind.
                      CopiaRighe("movdistt", "mt_", strOrig, strDest, " and t.mt_riga" & strCopiate, {})
                      CopiaRighe("movdistc", "mc_", strOrig, strDest, " and t.mc_riga" & strCopiate, {})
                      ' Path keys are copied by type. Rows with pk_tipo M follow the copied
                      ' material rows and rows with C follow the copied cycle rows, each matched
                      ' on the row number kept from the original.
                      CopiaRighe("movdispk", "pk_", strOrig, strDest, " and t.pk_riga in (select md_riga from movdis where codditt=@ditta and md_coddb=@dest " & _
                                 "and t.pk_tipo='M' union all select dd_riga from cicli where codditt=@ditta and dd_coddb=@dest and t.pk_tipo='C')", {})
                    End Sub)
      strDudbCodart = strArt
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Accoda alle righe della distinta quelle valide alla data della distinta dell'articolo scelto (ZOOMARTIC:).
  Public Overridable Function InserisciRigheDaDistinta(ByVal strCoddb As String, ByVal strDataValid As String) As Boolean
    Try
      stredCodFi = ""
      ' stredCodFi is cleared before the ZOOMARTIC: event. If it is still blank afterwards, the
      ' method returns False without copying anything.
      ThrowRemoteEvent(New NTSEventArgs("ZOOMARTIC:", ""))
      If NTSCStr(stredCodFi).Trim = "" Then Return False
      Dim strOrig As String = TrovaCoddb(UCase(stredCodFi.Trim))
      strCoddb = TrovaCoddb(strCoddb.Trim)
      ' Copying is refused when the chosen article has no distinta, or when it resolves to the
      ' same distinta as the target, which would copy rows onto themselves.
      If Not EsisteDistinta(strOrig) OrElse strOrig = strCoddb Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000021, "L'articolo '|" & stredCodFi & "|' non ha una distinta base da cui copiare le righe."))
      End If
      ' Copied rows are numbered after the target's current highest row. MaxRiga is evaluated
      ' before the insert and floored, and row_number follows the source row order. For example, a
      ' target with rows up to 12.5 and source rows 1, 4 and 7 gives 13, 14 and 15. All other
      ' columns, commessa included, keep their source values.
      CopiaRighe("movdis", "md_", strOrig, strCoddb, FiltroRighe("md_", strDataValid, Nothing, Nothing, Nothing, Nothing), _
                 {"md_riga", "@base + row_number() over (order by t.md_riga)"}, _
                 ParamFiltro(strDataValid, Nothing, Nothing, Nothing, Nothing).Concat({"@base", Math.Floor(MaxRiga("movdis", "md_", strCoddb))}).ToArray)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'La commessa deve esistere e la distinta non deve avere già righe per essa.
  Public Overridable Function ControllaCommessa(ByVal strTabella As String, ByVal p As String, ByVal strComm As String, ByVal strCoddb As String) As Boolean
    ' The commessa is compared as an integer after NTSCInt, so the text form of strComm appears
    ' only in the messages.
    If ApriQuery("select 1 from commess where codditt=@ditta and co_comme=@comm", "@comm", NTSCInt(strComm)).Rows.Count = 0 Then
      Throw New NTSException(oApp.Tr(Me, 130500000000000022, "Commessa '|" & strComm & "|' inesistente."))
    End If
    ' strTabella and p select either materials (movdis, md_) or cycles (cicli, dd_). Any row of
    ' this distinta already tagged with the commessa blocks the operation, so a copy made after
    ' this check cannot duplicate an earlier one.
    If ApriQuery("select 1 from " & strTabella & " where codditt=@ditta and " & p & "coddb=@cod and " & p & "commeca=@comm", _
                 "@cod", strCoddb, "@comm", NTSCInt(strComm)).Rows.Count > 0 Then
      Throw New NTSException(oApp.Tr(Me, 130500000000000023, "La distinta base '|" & strCoddb & "|' ha già righe per la commessa |" & strComm & "|."))
    End If
    Return True
  End Function

  'Copia le righe senza commessa come righe della commessa, in coda.
  Public Overridable Function CopiaPerCommessa(ByVal strTabella As String, ByVal p As String, ByVal strComm As String, ByVal strCoddb As String) As DataTable
    ' The source rows are those of the same distinta with commeca 0. Each copy gets row
    ' floor(max)+n in source order and the commessa in commeca. For example, two rows without
    ' commessa and a maximum of 5 become rows 6 and 7. The inserted rows come back through
    ' returning *.
    Return CopiaRighe(strTabella, p, strCoddb, strCoddb, " and t." & p & "commeca=0", _
                      {p & "riga", "@base + row_number() over (order by t." & p & "riga)", p & "commeca", "@comm"}, _
                      "@base", Math.Floor(MaxRiga(strTabella, p, strCoddb)), "@comm", NTSCInt(strComm))
  End Function

  Public Overridable Function InserisciDaCommessaMovdisCheckComm(ByVal strComm As String, ByVal strCoddb As String) As Boolean
    Try
      Return ControllaCommessa("movdis", "md_", strComm, strCoddb)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function InserisciDaCommessaCicliCheckComm(ByVal strComm As String, ByVal strCoddb As String) As Boolean
    Try
      Return ControllaCommessa("cicli", "dd_", strComm, strCoddb)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Per ogni componente aggiunto che i filtri della finestra mostrano NODOTREEV: perché l'albero ne aggiunga il nodo.
  Public Overridable Function InserisciDaCommessaMovdis(ByVal strComm As String, ByVal strCoddb As String) As Boolean
    Try
      ' The inserted rows, carrying their new row numbers, drive the tree update below.
      Dim dttCopiate As DataTable = CopiaPerCommessa("movdis", "md_", strComm, strCoddb)
      ' This reads the row numbers that the filters stored in aFiltriMovdis let through. It runs
      ' after the insert, so the new rows can appear in the result.
      Dim lVisibili As List(Of Decimal) = (From r As DataRow In LeggiRighe("select t.md_riga from movdis t", "md_", strCoddb, aFiltriMovdis(0), _
                                           aFiltriMovdis(1), aFiltriMovdis(2), aFiltriMovdis(3), aFiltriMovdis(4), "t.md_riga").Rows Select NTSCDec(r(0))).ToList
      For Each dr As DataRow In dttCopiate.Rows
        ' Copies hidden by the current filters raise no event, so the tree gets no node for them.
        If Not lVisibili.Contains(NTSCDec(dr("md_riga"))) Then Continue For
        ' The exchange fields are overwritten on each pass, so when NODOTREEV: is raised they
        ' describe only the current row.
        strCommMd_codfigli = NTSCStr(dr("md_codfigli"))
        dCommRiga = NTSCDec(dr("md_riga"))
        Dim dtt As DataTable = LeggiArtico(strCommMd_codfigli, True)
        ' This is an exact code lookup. A missing article gives an empty description instead of an
        ' error.
        strCommAr_descr = If(dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)("ar_descr")))
        ThrowRemoteEvent(New NTSEventArgs("NODOTREEV:", ""))
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function InserisciDaCommessaCicli(ByVal strComm As String, ByVal strCoddb As String) As Boolean
    Try
      ' Unlike the materials copy, copied cycle rows raise no tree event.
      CopiaPerCommessa("cicli", "dd_", strComm, strCoddb)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Fasi "
  Public Overridable Function ArticoRecordImportaFasi(ByVal strCoddb As String) As Boolean
    Try
      ' Non-exact lookup: strCoddb may be an article code or a distinta code, and an article whose
      ' own code matches is preferred.
      Dim dtt As DataTable = LeggiArtico(strCoddb)
      ' No article at all, or any ar_gesfasi value other than S, rejects the phase import.
      If dtt.Rows.Count = 0 OrElse NTSCStr(dtt.Rows(0)("ar_gesfasi")) <> "S" Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000030, "L'articolo della distinta base '|" & strCoddb & "|' non è gestito a fasi."))
      End If
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Una riga ciclo per ogni fase dell'articolo della distinta; nNrFasi = righe create.
  Public Overridable Function RecordImportaFasi(ByVal strCoddb As String, ByVal strComm As String, ByVal strCodClienti As String, ByRef nNrFasi As Decimal) As Boolean
    Try
      ' The article is read with the code as given, before strCoddb is turned into its distinta
      ' code for the insert.
      Dim dtt As DataTable = LeggiArtico(strCoddb)
      strCoddb = TrovaCoddb(strCoddb.Trim)
      ' One cycle row is inserted per artfasi phase, numbered after the current maximum in phase
      ' order. For example, phases 10, 20 and 30 with rows up to 2 become rows 3, 4 and 5. The
      ' returning clause makes ApriQuery yield one row per insert, and those rows are counted into
      ' nNrFasi.
      nNrFasi = ApriQuery("insert into cicli (codditt, dd_coddb, dd_riga, dd_fase, dd_commeca, dd_coclie) select codditt, @cod, " & _
                          "@base + row_number() over (order by af_fase), af_fase, @comm, @clie from artfasi where codditt=@ditta and af_codart=@art returning dd_riga", _
                          "@cod", strCoddb, "@base", Math.Floor(MaxRiga("cicli", "dd_", strCoddb)), "@comm", NTSCInt(strComm), "@clie", NTSCInt(strCodClienti), _
                          "@art", If(dtt.Rows.Count = 0, strCoddb, NTSCStr(dtt.Rows(0)("ar_codart")))).Rows.Count
      ' The result is also False when the article simply has no phases, even though nothing
      ' failed.
      Return nNrFasi > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Abbinamenti taglie e colori "
  'Tabelle MOVDISTT (taglie) e MOVDISTC (colori) della riga materiali.
  Public Overridable Function LeggiAbbinamenti(ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef ds As DataSet) As Boolean
    Try
      ' Any DataSet passed in is replaced, not filled.
      ds = New DataSet
      ds.Tables.Add(ApriQuery("select * from movdistt where codditt=@ditta and mt_coddb=@cod and mt_riga=@riga order by mt_indtagp", "@cod", strCoddb, "@riga", dRiga))
      ' ControllaAbbinamentiRiga finds the tables by these names, so the names must stay as set
      ' here.
      ds.Tables(0).TableName = "MOVDISTT"
      ds.Tables.Add(ApriQuery("select * from movdistc where codditt=@ditta and mc_coddb=@cod and mc_riga=@riga order by mc_colorp", "@cod", strCoddb, "@riga", dRiga))
      ds.Tables(1).TableName = "MOVDISTC"
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Copia gli abbinamenti di una tabella; restituisce il messaggio sugli abbinamenti già presenti e non copiati.
  Public Overridable Function CopiaAbbinamentiTabella(ByVal strTabella As String, ByVal p As String, ByVal aCol() As String, ByVal strOrig As String, _
                                                      ByVal dRigaOrig As Decimal, ByVal strDest As String, ByVal dRigaDest As Decimal, ByRef nCopiati As Integer) As String
    Dim strCol As String = String.Join(",", aCol)
    ' Source rows are counted first so that the number the insert skips can be derived.
    Dim nOrig As Integer = ApriQuery("select 1 from " & strTabella & " where codditt=@ditta and " & p & "coddb=@orig and " & p & "riga=@rigao", _
                                     "@orig", strOrig, "@rigao", dRigaOrig).Rows.Count
    ' Only codditt, coddb, riga and the aCol columns are written, with coddb and riga taking the
    ' destination values. With on conflict do nothing, pairings that clash with existing rows are
    ' skipped without error. With returning 1, the row count equals the rows actually inserted.
    nCopiati = ApriQuery("insert into " & strTabella & " (codditt," & p & "coddb," & p & "riga," & strCol & ") select codditt, @dest, @rigad, " & strCol & _
                         " from " & strTabella & " where codditt=@ditta and " & p & "coddb=@orig and " & p & "riga=@rigao on conflict do nothing returning 1", _
                         "@orig", strOrig, "@rigao", dRigaOrig, "@dest", strDest, "@rigad", dRigaDest).Rows.Count
    ' For example, 5 source pairings with 3 inserted give a message for 2. An empty string means
    ' every source row was copied, including when there were none. There is no Try here, so errors
    ' reach the caller's handler.
    Return If(nCopiati < nOrig, oApp.Tr(Me, 130500000000000040, "|" & NTSCStr(nOrig - nCopiati) & "| abbinamenti già presenti non sono stati copiati."), "")
  End Function

  Public Overridable Function CopiaAbbinamenti(ByVal strCoddbOrig As String, ByVal dRigaOrig As Decimal, ByVal strCoddbDest As String, ByVal dRigaDest As Decimal, _
                                               ByRef bTaglie As Boolean, ByRef bColori As Boolean, ByRef strMessaggiColori As String, ByVal strCodFiglio As String, _
                                               ByRef strNoth As String, ByRef strMessaggiTaglie As String) As Boolean
    Try
      Dim nCopiati As Integer
      ' bTaglie and bColori go in as requests and come back as whether anything was copied. The
      ' three messages are cleared first, so a table that is not requested reports nothing.
      strMessaggiTaglie = "" : strMessaggiColori = "" : strNoth = ""
      If bTaglie Then
        strMessaggiTaglie = CopiaAbbinamentiTabella("movdistt", "mt_", {"mt_indtagp", "mt_indtagf"}, strCoddbOrig, dRigaOrig, strCoddbDest, dRigaDest, nCopiati)
        ' This becomes False when nothing was inserted, either because the source row had no size
        ' pairings or because all of them were already present.
        bTaglie = nCopiati > 0
      End If
      If bColori Then
        strMessaggiColori = CopiaAbbinamentiTabella("movdistc", "mc_", {"mc_colorp", "mc_colorf"}, strCoddbOrig, dRigaOrig, strCoddbDest, dRigaDest, nCopiati)
        bColori = nCopiati > 0
        ' Only colours produce this extra message. A size copy that inserts nothing is reported
        ' only through bTaglie.
        If Not bColori Then strNoth = oApp.Tr(Me, 130500000000000041, "Nessun abbinamento colori copiato sul componente '|" & strCodFiglio & "|'.")
      End If
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Tipi legame: C e G abbinano le taglie, D, E e G i colori.
  Public Overridable Function LegameTaglie(ByVal strTipo As String) As Boolean
    ' The blank test matters because String.Contains with an empty string is always True. With it,
    ' codes C and G return True, and G counts for both sizes and colours.
    Return NTSCStr(strTipo).Trim <> "" AndAlso "CG".Contains(NTSCStr(strTipo).Trim)
  End Function

  Public Overridable Function LegameColori(ByVal strTipo As String) As Boolean
    ' This is the same substring test against DEG, and a blank code never passes.
    Return NTSCStr(strTipo).Trim <> "" AndAlso "DEG".Contains(NTSCStr(strTipo).Trim)
  End Function

  'Gli abbinamenti che il tipo legame chiede devono esistere.
  Public Overridable Sub ControllaAbbinamentiRiga(ByVal dr As DataRow)
    Dim strTipo As String = NTSCStr(dr("md_tctipo"))
    Dim ds As DataSet = Nothing
    ' Rows whose legame type needs no pairing are accepted without reading the database.
    If Not LegameTaglie(strTipo) AndAlso Not LegameColori(strTipo) Then Exit Sub
    ' The pairings are read from the stored tables, keyed by the row's md_coddb and md_riga.
    LeggiAbbinamenti(NTSCStr(dr("md_coddb")), NTSCDec(dr("md_riga")), ds)
    ' Type G needs both tables non-empty. For example, a G row with two size pairings and no
    ' colour pairing fails.
    If (LegameTaglie(strTipo) AndAlso ds.Tables("MOVDISTT").Rows.Count = 0) OrElse (LegameColori(strTipo) AndAlso ds.Tables("MOVDISTC").Rows.Count = 0) Then
      Throw New NTSException(oApp.Tr(Me, 130500000000000042, "Mancano gli abbinamenti taglie/colori richiesti dal tipo legame della riga |" & NTSCStr(dr("md_riga")) & "|."))
    End If
  End Sub
#End Region

#Region " Configuratore e taglie/colori "
  'Articolo neutro (non variante) del configuratore.
  Public Overridable Function NeutroPFSL(ByVal strCodice As String) As Boolean
    Try
      Dim dtt As DataTable = LeggiArtico(strCodice)
      ' Neutral means a blank ar_codroot, and here ar_tipoopz must also be Q. A missing article
      ' returns False.
      Return dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)("ar_codroot")).Trim = "" AndAlso NTSCStr(dtt.Rows(0)("ar_tipoopz")) = "Q"
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Articolo neutro (non variante) gestito a taglie.
  Public Overridable Function TaglieColoriPFSL(ByVal strCodice As String) As Boolean
    Try
      Dim dtt As DataTable = LeggiArtico(strCodice)
      ' This is the same neutral test, with a non-zero size scale ar_codtagl in place of the
      ' option type.
      Return dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)("ar_codroot")).Trim = "" AndAlso NTSCInt(dtt.Rows(0)("ar_codtagl")) <> 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Con un tipo legame (eredita/abbina) il componente è l'articolo root della variante.
  Public Overridable Function RitornaRoot(ByVal strCodart As String, ByVal strTcTipo As String) As String
    Try
      ' Without a legame type the code is returned unchanged and no article is read.
      If NTSCStr(strTcTipo).Trim = "" Then Return strCodart
      Dim dtt As DataTable = LeggiArtico(strCodart, True)
      ' A variant returns its trimmed root code. An article without a root, or one that is not
      ' found, returns the input.
      If dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)("ar_codroot")).Trim <> "" Then Return NTSCStr(dtt.Rows(0)("ar_codroot")).Trim
      Return strCodart
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Controlli distinte "
  Public Shared aControlli() As String = {
    "Presenza di più di una fase di lavorazione terzista, in Distinte Base di articoli non gestiti a fase|" & _
      "select distinct c.dd_coddb from cicli c join artico a on a.codditt=c.codditt and coalesce(nullif(a.ar_coddb,''), a.ar_codart)=c.dd_coddb where c.codditt=@ditta " & _
      "and a.ar_gesfasi='N' and c.dd_terzista='S' and (select count(*) from cicli x where x.codditt=c.codditt and x.dd_coddb=c.dd_coddb and x.dd_terzista='S') > 1",
    "Lavorazioni interne senza indicazione del tempo di esecuzione|" & _
      "select c.dd_coddb, c.dd_riga, c.dd_fase from cicli c where c.codditt=@ditta and c.dd_terzista in ('N','I') and c.dd_tempese=0",
    "Centro di lavoro esterno su fasi interne e viceversa|" & _
      "select c.dd_coddb, c.dd_riga, c.dd_fase, c.dd_codcent from cicli c join tabcent t on t.codditt=c.codditt and t.tb_codcent=c.dd_codcent where c.codditt=@ditta " & _
      "and ((c.dd_terzista in ('N','I') and t.tb_tipocent='E') or (c.dd_terzista in ('S','E') and t.tb_tipocent='I'))",
    "Presenza di fasi svolte da centri esterni diversi da quello associato al fornitore abituale dell'articolo|" & _
      "select distinct c.dd_coddb, c.dd_riga, c.dd_fase, c.dd_codcent from cicli c join tabcent t on t.codditt=c.codditt and t.tb_codcent=c.dd_codcent " & _
      "join artico a on a.codditt=c.codditt and coalesce(nullif(a.ar_coddb,''), a.ar_codart)=c.dd_coddb where c.codditt=@ditta and t.tb_tipocent='E' and a.ar_forn<>0 and t.tb_codforn<>a.ar_forn",
    "Presenza di fasi interne quando il fornitore abituale dell'articolo è associato a centri esterni|" & _
      "select distinct c.dd_coddb, c.dd_riga, c.dd_fase, c.dd_codcent from cicli c join tabcent t on t.codditt=c.codditt and t.tb_codcent=c.dd_codcent " & _
      "join artico a on a.codditt=c.codditt and coalesce(nullif(a.ar_coddb,''), a.ar_codart)=c.dd_coddb where c.codditt=@ditta and t.tb_tipocent='I' and a.ar_forn<>0 and exists " & _
      "(select 1 from tabcent e where e.codditt=a.codditt and e.tb_codforn=a.ar_forn and e.tb_tipocent='E')",
    "Lavorazioni interne associate a centri di lavoro senza costo orario macchina/manodopera|" & _
      "select c.dd_coddb, c.dd_riga, c.dd_fase, c.dd_codcent from cicli c join tabcent t on t.codditt=c.codditt and t.tb_codcent=c.dd_codcent " & _
      "where c.codditt=@ditta and c.dd_terzista in ('N','I') and t.tb_costmac=0 and t.tb_costmo=0",
    "Fasi articolo non presenti nei cicli di lavorazione della Distinta Base dell'articolo stesso|" & _
      "select d.db_coddb, f.af_codart, f.af_fase from artfasi f join artico a on a.codditt=f.codditt and a.ar_codart=f.af_codart join distbas d on " & _
      "d.codditt=a.codditt and d.db_coddb=coalesce(nullif(a.ar_coddb,''), a.ar_codart) where f.codditt=@ditta and not exists " & _
      "(select 1 from cicli c where c.codditt=d.codditt and c.dd_coddb=d.db_coddb and c.dd_fase=f.af_fase)",
    "Distinte Base senza materiali|" & _
      "select d.db_coddb from distbas d where d.codditt=@ditta and not exists (select 1 from movdis m where m.codditt=d.codditt and m.md_coddb=d.db_coddb)",
    "Materiali senza l'indicazione degli abbinamenti taglia|" & _
      "select m.md_coddb, m.md_riga, m.md_codfigli from movdis m where m.codditt=@ditta and m.md_tctipo in ('C','G') and not exists " & _
      "(select 1 from movdistt t where t.codditt=m.codditt and t.mt_coddb=m.md_coddb and t.mt_riga=m.md_riga)",
    "Materiali senza l'indicazione degli abbinamenti colore|" & _
      "select m.md_coddb, m.md_riga, m.md_codfigli from movdis m where m.codditt=@ditta and m.md_tctipo in ('D','E','G') and not exists " & _
      "(select 1 from movdistc t where t.codditt=m.codditt and t.mc_coddb=m.md_coddb and t.mc_riga=m.md_riga)"}

  'Controllo 100..109: elenco delle distinte che non lo superano in un file di testo, il cui percorso torna in strFile.
  Public Overridable Function ControlliDB(ByVal lProcedura As Integer, ByRef strFile As String) As Boolean
    Try
      ' Procedure 100 maps to the first entry. A number outside the array raises an error, which
      ' the handler below rethrows as NTSException.
      Dim a() As String = aControlli(lProcedura - 100).Split("|"c)
      ' The title is translated with id 130500000000000050 plus the procedure number, for example
      ' 130500000000000150 for procedure 100. A blank line follows it.
      Dim lRighe As New List(Of String) From {oApp.Tr(Me, 130500000000000050 + lProcedura, a(0)), ""}
      ' Results are sorted on their first column, which is the distinta code in every query.
      For Each dr As DataRow In ApriQuery(a(1) & " order by 1").Rows
        ' Each result row becomes one line of its trimmed values joined by " - ".
        lRighe.Add(String.Join(" - ", dr.ItemArray.Select(Function(o) NTSCStr(o).Trim)))
      Next
      ' A count of two lines means the query returned no rows.
      If lRighe.Count = 2 Then lRighe.Add(oApp.Tr(Me, 130500000000000060, "Nessuna distinta base trovata."))
      ' The file name depends only on procedure and company, so each run overwrites the previous
      ' report for that pair.
      strFile = IO.Path.Combine(IO.Path.GetTempPath(), "CKDB" & lProcedura & "_" & strDittaCorrente & ".txt")
      IO.File.WriteAllLines(strFile, lRighe)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

End Class
