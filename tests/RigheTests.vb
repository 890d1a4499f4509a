' Material and cycle rows, sort orders, row notes.
Public Class RigheTests

  ''' <summary>
  ''' xUnit builds a new instance for each test, so every test here starts from freshly reloaded
  ''' data.
  ''' </summary>
  Public Sub New()
    Finestra.RicaricaDati()
  End Sub

  <Fact>
  Public Sub NuovaRigaMaterialeScrittaEInAlbero()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grMovdis.Grid.Focus()
      f.ScriviCella(f.Form.grvMovdis, "md_quant", "9")
      f.Spunta(f.Form.grvMovdis, "md_aggcp2")
      ' Starting a new row with Shift+F2 first writes the row being edited, which is why the
      ' quantity and the ticked md_aggcp2 are already in the table at the next line.
      f.Tasto(Keys.Shift Or Keys.F2)
      Assert.Equal(1, f.Conta("movdis WHERE md_coddb = 'BICI001' AND md_riga = 1 AND md_quant = 9 AND md_aggcp2 = 'S'"))
      ' The code is typed in lower case. The lookup fills description and unit and stores the code
      ' upper-cased, as the ZIP01 query below shows.
      f.ScriviCella(f.Form.grvMovdis, "md_codfigli", "zip01")
      Assert.Empty(f.App.Messaggi)
      Assert.Equal("Cerniera", f.Form.grvMovdis.GetFocusedRowCellValue("xx_codfigli"))
      Assert.Equal("PZ", f.Form.grvMovdis.GetFocusedRowCellValue("md_unmis"))
      f.Tasto(Keys.Shift Or Keys.F9)
      Assert.Empty(f.App.Messaggi)
      Assert.Equal(1, f.Conta("movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_codfigli = @p2", "DEMO", "BICI001", "ZIP01"))
      Assert.NotNull(f.Nodo("ZIP01"))
      f.Tasto(Keys.Shift Or Keys.F2)
      f.ScriviCella(f.Form.grvMovdis, "md_codfigli", "tessuto01")
      ' Moving focus off the new row and pumping messages is enough to write it, without Shift+F9.
      f.Form.grvMovdis.FocusedRowHandle = 0
      Application.DoEvents()
      Assert.Equal(1, f.Conta("movdis WHERE codditt = @p0 AND md_coddb = @p1 AND md_codfigli = @p2", "DEMO", "BICI001", "TESSUTO01"))
      Assert.NotNull(f.Nodo("TESSUTO01"))
    End Using
  End Sub

  <Fact>
  Public Sub CodiciSconosciutiEAntenatiRifiutati()
    Using f As New Finestra("APRI;BICI001")
      ' Clicking the TELAIO01 node first makes the grid work one level below BICI001, so typing
      ' BICI001 there names an ancestor.
      f.Clic(f.Nodo("TELAIO01"))
      f.Form.grMovdis.Grid.Focus()
      f.Tasto(Keys.Shift Or Keys.F2)
      f.ScriviCella(f.Form.grvMovdis, "md_codfigli", "NONCE")
      Assert.Single(f.App.Messaggi)
      ' The edit is cancelled so that the second code goes through a new validation, which adds
      ' the second message rather than repeating the first.
      f.Form.grMovdis.Grid.CancelEdit()
      f.ScriviCella(f.Form.grvMovdis, "md_codfigli", "BICI001")
      Assert.Equal(2, f.App.Messaggi.Count)
      Assert.NotEqual("BICI001", NTSCStr(f.Form.grvMovdis.GetFocusedRowCellValue("md_codfigli")))
    End Using
  End Sub

  <Fact>
  Public Sub RigheInseriteTraDueAltre()
    ' Opening fields: code padded to 20, date padded to 10, then two numbers padded left to 9.
    ' NuovaRigaConDefaultENoteArticolo shows these are job order and then customer, so this opens
    ' with job order 1002 and customer 0.
    Using f As New Finestra("APRI;" & "BICI001".PadRight(20) & ";" & Date.Today.ToShortDateString().PadRight(10) & ";" & "1002".PadLeft(9) & ";" & "0".PadLeft(9))
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 1
      f.RispondiZoom("ZIP01")
      ' Ctrl+F2 with row handle 1 focused inserts ZIP01 between rows 1 and 2. It gets a fractional
      ' md_riga inside that gap, not the next whole number.
      f.Tasto(Keys.Control Or Keys.F2)
      Dim dRiga As Decimal = CDec(f.App.ApriQuery("SELECT md_riga FROM movdis WHERE md_coddb = 'BICI001' AND md_codfigli = 'ZIP01' AND md_commeca = 1002").Rows(0)(0))
      Assert.InRange(dRiga, 1.0001D, 1.9999D)
      Assert.NotNull(f.Nodo("ZIP01"))
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 0
      ' An empty row inserted from row 0 must fit between 1 and the row just added, so the
      ' numbering splits the remaining gap again.
      f.Form.tlbNuovaRiga.PerformClick()
      Application.DoEvents()
      Dim dVuota As Decimal = CDec(f.Form.grvMovdis.GetFocusedRowCellValue("md_riga"))
      Assert.InRange(dVuota, 1.0001D, dRiga - 0.0001D)
      f.ScriviCella(f.Form.grvMovdis, "md_quant", "4")
      f.Tasto(Keys.Shift Or Keys.F9)
      Assert.Equal(1, f.Conta("movdis WHERE md_coddb = 'BICI001' AND md_codfigli = 'TELAIO01' AND md_quant = 4"))
    End Using
  End Sub

  <Fact>
  Public Sub RigaRipristinataECancellata()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 1
      f.ScriviCella(f.Form.grvMovdis, "md_quant", "9")
      ' Shift+F8 takes the row back to its stored values, so the unsaved 9 becomes the stored 2.
      f.Tasto(Keys.Shift Or Keys.F8)
      Assert.Equal(2D, CDec(f.Form.grvMovdis.GetFocusedRowCellValue("md_quant")))
      ' The delete asks for confirmation. A queued No keeps row 2, and the second Shift+F4, with
      ' nothing queued, removes both the row and its RUOTA01 node.
      f.App.Risposte.Enqueue(DialogResult.No)
      f.Tasto(Keys.Shift Or Keys.F4)
      Assert.Equal(1, f.Conta("movdis WHERE md_coddb = 'BICI001' AND md_riga = 2"))
      f.Tasto(Keys.Shift Or Keys.F4)
      Assert.Equal(0, f.Conta("movdis WHERE md_coddb = 'BICI001' AND md_riga = 2"))
      Assert.Null(f.Nodo("RUOTA01"))
    End Using
  End Sub

  <Fact>
  Public Sub RigaDelCicloScrittaECancellata()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grCicli.Grid.Focus()
      f.Tasto(Keys.Shift Or Keys.F2)
      f.ScriviCella(f.Form.grvCicli, "dd_fase", "30")
      f.ScriviCella(f.Form.grvCicli, "dd_codlavo", "1")
      f.ScriviCella(f.Form.grvCicli, "dd_codcent", "10")
      Assert.Equal("Reparto taglio", f.Form.grvCicli.GetFocusedRowCellValue("xx_codcent"))
      f.ScriviCella(f.Form.grvCicli, "dd_commeca", "1002")
      Assert.Equal("Biciclette personalizzate Bianchi", f.Form.grvCicli.GetFocusedRowCellValue("xx_commeca"))
      ' Time typed as "0130" means 01 and 30. It is written to dd_tempatt as 1.5, which is 1 +
      ' 30/60.
      f.ScriviCella(f.Form.grvCicli, "xx_tattrez", "0130")
      f.Tasto(Keys.Shift Or Keys.F9)
      Assert.Equal(1, f.Conta("cicli WHERE dd_coddb = 'BICI001' AND dd_fase = 30 AND dd_codcent = 10 AND dd_tempatt = 1.5"))
      f.Tasto(Keys.Shift Or Keys.F4)
      Assert.Equal(0, f.Conta("cicli WHERE dd_coddb = 'BICI001' AND dd_fase = 30"))
    End Using
  End Sub

  <Fact>
  Public Sub OrdinamentoDaMenuRicordato()
    Using f As New Finestra("APRI;BICI001")
      ' Sorting by article puts RUOTA01 first and saves the choice "A" under RECENT. Sorting by
      ' row brings TELAIO01 back to the top.
      f.Form.tlbOrdArt.PerformClick()
      Application.DoEvents()
      Assert.Equal("RUOTA01", f.Form.grvMovdis.GetRowCellValue(0, "md_codfigli"))
      Assert.Equal("A", f.Menu.GetSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "", " ", ""))
      f.Form.tlbOrdRiga.PerformClick()
      Application.DoEvents()
      Assert.Equal("TELAIO01", f.Form.grvMovdis.GetRowCellValue(0, "md_codfigli"))
      f.Form.grMovdis.Grid.Focus()
      f.Tasto(Keys.Shift Or Keys.F2)
      f.ScriviCella(f.Form.grvMovdis, "md_quant", "9")
      ' A new row with no code blocks the sort. One message is shown, and the unfinished row stays
      ' focused with its quantity of 9.
      f.Form.tlbOrdArt.PerformClick()
      Application.DoEvents()
      Assert.Single(f.App.Messaggi)
      Assert.Equal(9D, CDec(f.Form.grvMovdis.GetFocusedRowCellValue("md_quant")))
      f.ScriviCella(f.Form.grvMovdis, "md_codfigli", "zip01")
      f.Form.tlbOrdArt.PerformClick()
      Application.DoEvents()
      Assert.Equal("RUOTA01", f.Form.grvMovdis.GetRowCellValue(0, "md_codfigli"))
    End Using
    ' The third sort choice is saved as "T" and, on PORTA01, runs without messages.
    Using f As New Finestra("APRI;PORTA01")
      f.Form.tlbOrdTipComp.PerformClick()
      Assert.Empty(f.App.Messaggi)
      Assert.Equal("T", f.Menu.GetSettingBus("BSDBDIBA", "RECENT", ".", "Ordinamento", "", " ", ""))
    End Using
  End Sub

  <Fact>
  Public Sub NotaDellaRiga()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 2
      ' The handler is registered before Ctrl+Z opens the note dialog. Text confirmed with Ok
      ' lands in md_note of the focused row.
      f.Rispondi(Of FRMDBMSGB)(Sub(d)
                                 d.edMess.Text = "Sella nuova"
                                 d.cmdOk.PerformClick()
                               End Sub)
      f.Tasto(Keys.Control Or Keys.Z)
      Assert.Equal("Sella nuova", f.Form.grvMovdis.GetFocusedRowCellValue("md_note"))
    End Using
  End Sub

  <Fact>
  Public Sub NuovaRigaConDefaultENoteArticolo()
    Dim strParam As String = "APRI;" & "BICI001".PadRight(20) & ";" & Date.Today.ToString("dd/MM/yyyy") & ";" & "1002".PadLeft(9) & ";" & "101".PadLeft(9)
    ' The option line turns on the child's article note, so choosing VITE01 opens a dialog whose
    ' text the handler captures.
    Using f As New Finestra(strParam, "BSDBDIBA\OPZIONI\.\VisualizzaNoteArticoloFiglio=1" & vbLf)
      Dim strNota As String = ""
      f.Rispondi(Of FRMDBMSGB)(Sub(d)
                                 strNota = d.edMess.Text
                                 d.cmdOk.PerformClick()
                               End Sub)
      f.Form.grMovdis.Grid.Focus()
      f.Tasto(Keys.Shift Or Keys.F2)
      ' A new row takes customer 101 and job order 1002 from the opening string.
      Assert.Equal(101, NTSCInt(f.Form.grvMovdis.GetFocusedRowCellValue("md_coclie")))
      Assert.Equal(1002, NTSCInt(f.Form.grvMovdis.GetFocusedRowCellValue("md_commeca")))
      f.ScriviCella(f.Form.grvMovdis, "md_codfigli", "VITE01")
      Assert.Equal("Usare solo viti zincate a caldo.", strNota)
    End Using
  End Sub

  <Fact>
  Public Sub FormatiDeiTempi()
    Using f As New Finestra
      Dim strOut As String = ""
      ' The output uses the culture's currency decimal separator, while input accepts either ","
      ' or "." as shown below.
      Dim sep As String = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
      ' The first two digits are hours and the rest follows the separator: "013015" becomes 01,
      ' separator, "3015". Input that already has a separator keeps its hour part, as in "130,30".
      For Each c As String() In {({"01", "01" & sep & "00"}), ({"0130", "01" & sep & "30"}), ({"013015", "01" & sep & "3015"}),
                                 ({"01,30", "01" & sep & "30"}), ({"01.3015", "01" & sep & "3015"}), ({"130,30", "130" & sep & "30"})}
        Assert.True(f.Form.ValidaTempi("T", c(0), strOut), c(0))
        Assert.Equal(c(1), strOut)
      Next
      ' "0175" and "100,99" fail while "0130" and "130,30" pass, so the digits after the hours are
      ' checked, not only the format. A colon is not accepted.
      For Each strIn As String In {"0175", "01:30", "100,99"}
        Assert.False(f.Form.ValidaTempi("T", strIn, strOut), strIn)
      Next
      ' Each rejected input adds exactly one message.
      Assert.Equal(3, f.App.Messaggi.Count)
    End Using
  End Sub

End Class
