' Entity della distinta base: righe materiali (MOVDIS) e cicli (CICLI), controlli e decodifiche delle colonne.
Partial Public Class CLEDBDIBA

#Region " Decodifiche "
  'colonna|tabella|chiave|campo alias,...|colonna articolo (solo fasi: codice senza errore se non trovato)
  Public Shared aDecod() As String = {
    "md_codfigli|artico|ar_codart|ar_descr xx_codfigli,ar_desint xx_desint,ar_codalt xx_codalt|",
    "md_codmaga|tabmaga|tb_codmaga|tb_desmaga xx_codmaga|", "md_ultmaga|tabmaga|tb_codmaga|tb_desmaga xx_ultmaga|",
    "md_coclie|anagra|an_conto|an_descr1 xx_coclie|", "md_commeca|commess|co_comme|co_descr1 xx_commeca|",
    "md_fasefigli|artfasi|af_fase|af_descr xx_fasefigli|md_codfigli", "md_faseiniz|artfasi|af_fase|af_descr xx_faseiniz|md_coddb",
    "md_formqta|tabform|tb_codform|tb_desform xx_formqta|", "md_formmis1|tabform|tb_codform|tb_desform xx_formmis1|",
    "md_formmis2|tabform|tb_codform|tb_desform xx_formmis2|", "md_formmis3|tabform|tb_codform|tb_desform xx_formmis3|",
    "md_fvallegame|tabform|tb_codform|tb_desform xx_fvallegame|", "md_fistanza|tabform|tb_codform|tb_desform xx_fistanza|",
    "dd_fase|artfasi|af_fase|af_descr xx_fase|dd_coddb", "dd_codlavo|tablavo|tb_codlavo|tb_deslavo xx_codlavo|",
    "dd_codterz|anagra|an_conto|an_descr1 xx_codterz|", "dd_codcent|tabcent|tb_codcent|tb_descent xx_codcent|",
    "dd_magcent|tabmaga|tb_codmaga|tb_desmaga xx_magcent|", "dd_magtran|tabmaga|tb_codmaga|tb_desmaga xx_magtran|",
    "dd_coclie|anagra|an_conto|an_descr1 xx_ddcoclie|", "dd_commeca|commess|co_comme|co_descr1 xx_commeca|",
    "dd_fvallegame|tabform|tb_codform|tb_desform xx_ddfvallegame|", "dd_fdesnote|tabform|tb_codform|tb_desform xx_fdesnote|",
    "dd_ftempatt|tabform|tb_codform|tb_desform xx_ftempatt|", "dd_ftempese|tabform|tb_codform|tb_desform xx_ftempese|"}

  'Tempi dei cicli: colonna in ore, colonna in ore,minuti secondi (HH.MMSS), colonna in minuti
  Public Shared aTempi()() As String = {New String() {"dd_temptra", "xx_ttrans", ""}, New String() {"dd_tempatt", "xx_tattrez", "xx_tattrezmin"},
    New String() {"dd_tempese", "xx_tesec", "xx_tesecmin"}, New String() {"dd_tempattmo", "xx_tattmo", ""}, New String() {"dd_tempesemo", "xx_tesecmo", ""}}

  ''' <summary>
  ''' When True, the ColumnChanging and ColumnChanged handlers return at once. ImpostaTempi sets it
  ''' while it writes the linked time columns, so its own writes do not convert the times again or
  ''' loop between the three columns.
  ''' </summary>
  Private bBloccaEventi As Boolean

  'Riempie le colonne xx_ decodificate da strCol; bErrore: codice inesistente rifiutato.
  Public Overridable Sub Decodifica(ByVal dr As DataRow, ByVal strCol As String, ByVal oVal As Object, ByVal bErrore As Boolean)
    ' Each aDecod entry has the form column|table|key|fields|article column. The trailing "|" in
    ' the match makes only the entry whose first field equals strCol exactly count, so a column
    ' with no entry leaves the row untouched.
    For Each strDec As String In aDecod.Where(Function(s) s.StartsWith(strCol & "|"))
      Dim a() As String = strDec.Split("|"c)
      Dim aCampi() As String = a(3).Split(","c)
      Dim bStr As Boolean = dr.Table.Columns(strCol).DataType Is GetType(String)
      ' String codes are trimmed and upper-cased, other codes become integers. An empty string or
      ' a value not above zero skips the query, and the loop at the end then clears every xx_
      ' field of the entry.
      Dim oCod As Object = If(bStr, CObj(UCase(NTSCStr(oVal).Trim)), CObj(NTSCInt(oVal)))
      Dim dtt As DataTable = Nothing
      If If(bStr, NTSCStr(oCod) <> "", NTSCInt(oCod) > 0) Then
        Dim strArt As String = If(a(4) = "", "", NTSCStr(dr(a(4))))
        ' Replacing the space with " as " turns each "field xx_alias" into an aliased select
        ' column. For md_faseiniz this gives "select af_descr as xx_faseiniz from artfasi where
        ' codditt=@ditta and af_fase=@cod and af_codart=@art", with @art taken from the row's
        ' md_coddb.
        Dim strSql As String = "select " & a(3).Replace(" ", " as ") & " from " & a(1) & " where codditt=@ditta and " & a(2) & "=@cod" & _
                               If(a(4) = "", "", " and af_codart=@art")
        ' @art is passed even when the statement has no af_codart condition; in that case strArt
        ' is "".
        dtt = ApriQuery(strSql, "@cod", oCod, "@art", strArt)
        ' Phase entries (fifth field filled) never raise here, so a phase missing for that article
        ' just leaves an empty description. Other codes are rejected only when bErrore is True:
        ' PreparaRighe passes False while loading, the ColumnChanging handler passes True.
        If dtt.Rows.Count = 0 AndAlso bErrore AndAlso a(4) = "" Then
          Throw New NTSException(oApp.Tr(Me, 130500000000000010, "Codice '|" & NTSCStr(oCod) & "|' inesistente (colonna |" & strCol & "|)."))
        End If
      End If
      For Each strCampo As String In aCampi
        ' The second word of the field spec is both the row column to fill and the alias in the
        ' query result.
        Dim strXx As String = strCampo.Split(" "c)(1)
        dr(strXx) = If(dtt Is Nothing OrElse dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)(strXx)))
      Next
    Next
  End Sub

  'Ore decimali -> HH.MMSS
  Public Overridable Function OreInHms(ByVal dOre As Decimal) As Decimal
    ' The value is rounded to whole seconds first, then split into parts. Example: 1.5125 h gives
    ' 5445 s, so 1 + 30/100 + 45/10000 = 1.3045, that is 1 h 30 min 45 s.
    Dim nSec As Long = CLng(Math.Round(dOre * 3600))
    Return nSec \ 3600 + CDec((nSec Mod 3600) \ 60) / 100 + CDec(nSec Mod 60) / 10000
  End Function

  'HH.MMSS -> ore decimali
  Public Overridable Function HmsInOre(ByVal dHms As Decimal) As Decimal
    ' The integer part is the hours, and the four decimals are read as MMSS.
    Dim nOre As Decimal = Math.Truncate(dHms)
    ' Example: 1.3045 gives nOre 1 and nMmss 3045, so 30 minutes and 45 seconds, and the result is
    ' 1 + 0.5 + 0.0125 = 1.5125. Digits above 59 are not checked: 0.0090 is read as 90 seconds,
    ' which gives 0.025 h.
    Dim nMmss As Integer = CInt(Math.Round((dHms - nOre) * 10000))
    Return Math.Round(nOre + CDec(nMmss \ 100) / 60 + CDec(nMmss Mod 100) / 3600, 6)
  End Function

  ''' <summary>
  ''' aTempo is one triple from aTempi: hours column, HH.MMSS column and minutes column, where ""
  ''' means there is none. All three are derived from dOre, so whichever column the user edited, the
  ''' row ends up consistent.
  ''' </summary>
  Public Overridable Sub ImpostaTempi(ByVal dr As DataRow, ByVal aTempo() As String, ByVal dOre As Decimal)
    ' The previous flag value is kept so that a call made while events are already blocked leaves
    ' them blocked when it returns.
    Dim bBlocco As Boolean = bBloccaEventi
    bBloccaEventi = True
    Try
      ' The hours column is written only when it differs, so a call that starts from the row's own
      ' hours value leaves that column as it is.
      If NTSCDec(dr(aTempo(0))) <> dOre Then dr(aTempo(0)) = dOre
      dr(aTempo(1)) = OreInHms(dOre)
      ' Minutes are rounded to two decimals: 1.5125 h gives 90.75.
      If aTempo(2) <> "" Then dr(aTempo(2)) = Math.Round(dOre * 60, 2)
    Finally
      ' Restored in Finally, so an exception raised by a write cannot leave the row events
      ' switched off for good.
      bBloccaEventi = bBlocco
    End Try
  End Sub
