' Entity della distinta base: testata (distbas), albero, accesso ai dati su PostgreSQL.
' Materiali e cicli sono in CLEDBDIBA.Righe.vb, gli strumenti in CLEDBDIBA.Strumenti.vb.
Public Class CLEDBDIBA
  Inherits CLE__BASN

#Region " Variabili "
  Public strDittaCorrente As String = ""
  ''' <summary>
  ''' CaricaDistbas creates this on first use and then keeps it, so the DISTBAS table object stays
  ''' the same for the life of the entity.
  ''' </summary>
  Public dsDistbas As DataSet
  Public dsMovdis As DataSet
  Public dsCicli As DataSet
  Public dttTc As DataTable

  'Stato della distinta aperta
  Public strChild As String = ""
  ''' <summary>
  ''' Apri and NuovoStato0 normalise this to its distinta code before loading; FileApriDocCheckApri
  ''' also sets it.
  ''' </summary>
  Public strDibaCoddb As String = ""
  Public strFirstDibaCoddb As String = ""
  ''' <summary>
  ''' When this differs from strDibaCoddb, Apri and NuovaTestata keep its header as the first row of
  ''' DISTBAS.
  ''' </summary>
  Public strCodiceRoot As String = ""
  Public strFilCodArtPad As String = ""
  Public bDibaOpen As Boolean
  Public bDibaGruppo As Boolean
  Public bFirstTime As Boolean
  Public strCodartaperto As String = ""
  Public strCodartnuovo As String = ""
  Public strOrder As String = "R"
  Public strTipoOpz As String = ""
  Public nCodTagl As Integer
  Public strGesvar As String = ""
  Public strKeyNodePFSL As String = ""
  Public strRiapri As String = ""
  Public nFiltroCommessa As Integer

  'Opzioni e moduli
  Public bModTCP As Boolean
  Public bModTCO As Boolean
  Public bUsaFiltroPadre As Boolean
  Public bControllaAbbinamenti As Boolean
  Public bVisualizzaNoteArticoloFiglio As Boolean

  'Scambio con la form tramite RemoteEvent
  Public strIsCiclicoMd_codfigli As String = ""
  Public bIsCiclico As Boolean
  Public stredFilCodClientiForm As String = ""
  Public stredFilCommForm As String = ""
  Public stredCodFi As String = ""
  Public strlbDesFi As String = ""
  Public strCommMd_codfigli As String = ""
  Public strCommAr_descr As String = ""
  Public dCommRiga As Decimal

  'Campi delle finestre di dialogo
  Public strDudbCodart As String = ""
  Public strDbifCodDB As String = ""
  Public strCodArtPad As String = ""
  Public strDataValid As String = ""
  Public strCodClienti As String = ""
  Public strComm As String = ""
  Public strLOTTO As String = ""
  'Filtri (articolo padre, data, lotto, cliente, commessa) con cui la finestra mostra i materiali (ultimo MovdisApri).
  Public aFiltriMovdis() As String = {Nothing, Nothing, Nothing, Nothing, Nothing}
  Public bDbifAnnulla As Boolean
  Public strDbnoCodDB As String = ""
  Public strdtInVal As String = ""
  Public strCodPadre As String = ""
  Public lCodClie As Integer
  Public lCommeca As Integer
  Public lLottoIn As Integer
  Public bDbcoAnnulla As Boolean
  Public strChmoCoddb As String = ""
  Public dChmoRiga As Decimal
  Public strChmoCodfigli As String = ""
  Public strChmoDesfigli As String = ""
  Public strChciCoddb As String = ""
  Public dChciRiga As Decimal
  Public nChciFase As Integer
  Public nChciCodlavo As Integer
  Public strChciDeslavo As String = ""
  Public strAbtcCoddb As String = ""
  Public dAbtcRiga As Decimal
  Public strAbtcCodfigli As String = ""
  Public strAbtcTipoLegame As String = ""
  Public nAbtcCodTaglF As Integer

  ''' <summary>
  ''' These are set only while InTransazione runs. CreaComando uses them when present; otherwise
  ''' each command opens its own connection.
  ''' </summary>
  Private oConn As NpgsqlConnection
  Private oTran As NpgsqlTransaction
