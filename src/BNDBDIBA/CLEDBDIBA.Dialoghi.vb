' Entity della distinta base: dati delle finestre di dialogo (note di versione, chiavi di percorso, abbinamenti taglie/colori).
Partial Public Class CLEDBDIBA

#Region " Righe di una riga della distinta "
  'Sostituisce le righe di strTabella con chiave aChiave (coppie colonna, valore) con le righe correnti di dtt (colonne aCol);
  'una riga con la prima colonna vuota o zero non si scrive, una ripetuta si scrive una volta sola.
  Public Overridable Function SostituisciRighe(ByVal strTabella As String, ByVal aChiave() As Object, ByVal aCol() As String, ByVal dtt As DataTable) As Boolean
    Try
      Dim lChiave As New List(Of String)
      Dim lPar As New List(Of Object)
      For i As Integer = 0 To aChiave.Length - 2 Step 2
        lChiave.Add(NTSCStr(aChiave(i)))
        lPar.AddRange({"@" & NTSCStr(aChiave(i)), aChiave(i + 1)})
      Next
      Dim aTutte() As String = lChiave.Concat(aCol).ToArray
      InTransazione(Sub()
                      EseguiComando("delete from " & strTabella & " where codditt=@ditta and " & _
                                    String.Join(" and ", lChiave.Select(Function(c) c & "=@" & c)), lPar.ToArray)
                      For Each dr As DataRow In dtt.Select("", "", DataViewRowState.CurrentRows)
                        If NTSCStr(dr(aCol(0))).Trim = "" OrElse NTSCStr(dr(aCol(0))).Trim = "0" Then Continue For
                        Dim lRiga As New List(Of Object)(lPar)
                        For Each strCol As String In aCol
                          lRiga.AddRange({"@" & strCol, If(dtt.Columns(strCol).DataType Is GetType(String), NTSCStr(dr(strCol)).Trim, dr(strCol))})
                        Next
                        EseguiComando("insert into " & strTabella & " (codditt," & String.Join(",", aTutte) & ") values (@ditta," & _
                                      String.Join(",", aTutte.Select(Function(c) "@" & c)) & ") on conflict do nothing", lRiga.ToArray)
                      Next
                    End Sub)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Note di versione "
  'Chiave della nota: distinta strDbnoCodDB, articolo padre, cliente, commessa e lotto passati dalla form.
  Public Overridable Function ChiaveNoteVersione() As Object()
    Return {"@cod", strDbnoCodDB.Trim, "@padre", NTSCStr(strCodPadre).Trim, "@clie", lCodClie, "@comm", lCommeca, "@lotto", lLottoIn}
  End Function

  'Nota della versione valida alla data strdtInVal (l'ultima iniziata entro quella data); strInizio = suo inizio, "" se non c'è.
  Public Overridable Function LeggiNoteVersione(ByRef strInizio As String, ByRef strNote As String) As Boolean
    Try
      Dim dtt As DataTable = ApriQuery("select dn_dtinval, dn_note from distnote where codditt=@ditta and dn_coddb=@cod and dn_codpadre=@padre " & _
                                       "and dn_coclie=@clie and dn_commeca=@comm and dn_lottoin=@lotto and dn_dtinval<=@data " & _
                                       "order by dn_dtinval desc limit 1", ChiaveNoteVersione.Concat({"@data", CDate(strdtInVal).Date}).ToArray)
      strInizio = If(dtt.Rows.Count = 0, "", CDate(dtt.Rows(0)("dn_dtinval")).ToShortDateString)
      strNote = If(dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)("dn_note")))
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Scrive la nota della versione che inizia a strInizio.
  Public Overridable Function SalvaNoteVersione(ByVal strInizio As String, ByVal strNote As String) As Boolean
    Try
      EseguiComando("insert into distnote (codditt, dn_coddb, dn_dtinval, dn_codpadre, dn_coclie, dn_commeca, dn_lottoin, dn_note) " & _
                    "values (@ditta, @cod, @data, @padre, @clie, @comm, @lotto, @note) on conflict (codditt, dn_coddb, dn_dtinval, dn_codpadre, " & _
                    "dn_coclie, dn_commeca, dn_lottoin) do update set dn_note=excluded.dn_note", _
                    ChiaveNoteVersione.Concat({"@data", CDate(strInizio).Date, "@note", NTSCStr(strNote)}).ToArray)
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Chiavi di percorso "
  'Chiavi di percorso della riga dRiga della distinta strCoddb: strTipo M materiali, C cicli.
  Public Overridable Function LeggiChiaviPercorso(ByVal strTipo As String, ByVal strCoddb As String, ByVal dRiga As Decimal) As DataTable
    Try
      Return ApriQuery("select pk_chiave from movdispk where codditt=@ditta and pk_tipo=@tipo and pk_coddb=@cod and pk_riga=@riga order by pk_chiave", _
                       "@tipo", strTipo, "@cod", strCoddb, "@riga", dRiga)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function SalvaChiaviPercorso(ByVal strTipo As String, ByVal strCoddb As String, ByVal dRiga As Decimal, ByVal dtt As DataTable) As Boolean
    Try
      Return SostituisciRighe("movdispk", {"pk_tipo", strTipo, "pk_coddb", strCoddb, "pk_riga", dRiga}, {"pk_chiave"}, dtt)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