#End Region

#Region " Apertura righe "
  ''' <summary>
  ''' Maps the sort type chosen on the form to the ORDER BY text used by MovdisApri. All columns
  ''' carry the alias t that LeggiRighe expects.
  ''' </summary>
  Public Shared aOrdine As New Dictionary(Of String, String) From {{"R", "t.md_riga"}, {"T", "t.md_tipofigl, t.md_riga"},
    {"A", "t.md_codfigli, t.md_dtinval"}, {"D", "t.md_dtinval, t.md_riga"}, {"F", "t.md_faseiniz, t.md_riga"}}

  'Condizioni di validità delle righe (alias t); un argomento Nothing non filtra. Parametri @data @lotto @clie @comm @art.
  Public Overridable Function FiltroRighe(ByVal p As String, ByVal strData As String, ByVal strLotto As String, ByVal strClie As String, _
                                          ByVal strComm As String, ByVal strArt As String) As String
    ' p is the column prefix (md_ or dd_). Each condition is added only when its argument is
    ' given; the date also has to parse with IsDate.
    Dim str As String = ""
    If IsDate(strData) Then str &= " and @data between t." & p & "dtinval and t." & p & "dtfival"
    If strLotto IsNot Nothing Then str &= " and @lotto between t." & p & "lottoin and t." & p & "lottofi"
    ' A client or work order of 0 on a row marks it as generic, so it matches any filter value as
    ' well as the exact one.
    If strClie IsNot Nothing Then str &= " and t." & p & "coclie in (0, @clie)"
    If strComm IsNot Nothing Then str &= " and t." & p & "commeca in (0, @comm)"
    ' filtart must be empty or equal to the article. filtart2, when not empty, is a wildcard mask
    ' turned into a LIKE pattern with * as % and ? as _. For example, "AB*" matches article AB12.
    If strArt IsNot Nothing Then str &= " and t." & p & "filtart in ('', @art) and (t." & p & "filtart2 = '' or @art like replace(replace(t." & _
                                        p & "filtart2, '*', '%'), '?', '_'))"
    Return str
  End Function

  Public Overridable Function ParamFiltro(ByVal strData As String, ByVal strLotto As String, ByVal strClie As String, _
                                          ByVal strComm As String, ByVal strArt As String) As Object()
    ' All five parameters are always supplied, even for conditions FiltroRighe left out. A value
    ' that is not a date gives a null @data; lot, client and work order are converted to integers.
    Return {"@data", If(IsDate(strData), CObj(CDate(strData).Date), Nothing), "@lotto", NTSCInt(strLotto), "@clie", NTSCInt(strClie), _
            "@comm", NTSCInt(strComm), "@art", NTSCStr(strArt)}
  End Function

  Public Overridable Function LeggiRighe(ByVal strSelect As String, ByVal p As String, ByVal strCoddb As String, ByVal strArt As String, _
                                         ByVal strData As String, ByVal strLotto As String, ByVal strClie As String, ByVal strComm As String, _
                                         ByVal strOrdine As String) As DataTable
    ' strSelect must alias the row table as t, because both the bill condition and the FiltroRighe
    ' conditions refer to t.
    Return ApriQuery(strSelect & " where t.codditt=@ditta and t." & p & "coddb=@cod" & FiltroRighe(p, strData, strLotto, strClie, strComm, strArt) & _
                     " order by " & strOrdine, ParamFiltro(strData, strLotto, strClie, strComm, strArt).Concat({"@cod", strCoddb}).ToArray)
  End Function

  'Tabella delle righe pronta per la griglia: colonne xx_ decodificate, default, eventi di controllo.
  Public Overridable Function PreparaRighe(ByVal dtt As DataTable, ByVal strNome As String, ByVal strTabella As String, ByVal strCoddb As String) As DataSet
    ' Any table name other than MOVDIS is treated as cycle rows with the dd_ prefix.
    Dim p As String = If(strNome = "MOVDIS", "md_", "dd_")
    dtt.TableName = strNome
    ' The bill code is kept on the table itself. The new-row handler and the insert and blank-row
    ' methods read it back from there instead of taking a parameter.
    dtt.ExtendedProperties("coddb") = strCoddb
    ' Adds one string column, defaulting to "", for every xx_ field that aDecod lists for this
    ' prefix, so Decodifica has somewhere to write.
    For Each strDec As String In aDecod.Where(Function(s) s.StartsWith(p))
      For Each strCampo As String In strDec.Split("|"c)(3).Split(","c)
        dtt.Columns.Add(strCampo.Split(" "c)(1), GetType(String)).DefaultValue = ""
      Next
    Next
    ' Only cycles get the derived time columns (HH.MMSS and minutes), numeric with a default of 0.
    If p = "dd_" Then
      For Each aTempo() As String In aTempi
        For Each strCol As String In aTempo.Skip(1).Where(Function(s) s <> "")
          dtt.Columns.Add(strCol, GetType(Decimal)).DefaultValue = 0D
        Next
      Next
    End If
    ' Loaded rows are decoded with bErrore False, so codes that no longer exist just leave blank
    ' descriptions instead of stopping the load.
    For Each dr As DataRow In dtt.Rows
      For Each strDec As String In aDecod.Where(Function(s) s.StartsWith(p))
        Dim strCol As String = strDec.Split("|"c)(0)
        Decodifica(dr, strCol, dr(strCol), False)
      Next
      If p = "dd_" Then
        For Each aTempo() As String In aTempi
          ImpostaTempi(dr, aTempo, NTSCDec(dr(aTempo(0))))
        Next
      End If
    Next
    ' Accepting here keeps the filled-in descriptions and times from counting as user changes, so
    ' HasChanges is False right after loading. The handlers are attached only afterwards, so the
    ' load itself raises no checks.
    dtt.AcceptChanges()
    ImpostaDefault(dtt, strTabella)
    AddHandler dtt.TableNewRow, AddressOf Righe_TableNewRow
    AddHandler dtt.ColumnChanging, AddressOf Righe_ColumnChanging
    AddHandler dtt.ColumnChanged, AddressOf Righe_ColumnChanged
    ' The table is returned inside a new DataSet, which the callers keep in dsMovdis or dsCicli
    ' for the save, restore and change checks.
    Dim ds As New DataSet
    ds.Tables.Add(dtt)
    Return ds
  End Function

  Public Overridable Function MovdisApri(ByVal strNodo As String, ByVal strFilCodArtPad As String, ByVal strCoddb As String, ByVal strDataValid As String, _
                                         ByVal strLotto As String, ByVal strCodClienti As String, ByVal strComm As String, ByVal strTipoOrd As String, _
                                         ByRef ds As DataSet) As Boolean
    Try
      Dim strArt As String = ""
      ' DistintaDelNodo returns the bill code of the tree node and fills strArt through ByRef;
      ' strArt is then used as the article filter.
      Dim strCod As String = DistintaDelNodo(strNodo, strCoddb, strArt)
      Dim strOrd As String = "t.md_riga"
      aOrdine.TryGetValue(NTSCStr(strTipoOrd), strOrd)
      ' The filters in use are stored in aFiltriMovdis in the order article, date, lot, client,
      ' work order.
      aFiltriMovdis = {strArt, strDataValid, strLotto, strCodClienti, strComm}
      dsMovdis = PreparaRighe(LeggiRighe("select t.* from movdis t", "md_", strCod, strArt, strDataValid, strLotto, strCodClienti, strComm, strOrd), _
                              "MOVDIS", "movdis", strCod)
      ds = dsMovdis
      LeggiDatiArticolo(strCod)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CicliApri(ByVal strNodo As String, ByVal strFilCodArtPad As String, ByVal strCoddb As String, ByVal strDataValid As String, _
                                        ByVal strLotto As String, ByVal strCodClienti As String, ByVal strComm As String, ByRef ds As DataSet) As Boolean
    Try
      Dim strArt As String = ""
      Dim strCod As String = DistintaDelNodo(strNodo, strCoddb, strArt)
      dsCicli = PreparaRighe(LeggiRighe("select t.* from cicli t", "dd_", strCod, strArt, strDataValid, strLotto, strCodClienti, strComm, "t.dd_riga"), _
                             "CICLI", "cicli", strCod)
      ds = dsCicli
      LeggiDatiArticolo(strCod)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Figli del nodo (solo la sua distinta): DISTBAS (md_codfigli, md_riga, ar_descr, ar_coddb = distinta del figlio se esiste) e CICLI.
  Public Overridable Function EspandiRamo(ByRef strCodArt As String, ByVal strFilCodArtPad As String, ByRef strRevArt As String, ByVal strNodo As String, _
                                          ByRef strVersione As String, ByVal strCoddb As String, ByRef strCommessaTmp As String, ByVal strDataValid As String, _
                                          ByVal strLotto As String, ByVal strCodClienti As String, ByVal strComm As String, ByRef ds As DataSet) As Boolean
    Try
      ' The first segment of the node key holds the data. Field 3 is used as the article filter
      ' and field 1, without any leading "!", as the bill whose children are read.
      Dim strSeg As String = EstraiDaKey(strNodo, 0, True)
      Dim strArt As String = EstraiDaNome(strSeg, 3)
      strCodArt = EstraiDaNome(strSeg, 1).TrimStart("!"c)
      strRevArt = "" : strVersione = "" : strCommessaTmp = ""
      ds = New DataSet
      ' ar_coddb is the child's own bill, if one exists. It is looked up under the article's
      ' ar_coddb when that is not empty, otherwise under the child code, and is '' when distbas
      ' has no such bill.
      ds.Tables.Add(LeggiRighe("select t.md_codfigli, t.md_riga, coalesce(a.ar_descr,'') as ar_descr, coalesce(d.db_coddb,'') as ar_coddb from movdis t " & _
                               "left join artico a on a.codditt=t.codditt and a.ar_codart=t.md_codfigli left join distbas d on d.codditt=t.codditt " & _
                               "and d.db_coddb=coalesce(nullif(a.ar_coddb,''), t.md_codfigli)", "md_", strCodArt, strArt, strDataValid, strLotto, _
                               strCodClienti, strComm, "t.md_riga"))
      ds.Tables(0).TableName = "DISTBAS"
      ds.Tables.Add(LeggiRighe("select t.dd_riga, t.dd_fase, t.dd_codlavo, coalesce(l.tb_deslavo,'') as xx_codlavo from cicli t left join tablavo l " & _
                               "on l.codditt=t.codditt and l.tb_codlavo=t.dd_codlavo", "dd_", strCodArt, strArt, strDataValid, strLotto, _
                               strCodClienti, strComm, "t.dd_riga"))
      ds.Tables(1).TableName = "CICLI"
      ' Returns True only when the node has material children; the CICLI table is filled either
      ' way.
      Return ds.Tables(0).Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Eventi delle righe "
  'Nuova riga: ditta, distinta e (dopo NUOVARIGA:) cliente e commessa dei filtri della form.
  Public Overridable Sub Righe_TableNewRow(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
    ' Row number 0 means "not numbered yet"; SalvaRighe assigns the real number when the rows are
    ' saved.
    Dim p As String = If(e.Row.Table.TableName = "MOVDIS", "md_", "dd_")
    e.Row(p & "coddb") = e.Row.Table.ExtendedProperties("coddb")
    e.Row(p & "riga") = 0D
    ' NUOVARIGA: is raised before the filter fields are read, so its handler can update
    ' stredFilCodClientiForm and stredFilCommForm first.
    ThrowRemoteEvent(New NTSEventArgs("NUOVARIGA:", ""))
    e.Row(p & "coclie") = NTSCInt(stredFilCodClientiForm)
    e.Row(p & "commeca") = NTSCInt(stredFilCommForm)
    If p = "md_" Then e.Row("md_tccodtap") = nCodTagl
  End Sub

  'Controlli e decodifiche del valore proposto: un codice inesistente è rifiutato con NTSException.
  Public Overridable Sub Righe_ColumnChanging(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    ' Skipped while ImpostaTempi is writing its derived columns.
    If bBloccaEventi Then Exit Sub
    Select Case e.Column.ColumnName
      Case "md_codfigli"
        ' The code is normalised before it is checked. ControllaComponente throws for a missing or
        ' cyclic component, and the exception rejects the proposed value.
        e.ProposedValue = UCase(NTSCStr(e.ProposedValue).Trim)
        If NTSCStr(e.ProposedValue) <> "" Then
          Dim drArt As DataRow = ControllaComponente(NTSCStr(e.ProposedValue), NTSCStr(e.Row("md_coddb")))
          e.Row("md_unmis") = drArt("ar_unmis")
          e.Row("md_tccodtaf") = drArt("ar_codtagl")
          ' md_tipofigl gets the child's bill code when the child is a semi-finished item,
          ' otherwise "".
          e.Row("md_tipofigl") = If(IsSemiLavorato(NTSCStr(e.ProposedValue)), TrovaCoddb(NTSCStr(e.ProposedValue)), "")
        End If
      Case "md_tctaglia"
        If dttTc IsNot Nothing Then
          ' The size description is matched against dttTc with quotes doubled for the Select
          ' filter. When there is no match the size index becomes 0.
          Dim aTc() As DataRow = dttTc.Select("tb_destagl = '" & NTSCStr(e.ProposedValue).Replace("'", "''") & "'")
          e.Row("md_tcindtagl") = If(aTc.Length = 0, 0, NTSCInt(aTc(0)("tb_indtagl")))
        End If
    End Select
    ' Runs for every column; only columns listed in aDecod are decoded, and with bErrore True an
    ' unknown code rejects the edit.
    Decodifica(e.Row, e.Column.ColumnName, e.ProposedValue, True)
  End Sub

  'Tempi dei cicli: una colonna cambiata aggiorna le altre due.
  Public Overridable Sub Righe_ColumnChanged(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    ' The changed column's position in its time triple tells its unit: 0 is hours, 1 is HH.MMSS, 2
    ' is minutes. Example: entering 90.75 minutes gives 1.5125 h and 1.3045 HH.MMSS. ImpostaTempi
    ' blocks events, so its writes do not come back here.
    If bBloccaEventi Then Exit Sub
    For Each aTempo() As String In aTempi
      Select Case Array.IndexOf(aTempo, e.Column.ColumnName)
        Case 0 : ImpostaTempi(e.Row, aTempo, NTSCDec(e.ProposedValue))
        Case 1 : ImpostaTempi(e.Row, aTempo, HmsInOre(NTSCDec(e.ProposedValue)))
        Case 2 : ImpostaTempi(e.Row, aTempo, Math.Round(NTSCDec(e.ProposedValue) / 60, 6))
      End Select
    Next
  End Sub

  'Componente: deve esistere e non essere un antenato nell'albero (ISCICLICO:); note con NOTEARTIC:.
  Public Overridable Function ControllaComponente(ByVal strCodfigli As String, ByVal strCoddb As String) As DataRow
    ' Throws as soon as the component does not exist, before any tree check is made.
    Dim dtt As DataTable = LeggiArtico(strCodfigli, True)
    If dtt.Rows.Count = 0 Then
      Throw New NTSException(oApp.Tr(Me, 130500000000000001, "Articolo '|" & strCodfigli & "|' inesistente."))
    End If
    ' bIsCiclico is cleared before ISCICLICO: is raised, so only the event handler can set it. The
    ' child's bill is also refused when it is the bill being edited or the root of the tree.
    strIsCiclicoMd_codfigli = TrovaCoddb(strCodfigli)
    bIsCiclico = False
    ThrowRemoteEvent(New NTSEventArgs("ISCICLICO:", ""))
    If bIsCiclico OrElse strIsCiclicoMd_codfigli = strCoddb OrElse strIsCiclicoMd_codfigli = strCodiceRoot Then
      Throw New NTSException(oApp.Tr(Me, 130500000000000011, "Il componente '|" & strCodfigli & "|' è già presente come padre nel ramo: legame ciclico non consentito."))
    End If
    ' The notes event is raised only when the option is on and the article has notes that are not
    ' blank.
    If bVisualizzaNoteArticoloFiglio AndAlso NTSCStr(dtt.Rows(0)("ar_note")).Trim <> "" Then
      ThrowRemoteEvent(New NTSEventArgs("NOTEARTIC:" & NTSCStr(dtt.Rows(0)("ar_note")), ""))
    End If
    Return dtt.Rows(0)
  End Function
#End Region

#Region " Salvataggio righe "
  'Controlla, numera e scrive le righe cambiate della tabella.
  Public Overridable Function SalvaRighe(ByVal ds As DataSet, ByVal strTabella As String, ByVal p As String) As Boolean
    ' Only added or modified rows are checked, stamped and numbered. Deleted rows are left for
    ' ScriviRighe.
    Dim dtt As DataTable = ds.Tables(0)
    For Each dr As DataRow In dtt.Rows
      If dr.RowState <> DataRowState.Added AndAlso dr.RowState <> DataRowState.Modified Then Continue For
      If p = "md_" Then
        If NTSCStr(dr("md_codfigli")).Trim = "" Then
          Throw New NTSException(oApp.Tr(Me, 130500000000000012, "Indicare il codice articolo componente."))
        End If
        If bControllaAbbinamenti Then ControllaAbbinamentiRiga(dr)
        dr("md_ultagg") = Date.Today
        ' The user name is cut to 20 characters.
        dr("md_opnome") = Left(Environment.UserName, 20)
      End If
      ' An unnumbered row gets the integer after the highest number found in the database or in
      ' the table's rows that are not deleted. Example: database maximum 12.5 and table maximum 10
      ' give 13. Rows numbered earlier in this loop count too, so two new rows get 13 and 14.
      If NTSCDec(dr(p & "riga")) = 0 Then
        dr(p & "riga") = Math.Floor(Math.Max(MaxRiga(strTabella, p, NTSCStr(dr(p & "coddb"))), _
                         dtt.AsEnumerable.Where(Function(r) r.RowState <> DataRowState.Deleted).Max(Function(r) NTSCDec(r(p & "riga"))))) + 1
      End If
    Next
    ' All writes run in one transaction, keyed by bill and row number.
    InTransazione(Sub() ScriviRighe(dtt, strTabella, p, {p & "coddb", p & "riga"}))
    ' Accepted only after the write succeeds, so a failed save leaves the changes pending and can
    ' be retried.
    dtt.AcceptChanges()
    Return True
  End Function

  'Annulla le modifiche della riga nPosition della vista della tabella.
  Public Overridable Function RipristinaRiga(ByVal ds As DataSet, ByVal nPosition As Integer) As Boolean
    ' A missing dataset or an out-of-range position does nothing and still returns True.
    If ds Is Nothing Then Return True
    Dim dv As DataView = ds.Tables(0).DefaultView
    If nPosition < 0 OrElse nPosition >= dv.Count Then Return True
    ' A new row that is still being added is discarded with CancelEdit; an existing row gets its
    ' original values back through RejectChanges.
    If dv(nPosition).IsNew Then
      dv(nPosition).CancelEdit()
    Else
      dv(nPosition).Row.RejectChanges()
    End If
    Return True
  End Function

  Public Overridable Function MovdisRecordIsChanged() As Boolean
    Try
      Return dsMovdis IsNot Nothing AndAlso dsMovdis.HasChanges
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CicliRecordIsChanged() As Boolean
    Try
      Return dsCicli IsNot Nothing AndAlso dsCicli.HasChanges
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function MovdisSalva(ByVal bDelete As Boolean) As Boolean
    Try
      Return SalvaRighe(dsMovdis, "movdis", "md_")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CicliSalva(ByVal bDelete As Boolean) As Boolean
    Try
      Return SalvaRighe(dsCicli, "cicli", "dd_")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function MovdisRipristina(ByVal nPosition As Integer, ByVal strFilter As String) As Boolean
    Try
      Return RipristinaRiga(dsMovdis, nPosition)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CicliRipristina(ByVal nPosition As Integer, ByVal strFilter As String) As Boolean
    Try
      Return RipristinaRiga(dsCicli, nPosition)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Prima della cancellazione di una riga materiali (copia in dtt): via i suoi abbinamenti e le sue chiavi di percorso.
  Public Overridable Function MovdisBeforeDelete(ByRef dr As DataRow, ByRef dtt As DataTable) As Boolean
    Try
      ' Removes, in one command, the row's size pairings, colour pairings and its path keys of
      ' type M. The key is read from the first row of dtt.
      EseguiComando("delete from movdistt where codditt=@ditta and mt_coddb=@cod and mt_riga=@riga; " & _
                    "delete from movdistc where codditt=@ditta and mc_coddb=@cod and mc_riga=@riga; " & _
                    "delete from movdispk where codditt=@ditta and pk_tipo='M' and pk_coddb=@cod and pk_riga=@riga", _
                    "@cod", NTSCStr(dtt.Rows(0)("md_coddb")), "@riga", NTSCDec(dtt.Rows(0)("md_riga")))
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CicliBeforeDelete(ByRef dr As DataRow, ByRef dtt As DataTable) As Boolean
    Try
      ' Cycle rows own only path keys, which are stored under type C.
      EseguiComando("delete from movdispk where codditt=@ditta and pk_tipo='C' and pk_coddb=@cod and pk_riga=@riga", _
                    "@cod", NTSCStr(dtt.Rows(0)("dd_coddb")), "@riga", NTSCDec(dtt.Rows(0)("dd_riga")))
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Inserimento righe "
  'Numero di riga libero tra strRiga e la precedente (bPrima) o la successiva.
  Public Overridable Function RigaTra(ByVal strTabella As String, ByVal p As String, ByVal strCoddb As String, ByVal strRiga As String, _
                                      ByVal bPrima As Boolean) As Decimal
    ' Example: for row 10, a previous row 8 gives 9, no previous row gives 5, and no next row
    ' gives 11 (from 10.5 also 11). The midpoint is rounded to four decimals.
    Dim dRiga As Decimal = NTSCDec(strRiga)
    Dim oAltra As Object = ApriQuery("select " & If(bPrima, "max", "min") & "(" & p & "riga) from " & strTabella & " where codditt=@ditta and " & _
                                     p & "coddb=@cod and " & p & "riga" & If(bPrima, "<", ">") & "@riga", "@cod", strCoddb, "@riga", dRiga).Rows(0)(0)
    Dim dNuova As Decimal = If(IsDBNull(oAltra), If(bPrima, dRiga / 2, Math.Floor(dRiga) + 1), (dRiga + NTSCDec(oAltra)) / 2)
    dNuova = Math.Round(dNuova, 4)
    ' Fails when the rounded midpoint falls on a row that already exists, as with 10 and 10.0001,
    ' or when it is not above zero.
    If dNuova = dRiga OrElse (Not IsDBNull(oAltra) AndAlso dNuova = NTSCDec(oAltra)) OrElse dNuova <= 0 Then
      Throw New NTSException(oApp.Tr(Me, 130500000000000013, "Nessun numero di riga libero vicino alla riga |" & strRiga & "|."))
    End If
    Return dNuova
  End Function

  'Riga vuota dopo la corrente (la form la aggiunge con md_codfigli = stredCodFi, il componente della corrente).
  Public Overridable Function RigheVuoteMovdis(ByVal strCoddb As String, ByVal strRiga As String, ByRef nNewRiga As Decimal) As Boolean
    Try
      ' The bill code comes from the loaded table's extended property.
      Dim strCod As String = dsMovdis.Tables(0).ExtendedProperties("coddb")
      nNewRiga = RigaTra("movdis", "md_", strCod, strRiga, False)
      ' stredCodFi is given the component of the current row, for the new blank row to use.
      stredCodFi = NTSCStr(ApriQuery("select md_codfigli from movdis where codditt=@ditta and md_coddb=@cod and md_riga=@riga", _
                                     "@cod", strCod, "@riga", NTSCDec(strRiga)).Rows(0)(0))
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function RigheVuoteCicli(ByVal strCoddb As String, ByVal strRiga As String, ByRef nNewRiga As Decimal) As Boolean
    Try
      nNewRiga = RigaTra("cicli", "dd_", dsCicli.Tables(0).ExtendedProperties("coddb"), strRiga, False)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Inserisce prima della riga corrente una riga con l'articolo scelto (ZOOMARTIC:) e il cliente e la commessa dei filtri (NUOVARIGA:), e la scrive.
  Public Overridable Function RigheInserisciMovdis(ByVal strCoddb As String, ByVal strRiga As String, ByRef nNewRiga As Decimal, ByVal strArticolo As String) As Boolean
    Try
      Dim strCod As String = dsMovdis.Tables(0).ExtendedProperties("coddb")
      nNewRiga = RigaTra("movdis", "md_", strCod, strRiga, True)
      ' Cleared before ZOOMARTIC:, so if the article selection sets nothing, the method returns
      ' False and no row is inserted.
      stredCodFi = ""
      ThrowRemoteEvent(New NTSEventArgs("ZOOMARTIC:", ""))
      stredCodFi = UCase(NTSCStr(stredCodFi).Trim)
      If stredCodFi = "" Then Return False
      ' Applies the same existence, cycle and notes checks as a grid edit; strlbDesFi then gets
      ' the description.
      Dim drArt As DataRow = ControllaComponente(stredCodFi, strCod)
      strlbDesFi = NTSCStr(drArt("ar_descr"))
      ThrowRemoteEvent(New NTSEventArgs("NUOVARIGA:", ""))
      ' The row is written directly to the database with the number from RigaTra; dsMovdis is not
      ' changed here.
      EseguiComando("insert into movdis (codditt, md_coddb, md_riga, md_codfigli, md_unmis, md_tccodtap, md_tccodtaf, md_tipofigl, md_coclie, md_commeca) " & _
                    "values (@ditta, @cod, @riga, @art, @um, @tap, @taf, @tipo, @clie, @comm)", "@cod", strCod, "@riga", nNewRiga, "@art", stredCodFi, _
                    "@um", drArt("ar_unmis"), "@tap", nCodTagl, "@taf", drArt("ar_codtagl"), _
                    "@tipo", If(IsSemiLavorato(stredCodFi), TrovaCoddb(stredCodFi), ""), _
                    "@clie", NTSCInt(stredFilCodClientiForm), "@comm", NTSCInt(stredFilCommForm))
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function RigheInserisciCicli(ByVal strCoddb As String, ByVal strRiga As String, ByRef nNewRiga As Decimal) As Boolean
    Try
      Dim strCod As String = dsCicli.Tables(0).ExtendedProperties("coddb")
      nNewRiga = RigaTra("cicli", "dd_", strCod, strRiga, True)
      ThrowRemoteEvent(New NTSEventArgs("NUOVARIGA:", ""))
      ' Only the key, client and work order are written; the other cycle columns are left to the
      ' table's defaults.
      EseguiComando("insert into cicli (codditt, dd_coddb, dd_riga, dd_coclie, dd_commeca) values (@ditta, @cod, @riga, @clie, @comm)", "@cod", strCod, _
                    "@riga", nNewRiga, "@clie", NTSCInt(stredFilCodClientiForm), "@comm", NTSCInt(stredFilCommForm))
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

End Class