#End Region

#Region " Inizializzazione "
  Public Overrides Function Init(ByRef App As CLE__APP, ByRef Script As Object, ByRef CleComm As Object, _
                                 ByVal strParam As String, ByVal Remoting As Boolean, _
                                 ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    Try
      ' The company is copied only after the base initialisation succeeds.
      If Not MyBase.Init(App, Script, CleComm, strParam, Remoting, strRemoteServer, strRemotePort) Then Return False
      strDittaCorrente = oApp.Ditta
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CaricaUnitaMisura() As DataTable
    Try
      Return ApriQuery("select tb_codumis, tb_desumis from tabumis where codditt=@ditta order by tb_codumis")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CaricaOpzReg() As Boolean
    Try
      ' A stored value of 0, or the default, leaves the option off, and any other integer turns it
      ' on.
      bUsaFiltroPadre = NTSCInt(oApp.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "UsaFiltroPadre", "0", " ", "0")) <> 0
      bControllaAbbinamenti = NTSCInt(oApp.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "ControllaAbbinamenti", "0", " ", "0")) <> 0
      'K = tempi dei cicli anche in ore, minuti e secondi (colonne xx_)
      strGesvar = UCase(oApp.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "FormatoTempi", "K", " ", "K"))
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Accesso ai dati "
  'Comando sulla transazione aperta o su una nuova connessione; aParam: coppie nome, valore. @ditta c'è sempre.
  Public Overridable Function CreaComando(ByVal strSql As String, ByVal aParam() As Object) As NpgsqlCommand
    ' Outside a transaction a new connection is created for each command, and ApriQuery and
    ' EseguiComando dispose of it in their Finally blocks.
    Dim cmd As New NpgsqlCommand(strSql, If(oConn, New NpgsqlConnection(oApp.strConnessione)), oTran)
    ' @ditta is always added, so SQL text can use it without the caller passing it.
    cmd.Parameters.AddWithValue("ditta", strDittaCorrente)
    ' Parameters are read in name-value pairs, and a trailing unpaired element is ignored: with
    ' five elements only indexes 0-1 and 2-3 are used. The leading @ is stripped from each name,
    ' and Nothing becomes DBNull.
    For i As Integer = 0 To aParam.Length - 2 Step 2
      cmd.Parameters.AddWithValue(NTSCStr(aParam(i)).TrimStart("@"c), If(aParam(i + 1), DBNull.Value))
    Next
    ' The transaction connection is already open, so only new connections are opened here.
    If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
    Return cmd
  End Function

  Public Overridable Function ApriQuery(ByVal strSql As String, ByVal ParamArray aParam() As Object) As DataTable
    Dim dtt As New DataTable
    Dim cmd As NpgsqlCommand = CreaComando(strSql, aParam)
    Try
      ' The adapter fills a fresh DataTable. For insert ... returning statements, this is how
      ' callers get the inserted rows back.
      Using da As New NpgsqlDataAdapter(cmd)
        da.Fill(dtt)
      End Using
      Return dtt
    Finally
      ' Inside a transaction the connection belongs to InTransazione and must stay open for the
      ' commands that follow.
      If oTran Is Nothing Then cmd.Connection.Dispose()
    End Try
  End Function

  Public Overridable Function EseguiComando(ByVal strSql As String, ByVal ParamArray aParam() As Object) As Integer
    Dim cmd As NpgsqlCommand = CreaComando(strSql, aParam)
    Try
      Return cmd.ExecuteNonQuery()
    Finally
      If oTran Is Nothing Then cmd.Connection.Dispose()
    End Try
  End Function

  Public Overridable Sub InTransazione(ByVal oAzione As Action)
    ' The connection and transaction are kept in fields so that every ApriQuery or EseguiComando
    ' called inside oAzione joins them.
    oConn = New NpgsqlConnection(oApp.strConnessione)
    oConn.Open()
    oTran = oConn.BeginTransaction()
    Try
      oAzione()
      ' The commit happens only when the whole action completes.
      oTran.Commit()
    Catch
      ' Any exception rolls back all the work done in the action and is rethrown unchanged.
      oTran.Rollback()
      Throw
    Finally
      ' The fields are cleared in every case, so later commands go back to opening their own
      ' connections.
      oConn.Dispose()
      oConn = Nothing
      oTran = Nothing
    End Try
  End Sub

  'Scrive nel database le righe aggiunte, modificate e cancellate: colonne codditt e strPref*.
  Public Overridable Sub ScriviRighe(ByVal dtt As DataTable, ByVal strTabella As String, ByVal strPref As String, ByVal aChiavi() As String)
    ' Only codditt and columns with the table prefix are written, so other columns in the
    ' DataTable, such as xx_ aliases, are left out.
    Dim aCol() As String = (From c As DataColumn In dtt.Columns Where c.ColumnName = "codditt" OrElse c.ColumnName.StartsWith(strPref) Select c.ColumnName).ToArray
    ' Rows are located by company and by their original key values, passed as @o_ parameters, so
    ' an update can also change a key column.
    Dim strWhere As String = " where codditt=@ditta and " & String.Join(" and ", aChiavi.Select(Function(c) c & "=@o_" & c))
    For Each dr As DataRow In dtt.Rows
      Dim lPar As New List(Of Object)
      For Each strChiave As String In aChiavi
        ' Added rows have no original version, so their current key is used; deleted rows only
        ' have the original one.
        lPar.AddRange({"o_" & strChiave, dr(strChiave, If(dr.RowState = DataRowState.Added, DataRowVersion.Current, DataRowVersion.Original))})
      Next
      ' The current values of a deleted row cannot be read, so deletes get key parameters only.
      If dr.RowState <> DataRowState.Deleted Then
        For Each strCol As String In aCol
          lPar.AddRange({strCol, dr(strCol)})
        Next
      End If
      ' Unchanged rows match no case and are skipped. Row states are not accepted here; Salva does
      ' that afterwards.
      Select Case dr.RowState
        Case DataRowState.Added
          EseguiComando("insert into " & strTabella & " (" & String.Join(",", aCol) & ") values (" & _
                        String.Join(",", aCol.Select(Function(c) "@" & c)) & ")", lPar.ToArray)
        Case DataRowState.Modified
          ' For example, a header whose db_coddb changed from A to B runs set db_coddb=@db_coddb
          ' (B) where db_coddb=@o_db_coddb (A).
          EseguiComando("update " & strTabella & " set " & String.Join(",", aCol.Select(Function(c) c & "=@" & c)) & strWhere, lPar.ToArray)
        Case DataRowState.Deleted
          EseguiComando("delete from " & strTabella & strWhere, lPar.ToArray)
      End Select
    Next
  End Sub

  'Default delle colonne presi dallo schema (solo i valori costanti) e ditta corrente.
  Public Overridable Sub ImpostaDefault(ByVal dtt As DataTable, ByVal strTabella As String)
    ' The company default is set first, so a constant schema default for codditt read below would
    ' replace it.
    If dtt.Columns.Contains("codditt") Then dtt.Columns("codditt").DefaultValue = strDittaCorrente
    ' Defaults come from the PostgreSQL catalogue, filtered by table name only.
    For Each dr As DataRow In ApriQuery("select column_name, column_default from information_schema.columns " & _
                                        "where table_name=@tab and column_default is not null", "@tab", strTabella).Rows
      Dim strVal As String = NTSCStr(dr(1))
      ' Text defaults are stored as 'value'::type, and the pattern keeps the value: 'N'::bpchar
      ' gives N. Numeric defaults such as 0 pass unchanged.
      Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strVal, "^'(.*)'::")
      If m.Success Then strVal = m.Groups(1).Value
      If dtt.Columns.Contains(NTSCStr(dr(0))) Then
        Try
          ' Defaults that are expressions, such as a function call, fail the conversion to the
          ' column type. The empty Catch skips them, leaving that column without a default.
          dtt.Columns(NTSCStr(dr(0))).DefaultValue = Convert.ChangeType(strVal, dtt.Columns(NTSCStr(dr(0))).DataType, Globalization.CultureInfo.InvariantCulture)
        Catch
        End Try
      End If
    Next
  End Sub

  'Copia le righe di una distinta (INSERT ... SELECT): strPref coddb diventa @dest, aSost = coppie colonna, espressione.
  Public Overridable Function CopiaRighe(ByVal strTabella As String, ByVal strPref As String, ByVal strOrig As String, ByVal strDest As String, _
                                         ByVal strWhere As String, ByVal aSost() As String, ByVal ParamArray aParam() As Object) As DataTable
    ' The column list comes from information_schema in table order, so the insert covers every
    ' column of the table.
    Dim aCol() As String = (From dr As DataRow In ApriQuery("select column_name from information_schema.columns where table_name=@tab order by ordinal_position", _
                                                            "@tab", strTabella).Rows Select NTSCStr(dr(0))).ToArray
    ' Each column copies its source value from alias t, except the prefix coddb column, which
    ' takes @dest.
    Dim aEspr() As String = aCol.Select(Function(c) If(c = strPref & "coddb", "@dest", "t." & c)).ToArray
    For i As Integer = 0 To aSost.Length - 2 Step 2
      ' aSost replaces the expression of a named column, for example md_riga with @base +
      ' row_number() over (order by t.md_riga). The expression may use any parameter passed in
      ' aParam.
      aEspr(Array.IndexOf(aCol, aSost(i))) = aSost(i + 1)
    Next
    ' strWhere is appended after the coddb condition, so it must start with " and" and refer to
    ' alias t. The caller's parameters come first, followed by @orig and @dest.
    Return ApriQuery("insert into " & strTabella & " (" & String.Join(",", aCol) & ") select " & String.Join(",", aEspr) & " from " & strTabella & _
                     " t where t.codditt=@ditta and t." & strPref & "coddb=@orig" & strWhere & " returning *", _
                     aParam.Concat({"@orig", strOrig, "@dest", strDest}).ToArray)
  End Function

  Public Overridable Function MaxRiga(ByVal strTabella As String, ByVal strPref As String, ByVal strCoddb As String) As Decimal
    ' coalesce gives 0 for a distinta with no rows. Callers floor the result and number new rows
    ' from it.
    Return NTSCDec(ApriQuery("select coalesce(max(" & strPref & "riga),0) from " & strTabella & " where codditt=@ditta and " & strPref & "coddb=@cod", _
                             "@cod", strCoddb).Rows(0)(0))
  End Function