#Region " Abbinamenti taglie e colori della riga "
  'Riga strAbtcCoddb/dAbtcRiga: TAGLIE = taglie della scala della distinta con la taglia abbinata del componente (mt_indtagf),
  'TAGLIEF = taglie del componente (scala nAbtcCodTaglF, o quella della distinta), MOVDISTC = abbinamenti colori.
  Public Overridable Function AbtcApri(ByRef ds As DataSet) As Boolean
    Try
      Dim dttArt As DataTable = LeggiArtico(strAbtcCoddb)
      Dim nScalaP As Integer = If(dttArt.Rows.Count = 0, 0, NTSCInt(dttArt.Rows(0)("ar_codtagl")))
      LeggiAbbinamenti(strAbtcCoddb, dAbtcRiga, ds)
      ds.Tables.Add(ApriQuery("select t.tb_indtagl as mt_indtagp, t.tb_destagl as xx_destagp, a.mt_indtagf from tabtagl t " & _
                              "left join movdistt a on a.codditt=t.codditt and a.mt_coddb=@cod and a.mt_riga=@riga and a.mt_indtagp=t.tb_indtagl " & _
                              "where t.codditt=@ditta and t.tb_codtagl=@scala order by t.tb_indtagl", _
                              "@cod", strAbtcCoddb, "@riga", dAbtcRiga, "@scala", nScalaP))
      ds.Tables(ds.Tables.Count - 1).TableName = "TAGLIE"
      ds.Tables.Add(ApriQuery("select tb_indtagl, tb_destagl from tabtagl where codditt=@ditta and tb_codtagl=@scala order by tb_indtagl", _
                              "@scala", If(nAbtcCodTaglF <> 0, nAbtcCodTaglF, nScalaP)))
      ds.Tables(ds.Tables.Count - 1).TableName = "TAGLIEF"
      ds.Tables("TAGLIE").Columns("mt_indtagp").ReadOnly = True
      ds.Tables("TAGLIE").Columns("xx_destagp").ReadOnly = True
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  'Scrive gli abbinamenti della riga: le taglie senza taglia del componente e i colori senza colore del padre non si scrivono.
  Public Overridable Function AbtcSalva(ByVal ds As DataSet, ByVal bTaglie As Boolean, ByVal bColori As Boolean) As Boolean
    Try
      If bTaglie Then
        SostituisciRighe("movdistt", {"mt_coddb", strAbtcCoddb, "mt_riga", dAbtcRiga}, {"mt_indtagf", "mt_indtagp"}, ds.Tables("TAGLIE"))
      End If
      If bColori Then
        SostituisciRighe("movdistc", {"mc_coddb", strAbtcCoddb, "mc_riga", dAbtcRiga}, {"mc_colorp", "mc_colorf"}, ds.Tables("MOVDISTC"))
      End If
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
#End Region

End Class
