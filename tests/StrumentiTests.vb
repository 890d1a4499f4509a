' Duplicate, filters, version notes, rows from a bill or a job order,
' phases, path keys.
Public Class StrumentiTests

  ' The dialog of type T, when it opens, gets the action and then Ok.
  Private Shared Sub ConfermaCon(Of T As FRMDBDIAL)(ByVal f As Finestra, ByVal azione As Action(Of T))
    ' The handler must be registered before the click or key that opens the dialog, so callers
    ' call this first.
    f.Rispondi(Of T)(Sub(d)
                       azione(d)
                       d.cmdOk.PerformClick()
                     End Sub)
  End Sub

  <Fact>
  Public Sub DuplicaERiapre()
    ' This class has no constructor, so each test reloads the data itself.
    Finestra.RicaricaDati()
    ' With ApriDistintaDuplicata=Sempre the form reopens on the copy, so the first tree node is
    ' CARRELLO. The copy takes 3 rows, 2 cycle rows and 4 pairings of row 2.
    Using f As New Finestra("APRI;MAGLIA01", "BSDBDIBA\OPZIONI\.\ApriDistintaDuplicata=Sempre" & vbLf)
      ConfermaCon(Of FRMDBDUDB)(f, Sub(d) d.edCodart.Text = "CARRELLO")
      f.Form.tlbDuplica.PerformClick()
      Assert.Equal(3, f.Conta("movdis WHERE md_coddb = 'CARRELLO'"))
      Assert.Equal(2, f.Conta("cicli WHERE dd_coddb = 'CARRELLO'"))
      Assert.Equal(4, f.Conta("movdistt WHERE mt_coddb = 'CARRELLO' AND mt_riga = 2"))
      Assert.StartsWith("CARRELLO", f.Form.trDiba.Nodes(0).Text)
      ' Duplicating to an unknown code fails with a message that names it.
      ConfermaCon(Of FRMDBDUDB)(f, Sub(d) d.edCodart.Text = "NONCE")
      f.Form.tlbDuplica.PerformClick()
      Assert.Contains(f.App.Messaggi, Function(m) m.Contains("NONCE"))
    End Using
  End Sub

  <Fact>
  Public Sub FiltriRiapronoLaDistinta()
    Finestra.RicaricaDati()
    Using f As New Finestra("APRI;BICI001")
      ' Confirming customer 101 in the filter dialog copies it to the form field and reopens the
      ' bill, so the customer-only CARRELLO row appears.
      ConfermaCon(Of FRMDBDBIF)(f, Sub(d) d.edCodClienti.Text = "101")
      f.Form.cmdFiltri.PerformClick()
      Assert.Equal("101", f.Form.edFilCodClienti.Text)
      Assert.Contains(Enumerable.Range(0, f.Form.grvMovdis.RowCount), Function(i) f.Form.grvMovdis.GetRowCellValue(i, "md_codfigli").ToString() = "CARRELLO")
    End Using
  End Sub

  <Fact>
  Public Sub NoteDiVersione()
    Finestra.RicaricaDati()
    Using f As New Finestra("APRI;BICI001")
      Dim strLetta As String = ""
      ' The dialog opens showing the stored note, which starts with "Versione 2021". The
      ' replacement text is saved to distnote.
      ConfermaCon(Of FRMDBDBNO)(f, Sub(d)
                                     strLetta = d.edNote.Text
                                     d.edNote.Text = "Versione rivista"
                                   End Sub)
      f.Form.cmdNote.PerformClick()
      Assert.StartsWith("Versione 2021", strLetta)
      Assert.Equal(1, f.Conta("distnote WHERE dn_coddb = 'BICI001' AND dn_note = 'Versione rivista'"))
    End Using
    ' A new bill that was never saved gets a request to save it first instead of the notes dialog.
    Using f As New Finestra("NUOV;CARRELLO")
      f.Form.cmdNote.PerformClick()
      Assert.Contains(f.App.Messaggi, Function(m) m.StartsWith("Salvare la nuova Distinta Base"))
    End Using
  End Sub

  <Fact>
  Public Sub RigheDaUnAltraDistinta()
    Finestra.RicaricaDati()
    Using f As New Finestra("APRI;BICI001")
      ' The zoom answer picks TELAIO01 as the source bill. Its TUBO01 row is appended after the
      ' existing rows, above md_riga 7.
      f.RispondiZoom("TELAIO01")
      f.Form.tlbInserisciRigheDaDistinta.PerformClick()
      Assert.Equal(1, f.Conta("movdis WHERE md_coddb = 'BICI001' AND md_codfigli = 'TUBO01' AND md_riga > 7"))
      Assert.NotNull(f.Nodo("TUBO01"))
    End Using
  End Sub

  <Fact>
  Public Sub RigheDaCommessa()
    Finestra.RicaricaDati()
    Dim strParam As String = "APRI;" & "BICI001".PadRight(20) & ";" & Date.Today.ToShortDateString().PadRight(10) & ";" & "1001".PadLeft(9) & ";" & "0".PadLeft(9)
    Using f As New Finestra(strParam)
      ' The dialog is confirmed unchanged. Ctrl+Shift+F2 then copies rows and cycles to job order
      ' 1001, taken from the opening string.
      ConfermaCon(Of FRMDBDBCO)(f, Sub(d) Return)
      f.Tasto(Keys.Control Or Keys.Shift Or Keys.F2)
      Assert.Equal(6, f.Conta("movdis WHERE md_coddb = 'BICI001' AND md_commeca = 1001"))
      Assert.Equal(2, f.Conta("cicli WHERE dd_coddb = 'BICI001' AND dd_commeca = 1001"))
      ' nodes only for the copies the filters show: not the expired VITE01 nor the customer's CARRELLO
      Dim aNodi() As String = f.Form.trDiba.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
      Assert.Equal(2, aNodi.Count(Function(s) s = "SELLA01 - Sella in pelle"))
      Assert.Equal(2, aNodi.Count(Function(s) s.StartsWith("VITE01")))
      Assert.DoesNotContain(aNodi, Function(s) s.StartsWith("CARRELLO"))
    End Using
    Using f As New Finestra("APRI;TELAIO01")
      f.Tasto(Keys.Control Or Keys.Shift Or Keys.F2)
      Assert.Equal(2, f.Conta("movdis WHERE md_coddb = 'TELAIO01'"))
    End Using
  End Sub

  <Fact>
  Public Sub FasiImportateDallArticolo()
    Finestra.RicaricaDati("DELETE FROM cicli WHERE dd_coddb = 'TELAIO01';")
    Using f As New Finestra("APRI;TELAIO01")
      f.Form.grCicli.Grid.Focus()
      f.Tasto(Keys.Control Or Keys.I)
      Assert.Contains(f.App.Messaggi, Function(m) m.StartsWith("2 Fasi di lavorazione inserite"))
      Assert.Equal(2, f.Conta("cicli WHERE dd_coddb = 'TELAIO01'"))
      ' A second import is refused because phases already exist.
      f.Tasto(Keys.Control Or Keys.I)
      Assert.Contains(f.App.Messaggi, Function(m) m.Contains("se nè sono già state inserite"))
    End Using
  End Sub

  <Fact>
  Public Sub ChiaviDiPercorso()
    Finestra.RicaricaDati()
    Using f As New Finestra("APRI;ARMADIO01")
      f.Form.grMovdis.Grid.Focus()
      ' With the material grid focused, Ctrl+F7 opens the row key dialog. A new key ROSSO is saved
      ' for md_riga 1.
      ConfermaCon(Of FRMDBCHMO)(f, Sub(d)
                                     d.cmdNuova.PerformClick()
                                     d.grvChiavi.SetFocusedRowCellValue("pk_chiave", "ROSSO")
                                   End Sub)
      f.Tasto(Keys.Control Or Keys.F7)
      Assert.Equal(1, f.Conta("movdispk WHERE pk_coddb = 'ARMADIO01' AND pk_riga = 1 AND pk_chiave = 'ROSSO'"))
      f.Form.grCicli.Grid.Focus()
      ' The same key with the cycle grid focused opens the cycle key dialog, and the key is stored
      ' with pk_tipo 'C'.
      ConfermaCon(Of FRMDBCHCI)(f, Sub(d)
                                     d.cmdNuova.PerformClick()
                                     d.grvChiavi.SetFocusedRowCellValue("pk_chiave", "NOCE")
                                   End Sub)
      f.Tasto(Keys.Control Or Keys.F7)
      Assert.Equal(1, f.Conta("movdispk WHERE pk_coddb = 'ARMADIO01' AND pk_tipo = 'C' AND pk_chiave = 'NOCE'"))
    End Using
  End Sub

End Class