#End Region

#Region " Chiavi dell'albero "
  'Segmenti separati da CR; EstraiDaKey(key, n, True) = n-esimo segmento dalla fine ("" se non c'è).
  Public Overridable Function EstraiDaKey(ByVal strKey As String, ByVal nPos As Integer, ByVal bDaFine As Boolean) As String
    Try
      ' Segments are split on carriage return. For A, B and C joined by CR, nPos 0 from the end
      ' gives C, 1 gives B and 3 gives an empty string, while nPos 0 from the start gives A.
      Dim aSeg() As String = NTSCStr(strKey).Split(vbCr(0))
      Dim i As Integer = If(bDaFine, aSeg.Length - 1 - nPos, nPos)
      Return If(i < 0 OrElse i >= aSeg.Length, "", aSeg(i))
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Segmento "codice LF riga TAB componente": nPos 1 codice, 2 riga, 3 componente.
  Public Overridable Function EstraiDaNome(ByVal strNome As String, ByVal nPos As Integer) As String
    Try
      ' For example, DB1, LF, 5, TAB, ART gives DB1 for 1, 5 for 2 and ART for 3. A segment
      ' without LF gives empty strings for 2 and 3.
      Dim aCod() As String = NTSCStr(strNome).Split(vbLf(0))
      If nPos = 1 Then Return aCod(0)
      ' The root key built by Apri has nothing between LF and TAB, so its row part is empty.
      Dim aRiga() As String = If(aCod.Length > 1, aCod(1), "").Split(vbTab(0))
      If nPos = 2 Then Return aRiga(0)
      Return If(aRiga.Length > 1, aRiga(1), "")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Distinta mostrata da un nodo: la prima, risalendo dal nodo, che esiste (foglie e cicli mostrano quella del padre).
  Public Overridable Function DistintaDelNodo(ByVal strNodo As String, ByVal strCoddb As String, ByRef strArt As String) As String
    ' The loop walks the segments from the last to the first, with i = 0 being the node itself.
    Dim nSeg As Integer = NTSCStr(strNodo).Split(vbCr(0)).Length
    For i As Integer = 0 To nSeg - 1
      Dim strSeg As String = EstraiDaKey(strNodo, i, True)
      ' A leading ! on the code is ignored for the lookup.
      Dim strCod As String = EstraiDaNome(strSeg, 1).TrimStart("!"c)
      ' Only segments with an LF part are considered. The first whose code has a header wins, and
      ' its component part is returned in strArt.
      If strSeg.Contains(vbLf) AndAlso EsisteDistinta(strCod) Then
        strArt = EstraiDaNome(strSeg, 3)
        Return strCod
      End If
    Next
    ' When no segment on the path has a distinta, both results fall back to strCoddb.
    strArt = strCoddb
    Return strCoddb
  End Function
