' Size and colour pairings, configurator and size columns, the bill checks.
Public Class TaglieTests

  Public Sub New()
    Finestra.RicaricaDati()
  End Sub

  <Fact>
  Public Sub AbbinamentiDellaRiga()
    Using f As New Finestra("APRI;MAGLIA01", , , 2097156)
      Assert.True(f.Form.md_tctipo.Visible)
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 2
      ' The choice "Abbina colore" is stored as 'D'.
      f.ScriviCella(f.Form.grvMovdis, "md_tctipo", "Abbina colore")
      f.Tasto(Keys.Shift Or Keys.F9)
      Assert.Equal(1, f.Conta("movdis WHERE md_coddb = 'MAGLIA01' AND md_riga = 3 AND md_tctipo = 'D'"))
      f.Form.grvMovdis.FocusedRowHandle = 0
      ' Sizes 38, 40 and 42 go into the first three grid rows. The fourth is opened and closed
      ' empty, and one colour pair, ROSSO to BLU, is added before Ok.
      f.Rispondi(Of FRMDBABTC)(Sub(d)
                                 Dim g As DataGridView = d.grTaglie.Grid
                                 Dim aTaglie() As String = {"38", "40", "42"}
                                 For n As Integer = 0 To 3
                                   g.CurrentCell = g(d.mt_indtagf.GridColumn.Index, n)
                                   g.BeginEdit(True)
                                   ' XL is opened and left without a pick
                                   If n < 3 Then g.EditingControl.Text = aTaglie(n)
                                   g.EndEdit()
                                 Next
                                 d.cmdNuovo.PerformClick()
                                 d.grvColori.SetFocusedRowCellValue("mc_colorp", "ROSSO")
                                 d.grvColori.SetFocusedRowCellValue("mc_colorf", "BLU")
                                 d.cmdOk.PerformClick()
                               End Sub)
      f.Tasto(Keys.Control Or Keys.A)
      ' Only the three picked sizes are written, each paired to the same index. The empty fourth
      ' row leaves no pairing with index 4.
      Assert.Equal(3, f.Conta("movdistt WHERE mt_coddb = 'MAGLIA01' AND mt_riga = 1 AND mt_indtagf = mt_indtagp"))
      Assert.Equal(0, f.Conta("movdistt WHERE mt_coddb = 'MAGLIA01' AND mt_riga = 1 AND mt_indtagp = 4"))
      Assert.Equal(1, f.Conta("movdistc WHERE mc_coddb = 'MAGLIA01' AND mc_riga = 1 AND mc_colorf = 'BLU'"))
    End Using
  End Sub

  <Fact>
  Public Sub CopiaEIncollaAbbinamenti()
    ' a fourth row on another size scale of the component
    Finestra.RicaricaDati("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_unmis, md_tctipo, md_tccodtap, md_tccodtaf) " & _
                          "VALUES ('DEMO', 'MAGLIA01', 4, 'TESSUTO01', 'MT', 'C', 1, 3)")
    Using f As New Finestra("APRI;MAGLIA01", , , 2097156)
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 1
      ' Ctrl+K copies the pairings of the row at handle 1, and Ctrl+W pastes them onto the focused
      ' row.
      f.Tasto(Keys.Control Or Keys.K)
      f.Form.grvMovdis.FocusedRowHandle = 2
      f.Tasto(Keys.Control Or Keys.W)
      Assert.Contains(f.App.Messaggi, Function(m) m.StartsWith("Tipo di legame che non permette di copiare abbinamenti."))
      f.Form.grvMovdis.FocusedRowHandle = 0
      ' Row 1 accepts the paste and ends with 4 pairings. Row 3's link type refuses it, and row 4,
      ' on a different size scale, is refused with nothing written.
      f.Tasto(Keys.Control Or Keys.W)
      Assert.Equal(4, f.Conta("movdistt WHERE mt_coddb = 'MAGLIA01' AND mt_riga = 1"))
      f.Form.grvMovdis.FocusedRowHandle = 3
      f.Tasto(Keys.Control Or Keys.W)
      Assert.Contains(f.App.Messaggi, Function(m) m.StartsWith("Le scale taglie di origine e di destinazione non coincidono."))
      Assert.Equal(0, f.Conta("movdistt WHERE mt_coddb = 'MAGLIA01' AND mt_riga = 4"))
    End Using
  End Sub

  <Fact>
  Public Sub ColonneDelConfiguratoreEDelleTaglie()
    Using f As New Finestra("APRI;PORTA01")
      ' PORTA01 shows the configurator quantity column and hides md_aggcp2. Giving the article a
      ' root code disables dd_fdesnote.
      Assert.True(f.Form.md_formqta.Visible)
      Assert.False(f.Form.md_aggcp2.Visible)
    End Using
    Finestra.RicaricaDati("UPDATE artico SET ar_codroot = 'PORTA00' WHERE ar_codart = 'PORTA01';")
    Using f As New Finestra("APRI;PORTA01")
      Assert.False(f.Form.dd_fdesnote.Enabled)
    End Using
    Using f As New Finestra("APRI;MAGLIA01")
      Assert.False(f.Form.md_formqta.Visible)
      Assert.False(f.Form.md_tctipo.Visible)
    End Using
  End Sub

  <Fact>
  Public Sub ControlliDiOgniTipo()
    Using f As New Finestra
      ' The check opens a report form, taken as the last open form. The text of its first control
      ' names PORTA01.
      f.Form.tlbCkdb107.PerformClick()
      Dim frm As Form = Application.OpenForms.Cast(Of Form).Last()
      Assert.Contains("PORTA01", frm.Controls(0).Text)
      frm.Close()
    End Using
    ' VERN01's bill has a code of its own, which TUBO01 shares
    Finestra.RicaricaDati("INSERT INTO tabcent (codditt, tb_codcent, tb_tipocent, tb_codforn) VALUES ('DEMO', 40, 'E', 502); " & _
      "UPDATE artico SET ar_coddb = 'VERN-DB', ar_forn = 501 WHERE ar_codart IN ('VERN01', 'TUBO01'); INSERT INTO distbas (codditt, db_coddb) VALUES ('DEMO', 'VERN-DB'); " & _
      "INSERT INTO cicli (codditt, dd_coddb, dd_riga, dd_fase, dd_terzista, dd_codcent, dd_tempese) VALUES " & _
      "('DEMO', 'VERN-DB', 1, 10, 'S', 40, 1), ('DEMO', 'VERN-DB', 2, 20, 'S', 30, 1), ('DEMO', 'VERN-DB', 3, 30, 'N', 10, 1)")
    ' ControlliDB is called with codes 100 to 109, one per aAttesi entry. Each call gives back the
    ' path of a report file.
    Dim e As BNDBDIBA.CLEDBDIBA = Finestra.Entita()
    Dim aAttesi()() As String = {({"VERN-DB", "BICI001"}), ({"TELAIO01 - 2.0000", "BICI001 - 1.0000"}),
      ({"MAGLIA01 - 2.0000 - 20 - 10", "BICI001 - 2.0000"}), ({"VERN-DB - 1.0000 - 10 - 40", "BICI001 - 2.0000"}),
      ({"VERN-DB - 3.0000 - 30 - 10", "BICI001"}), ({"BICI001 - 1.0000 - 10 - 20", "TELAIO01 - 1.0000"}),
      ({"BICI001 - BICI001 - 30", "TELAIO01"}), ({"PORTA01", "BICI001"}), ({"MAGLIA01 - 1.0000", "MAGLIA01 - 2.0000"}),
      ({"MAGLIA01 - 1.0000", "MAGLIA01 - 3.0000"})}
    For n As Integer = 0 To 9
      Dim strFile As String = ""
      e.ControlliDB(100 + n, strFile)
      ' The first two lines of the report are skipped. Exactly one remaining line must start with
      ' the expected text and none with the excluded one: for code 100, VERN-DB once and no
      ' BICI001.
      Dim righe As String() = IO.File.ReadAllLines(strFile).Skip(2).ToArray()
      Assert.Single(righe, Function(r) r.StartsWith(aAttesi(n)(0)))
      Assert.DoesNotContain(righe, Function(r) r.StartsWith(aAttesi(n)(1)))
    Next
  End Sub

End Class
