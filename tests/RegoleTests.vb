' The rules that opening a bill and the tree rest on: node keys, the validity and parent filters.
Public Class RegoleTests

  ''' <summary>
  ''' Opens bill BICI001 at the given node key and date through MovdisApri, in mode "R", with
  ''' customer and job order defaulting to "0". It returns the md_riga of each MOVDIS row, joined by
  ''' commas in table order, so a result such as "1,5" names exactly the rows that the validity and
  ''' parent filters let through.
  ''' </summary>
  Private Shared Function Righe(ByVal e As BNDBDIBA.CLEDBDIBA, ByVal strNodo As String, ByVal strData As String, _
                                Optional ByVal strClie As String = "0", Optional ByVal strComm As String = "0") As String
    Dim ds As DataSet = Nothing
    e.MovdisApri(strNodo, "", "BICI001", strData, "0", strClie, strComm, "R", ds)
    Return String.Join(",", ds.Tables("MOVDIS").AsEnumerable().Select(Function(r) CInt(r("md_riga")).ToString()))
  End Function

  ''' <summary>
  ''' Root node key: name part "!BICI001", then vbLf, an empty middle part, vbTab and the code. In
  ''' ChiaviDeiNodi, EstraiDaNome with index 2 returns that empty middle part.
  ''' </summary>
  Private Const Radice As String = "!BICI001" & vbLf & vbTab & "BICI001"
  ''' <summary>
  ''' Today in the current culture's short date format, which is the date form MovdisApri is given
  ''' here.
  ''' </summary>
  Private Shared ReadOnly Oggi As String = Date.Today.ToShortDateString()

  <Fact>
  Public Sub ChiaviDeiNodi()
    Dim e As BNDBDIBA.CLEDBDIBA = Finestra.Entita()
    Dim strKey As String = Radice & vbCr & "TELAIO01" & vbLf & "1" & vbTab & "TELAIO01" & vbCr & "CICLI" & vbCr & "10 - Taglio"
    ' Segments split on vbCr are counted from the end. Index 0 is "10 - Taglio", 1 is "CICLI", 2
    ' is the TELAIO01 part and 3 is the root. Index 9 runs past the start and gives "".
    Assert.Equal("10 - Taglio", e.EstraiDaKey(strKey, 0, True))
    Assert.Equal("", e.EstraiDaKey(strKey, 9, True))
    Assert.Equal("!BICI001", e.EstraiDaNome(e.EstraiDaKey(strKey, 3, True), 1))
    ' On "TELAIO01" & vbLf & "1" & vbTab & "TELAIO01", name part 1 is the text before vbLf and
    ' part 2 is "1", the text between vbLf and vbTab.
    Assert.Equal("1", e.EstraiDaNome(e.EstraiDaKey(strKey, 2, True), 2))
    Assert.Equal("", e.EstraiDaNome(Radice, 2))
  End Sub

  <Fact>
  Public Sub FiltriDiValiditaClienteCommessaEPadre()
    Finestra.RicaricaDati("UPDATE movdis SET md_filtart = 'BICI002' WHERE md_coddb = 'BICI001' AND md_riga = 2;" & _
                          "UPDATE movdis SET md_filtart2 = 'BICI0?2' WHERE md_coddb = 'BICI001' AND md_riga = 3;")
    Dim e As BNDBDIBA.CLEDBDIBA = Finestra.Entita()
    Assert.Equal("1,5", Righe(e, Radice, Oggi))
    ' A past date gives row 4 instead of row 5, so rows 4 and 5 are valid on different dates.
    ' Customer 101 adds row 6 and job order 1002 adds row 7.
    Assert.Equal("1,4", Righe(e, Radice, New Date(2020, 6, 1).ToShortDateString()))
    Assert.Equal("1,5,6", Righe(e, Radice, Oggi, "101"))
    Assert.Equal("1,5,7", Righe(e, Radice, Oggi, "0", "1002"))
    Assert.Equal("1,2,3,5", Righe(e, "!BICI001" & vbLf & vbTab & "BICI002", Oggi))
  End Sub

End Class