#End Region

#Region " Articoli e distinte "
  'Articolo per codice (bEsatto) o anche per codice distinta.
  Public Overridable Function LeggiArtico(ByVal strCod As String, Optional ByVal bEsatto As Boolean = False) As DataTable
    ' The non-exact form also matches articles whose ar_coddb equals the code. Ordering on the
    ' exact match first prefers an article with that very code, so code X returns article X rather
    ' than an article Y pointing to distinta X. The ! prefix is removed before the lookup.
    Return ApriQuery("select * from artico where codditt=@ditta and (ar_codart=@cod" & If(bEsatto, "", " or ar_coddb=@cod") & _
                     ") order by (ar_codart=@cod) desc limit 1", "@cod", NTSCStr(strCod).TrimStart("!"c))
  End Function

  Public Overridable Function EsisteDistinta(ByVal strCoddb As String) As Boolean
    ' Throughout the class, a code counts as a distinta exactly when its header exists in distbas.
    Return ApriQuery("select 1 from distbas where codditt=@ditta and db_coddb=@cod", "@cod", strCoddb).Rows.Count > 0
  End Function

  'Tipo opzionalità e scala taglie dell'articolo della distinta.
  Public Overridable Sub LeggiDatiArticolo(ByVal strCoddb As String)
    Dim dtt As DataTable = LeggiArtico(strCoddb)
    ' A missing article leaves an empty option type and scale 0.
    strTipoOpz = If(dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)("ar_tipoopz")).Trim)
    nCodTagl = If(dtt.Rows.Count = 0, 0, NTSCInt(dtt.Rows(0)("ar_codtagl")))
  End Sub

  Public Overridable Function TrovaCoddb(ByVal strCodice As String) As String
    Try
      ' The lookup is exact after stripping !. A non-blank ar_coddb redirects to that distinta;
      ' otherwise, including for unknown codes, the code itself is returned.
      strCodice = NTSCStr(strCodice).TrimStart("!"c)
      Dim dtt As DataTable = LeggiArtico(strCodice, True)
      If dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)("ar_coddb")).Trim <> "" Then Return NTSCStr(dtt.Rows(0)("ar_coddb")).Trim
      Return strCodice
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function IsSemiLavorato(ByVal strCodice As String) As Boolean
    Try
      ' A blank code returns False without querying.
      Return NTSCStr(strCodice).Trim <> "" AndAlso EsisteDistinta(TrovaCoddb(strCodice))
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Falso per gli articoli a variante (con articolo root).
  Public Overridable Function ControllaArticolo(ByVal strCodart As String) As Boolean
    Try
      Dim dtt As DataTable = LeggiArtico(strCodart, True)
      ' Unknown codes also return True; only an article with a root code returns False.
      Return dtt.Rows.Count = 0 OrElse NTSCStr(dtt.Rows(0)("ar_codroot")).Trim = ""
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Una foglia diventa ramo: crea la testata della sua distinta.
  Public Overridable Function DaFogliaARamo(ByVal strCodart As String) As Boolean
    Try
      strCodart = strCodart.TrimStart("!"c)
      Dim strCoddb As String = TrovaCoddb(strCodart)
      ' A code that already has a header returns True without changes.
      If EsisteDistinta(strCoddb) Then Return True
      If LeggiArtico(strCodart, True).Rows.Count = 0 Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000001, "Articolo '|" & strCodart & "|' inesistente."))
      End If
      ' Only company and code are written, so the other header columns get their database
      ' defaults.
      EseguiComando("insert into distbas (codditt, db_coddb) values (@ditta, @cod)", "@cod", strCoddb)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function GetDescrArtico(ByVal strCodart As String, ByRef strDescr As String, ByRef dtt As DataTable) As Boolean
    Try
      dtt = LeggiArtico(strCodart)
      strDescr = If(dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)("ar_descr")))
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function GetDttArtico(ByVal strCodart As String, ByRef dtt As DataTable) As Boolean
    Try
      dtt = LeggiArtico(strCodart)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function GetDistbas(ByVal strCoddb As String, ByRef dtt As DataTable) As Boolean
    Try
      ' The header flags come back under xx_ aliases, with no row when the distinta does not
      ' exist.
      dtt = ApriQuery("select db_fascialiv as xx_fascialiv, db_gruppo as xx_gruppo, db_fantasma as xx_fantasma " & _
                      "from distbas where codditt=@ditta and db_coddb=@cod", "@cod", strCoddb)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function GetArticoUnMis(ByVal strCodart As String) As String
    Try
      Dim dtt As DataTable = LeggiArtico(strCodart, True)
      If dtt.Rows.Count = 0 Then Return ""
      ' Blank units are dropped and duplicates merged: PZ and KG give PZ§KG, KG and KG give KG,
      ' and PZ with a blank gives PZ.
      Return String.Join("§", {NTSCStr(dtt.Rows(0)("ar_unmis")).Trim, NTSCStr(dtt.Rows(0)("ar_unmis2")).Trim}.Where(Function(s) s <> "").Distinct)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CercaDatiAggiuntiviMateriaPrima(ByVal strCodart As String, ByVal lFase As Integer, ByRef dtt As DataTable) As Boolean
    Try
      ' The left joins keep the article when its supplier or warehouse is missing, returning ''
      ' for their descriptions. The match is on the exact ar_codart.
      dtt = ApriQuery("select a.ar_descr, a.ar_makebuy, coalesce(f.an_descr1,'') as xx_forn1, a.ar_magprod, coalesce(m.tb_desmaga,'') as xx_magprod " & _
                      "from artico a left join anagra f on f.codditt=a.codditt and f.an_conto=a.ar_forn " & _
                      "left join tabmaga m on m.codditt=a.codditt and m.tb_codmaga=a.ar_magprod " & _
                      "where a.codditt=@ditta and a.ar_codart=@cod", "@cod", strCodart)
      Return dtt.Rows.Count > 0
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function CaricaTaglie2(ByVal strCoddb As String) As DataTable
    Try
      Dim dtt As DataTable = LeggiArtico(strCoddb)
      ' An unknown article gives scale 0, which returns whatever sizes are stored under scale 0.
      Return ApriQuery("select tb_indtagl, tb_destagl from tabtagl where codditt=@ditta and tb_codtagl=@scala order by tb_indtagl", _
                       "@scala", If(dtt.Rows.Count = 0, 0, NTSCInt(dtt.Rows(0)("ar_codtagl"))))
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Testata "
  'Ricarica la tabella DISTBAS (sempre lo stesso oggetto, legato alla form) con le testate aCod, nell'ordine.
  'Restituisce se esiste l'ultima.
  Public Overridable Function CaricaDistbas(ByVal ParamArray aCod() As String) As Boolean
    Dim dtt As DataTable = Nothing
    If dsDistbas Is Nothing Then
      dsDistbas = New DataSet
      ' A query with where false returns the column schema without rows, so the table and its
      ' defaults are built only once.
      dtt = ApriQuery("select * from distbas where false")
      dtt.TableName = "DISTBAS"
      dsDistbas.Tables.Add(dtt)
      ImpostaDefault(dtt, "distbas")
    End If
    ' Clearing rather than replacing keeps the same DataTable object the form holds.
    dsDistbas.Tables("DISTBAS").Clear()
    ' Distinct avoids loading the same header twice, for example when the root and the open
    ' distinta coincide.
    For Each strCod As String In aCod.Distinct
      dtt = ApriQuery("select * from distbas where codditt=@ditta and db_coddb=@cod", "@cod", strCod)
      For Each dr As DataRow In dtt.Rows
        dsDistbas.Tables("DISTBAS").ImportRow(dr)
      Next
    Next
    ' Loaded rows are marked unchanged, so later saves write only user edits.
    dsDistbas.AcceptChanges()
    ' Only the last distinct code decides the result: with R and D, the return says whether D
    ' exists, not R.
    Return dtt.Rows.Count > 0
  End Function

  'Testate della radice e (se diversa) della distinta strDibaCoddb, che resta l'ultima riga.
  Public Overridable Function Apri(ByVal strDitta As String, ByVal strFilCodArtPad As String, ByRef strNodeName As String, _
                                   ByRef strRootKey As String, ByRef strDescr As String, ByRef ds As DataSet) As Boolean
    Try
      If strDitta <> "" Then strDittaCorrente = strDitta
      ' Both codes are upper-cased and resolved through TrovaCoddb before loading.
      strDibaCoddb = TrovaCoddb(UCase(NTSCStr(strDibaCoddb).Trim))
      strCodiceRoot = TrovaCoddb(UCase(NTSCStr(strCodiceRoot).Trim))
      ' A blank root loads the open distinta alone. Otherwise the root header comes first and the
      ' open one last.
      If Not CaricaDistbas(If(strCodiceRoot = "", strDibaCoddb, strCodiceRoot), strDibaCoddb) Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000002, "Distinta base '|" & strDibaCoddb & "|' inesistente."))
      End If
      ' The description comes from the parent-article filter when one is given, otherwise from the
      ' distinta code.
      Dim strArt As String = If(NTSCStr(strFilCodArtPad).Trim <> "", UCase(strFilCodArtPad.Trim), strDibaCoddb)
      Dim dtt As DataTable = Nothing
      GetDescrArtico(strArt, strDescr, dtt)
      strNodeName = strDibaCoddb & " - "
      ' The root key is the code, LF, an empty row number, TAB and the article, which is the
      ' layout EstraiDaNome reads.
      strRootKey = strDibaCoddb & vbLf & vbTab & strArt
      ds = dsDistbas
      LeggiDatiArticolo(strDibaCoddb)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function NuovoStato0(ByRef ds As DataSet, ByVal strFilCodArtPad As String) As Boolean
    Try
      strDibaCoddb = TrovaCoddb(UCase(NTSCStr(strDibaCoddb).Trim))
      ' CaricaDistbas clears DISTBAS even when nothing is found, so the new row below becomes the
      ' only one.
      If CaricaDistbas(strDibaCoddb) Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000003, "Distinta base '|" & strDibaCoddb & "|' già esistente."))
      End If
      ' A group distinta does not need a matching article.
      If Not bDibaGruppo AndAlso LeggiArtico(strDibaCoddb).Rows.Count = 0 Then
        Throw New NTSException(oApp.Tr(Me, 130500000000000001, "Articolo '|" & strDibaCoddb & "|' inesistente."))
      End If
      Dim dr As DataRow = dsDistbas.Tables("DISTBAS").NewRow
      dr("db_coddb") = strDibaCoddb
      dr("db_gruppo") = If(bDibaGruppo, "S", "N")
      ' The row is left in Added state, so Salva inserts it through ScriviRighe.
      dsDistbas.Tables("DISTBAS").Rows.Add(dr)
      ds = dsDistbas
      LeggiDatiArticolo(strDibaCoddb)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Testata della distinta strCoddb, la riga corrente, e prima di essa (riga 0, come in Apri) quella della radice se diversa.
  Public Overridable Function NuovaTestata(ByVal strCoddb As String) As Boolean
    Try
      LeggiDatiArticolo(strCoddb)
      ' When strCoddb has no header, the method returns False without adding the root.
      If Not CaricaDistbas(strCoddb) Then Return False
      ' The db_coddb<>@coddb condition returns nothing when the root is this same distinta, so it
      ' is never loaded twice.
      Dim dtt As DataTable = ApriQuery("select * from distbas where codditt=@ditta and db_coddb=@cod and db_coddb<>@coddb", "@cod", strCodiceRoot, "@coddb", strCoddb)
      For Each dr As DataRow In dtt.Rows
        Dim drRadice As DataRow = dsDistbas.Tables("DISTBAS").NewRow
        drRadice.ItemArray = dr.ItemArray
        ' The root is inserted at position 0 so that the open distinta stays the last row, as
        ' after Apri.
        dsDistbas.Tables("DISTBAS").Rows.InsertAt(drRadice, 0)
        ' The root row is marked unchanged so that ScriviRighe does not insert it again.
        drRadice.AcceptChanges()
      Next
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'bDelete False: scrive la testata; True: cancella la distinta strKey con materiali, cicli, abbinamenti, chiavi e note.
  Public Overridable Function Salva(ByVal bDelete As Boolean, ByVal strNodo As String, ByVal strKey As String) As Boolean
    Try
      If bDelete Then
        ' The seven statements run as one command sharing @cod. The key comes from strKey, not
        ' from the DISTBAS table.
        EseguiComando("delete from distbas where codditt=@ditta and db_coddb=@cod; delete from movdis where codditt=@ditta and md_coddb=@cod; " & _
                      "delete from cicli where codditt=@ditta and dd_coddb=@cod; delete from movdistt where codditt=@ditta and mt_coddb=@cod; " & _
                      "delete from movdistc where codditt=@ditta and mc_coddb=@cod; delete from movdispk where codditt=@ditta and pk_coddb=@cod; " & _
                      "delete from distnote where codditt=@ditta and dn_coddb=@cod", "@cod", strKey)
      Else
        ScriviRighe(dsDistbas.Tables("DISTBAS"), "distbas", "db_", {"db_coddb"})
      End If
      ' Both paths end with every row accepted, so RecordIsChanged reports False until the next
      ' edit.
      dsDistbas.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function Ripristina(ByVal nPosition As Integer, ByVal strFilter As String) As Boolean
    Try
      ' RejectChanges drops added rows, restores deleted ones and reverts edited values to the
      ' last accepted state.
      If dsDistbas IsNot Nothing Then dsDistbas.RejectChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function RecordIsChanged() As Boolean
    Try
      ' The result is False when DISTBAS was never loaded.
      Return dsDistbas IsNot Nothing AndAlso dsDistbas.HasChanges
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Apertura da un chiamante: l'articolo deve avere la distinta; strNomeRamo = articolo padre da filtrare.
  Public Overridable Function FileApriDocCheckApri(ByVal strCodart As String, ByRef strNomeRamo As String) As Boolean
    Try
      Dim strCoddb As String = TrovaCoddb(strCodart.Trim)
      ' Nothing is changed when the distinta does not exist.
      If Not EsisteDistinta(strCoddb) Then Return False
      strDibaCoddb = strCoddb
      strCodiceRoot = strCoddb
      ' The branch name is set only when the article uses a distinta under a different code. For
      ' example, article B with ar_coddb A opens A filtered on B.
      strNomeRamo = If(strCoddb <> strCodart.Trim, strCodart.Trim, "")
      ' This sets the field. Apri has a parameter with the same name, which hides this field
      ' inside Apri.
      strFilCodArtPad = strNomeRamo
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

End Class
