' Open, new and save, restore, delete, callers, moving in the tree.
Public Class DistintaTests

  ''' <summary>
  ''' xUnit builds a new instance for each test, so every test starts from a freshly reloaded schema
  ''' and data set.
  ''' </summary>
  Public Sub New()
    Finestra.RicaricaDati()
  End Sub

  <Fact>
  Public Sub ApreLaDistintaConAlberoEGriglie()
    Using f As New Finestra
      ' RispondiCodice starts a timer that fills in the code dialog once it opens, so it has to be
      ' armed before the key that opens that dialog.
      f.RispondiCodice("BICI001")
      f.Tasto(Keys.F3)
      Assert.Empty(f.App.Messaggi)
      Assert.StartsWith("BICI001 - Bicicletta", f.Form.trDiba.Nodes(0).Text)
      Assert.Equal("BICI001", f.Form.edDb_coddb.Text)
      Dim telaio As TreeNode = f.Nodo("TELAIO01")
      telaio.Expand()
      Application.DoEvents()
      Assert.NotNull(f.Nodo("TUBO01"))
      ' The cycles node is found by a name that holds CICLI between carriage returns, not by its
      ' text.
      Assert.Contains(f.Form.trDiba.Nodes(0).Nodes.Cast(Of TreeNode), Function(n) n.Name.Contains(vbCr & "CICLI" & vbCr))
      ' row 4 expired, row 6 for one customer only, row 7 for one job order only
      Assert.Equal(4, f.Form.grvMovdis.RowCount)
      Assert.Equal(2, f.Form.grvCicli.RowCount)
      ' Another bill is opened while the grid is focused on the unit column, and this must still
      ' raise no message.
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedColumn = f.Form.grvMovdis.Columns("md_unmis")
      f.RispondiCodice("PORTA01")
      f.Tasto(Keys.F3)
      Assert.Empty(f.App.Messaggi)
    End Using
  End Sub

  <Fact>
  Public Sub IlClicSulNodoMostraLaSottodistintaOIlPadre()
    Using f As New Finestra("APRI;BICI001")
      f.Clic(f.Nodo("TELAIO01"))
      Assert.Equal("TELAIO01", f.Form.edDb_coddb.Text)
      Assert.Equal("1", f.Form.edDb_fascialiv.Text)
      Assert.Equal("TUBO01", f.Form.grvMovdis.GetRowCellValue(0, "md_codfigli"))
      ' The click on SELLA01 leaves the window on the parent BICI001 and shows the
      ' edDb_fascialivFoglia field.
      f.Clic(f.Nodo("SELLA01"))
      Assert.Equal("BICI001", f.Form.edDb_coddb.Text)
      Assert.True(f.Form.edDb_fascialivFoglia.Visible)
    End Using
  End Sub

  <Fact>
  Public Sub NuovaDistintaSalvata()
    Using f As New Finestra
      f.RispondiCodice("CARRELLO")
      f.Tasto(Keys.F2)
      ' The bill is saved twice. Exactly one row with level 3 afterwards shows that the second F9
      ' updates the row the first one inserted.
      f.Tasto(Keys.F9)
      f.Scrivi(f.Form.edDb_fascialiv, "3")
      f.Tasto(Keys.F9)
      Assert.Equal(1, f.Conta("distbas WHERE codditt = @p0 AND db_coddb = @p1 AND db_fascialiv = 3", "DEMO", "CARRELLO"))
    End Using
  End Sub

  <Fact>
  Public Sub SottodistintaSuUnaFoglia()
    Using f As New Finestra("APRI;BICI001")
      f.Clic(f.Nodo("RUOTA01"))
      ' F2 on this node stores its bill at once: the distbas row exists without any F9.
      f.Tasto(Keys.F2)
      Assert.Equal(1, f.Conta("distbas WHERE codditt = @p0 AND db_coddb = @p1", "DEMO", "RUOTA01"))
      Assert.NotEqual(0, f.Nodo("RUOTA01").ImageIndex)
    End Using
  End Sub

  <Fact>
  Public Sub RipristinoScartaLaModifica()
    Using f As New Finestra("APRI;BICI001")
      f.Scrivi(f.Form.edDb_fascialiv, "7")
      ' F8 puts the edited level back to 0 and leaves the record marked unchanged.
      f.Tasto(Keys.F8)
      Assert.Equal("0", f.Form.edDb_fascialiv.Text)
      Assert.False(f.Form.oCleDiba.RecordIsChanged())
    End Using
  End Sub

  <Fact>
  Public Sub CancellaSottodistintaERadice()
    Using f As New Finestra("APRI;BICI001")
      f.Clic(f.Nodo("RUOTA01"))
      f.Tasto(Keys.F2)
      ' The second click makes dcDiba current on RUOTA01's own bill, so the F4 that follows
      ' deletes that bill.
      f.Clic(f.Nodo("RUOTA01"))
      Assert.Equal("RUOTA01", DirectCast(f.Form.dcDiba.Current, DataRowView)("db_coddb"))
      ' No answer is queued, so AppDiProva answers Yes to any confirmation that F4 asks.
      f.Tasto(Keys.F4)
      Assert.Equal(0, f.Conta("distbas WHERE codditt = @p0 AND db_coddb = @p1", "DEMO", "RUOTA01"))
      Assert.StartsWith("BICI001", f.Form.trDiba.Nodes(0).Text)
      f.Clic(f.Nodo("TELAIO01"))
      f.Tasto(Keys.F4)
      Assert.Equal(0, f.Conta("distbas WHERE codditt = @p0 AND db_coddb = @p1", "DEMO", "TELAIO01"))
      ' Deleting TELAIO01 also removes its component rows in movdis.
      Assert.Equal(0, f.Conta("movdis WHERE codditt = @p0 AND md_coddb = @p1", "DEMO", "TELAIO01"))
      Assert.StartsWith("BICI001", f.Form.trDiba.Nodes(0).Text)
      ' The window is back on BICI001 here, so this F4 deletes the root together with its cycles
      ' and empties the tree.
      f.Tasto(Keys.F4)
      Assert.Equal(0, f.Conta("distbas WHERE codditt = @p0 AND db_coddb = @p1", "DEMO", "BICI001"))
      Assert.Equal(0, f.Conta("cicli WHERE codditt = @p0 AND dd_coddb = @p1", "DEMO", "BICI001"))
      Assert.Equal(0, f.Form.trDiba.Nodes.Count)
    End Using
  End Sub

  <Fact>
  Public Sub AperturaDaUnChiamante()
    Using f As New Finestra("APRI;BICI001")
      Assert.StartsWith("BICI001", f.Form.trDiba.Nodes(0).Text)
    End Using
    ' A NUOV parameter with a code opens a new bill that is not yet saved, so it counts as
    ' changed.
    Using f As New Finestra("NUOV;CARRELLO")
      Assert.Equal("CARRELLO", f.Form.edDb_coddb.Text)
      Assert.True(f.Form.oCleDiba.RecordIsChanged())
    End Using
    Dim bDialogo As Boolean
    Dim f2 As Finestra = Nothing
    ' With the code 0 the window shows the code dialog. This handler clicks Cancel there the first
    ' time it finds the dialog visible, and bDialogo records that the dialog appeared.
    Dim annulla As EventHandler = Sub()
                                    Dim d As FRMDBCODB = Application.OpenForms.OfType(Of FRMDBCODB)().FirstOrDefault()
                                    If d IsNot Nothing AndAlso d.Visible AndAlso Not bDialogo Then bDialogo = True : d.cmdAnnulla.PerformClick()
                                  End Sub
    Try
      AddHandler Application.Idle, annulla
      f2 = New Finestra("NUOV;0")
      Assert.True(bDialogo)
    Finally
      ' The handler is removed in Finally so that it cannot cancel code dialogs in later tests,
      ' even when an assertion fails.
      RemoveHandler Application.Idle, annulla
      If f2 IsNot Nothing Then f2.Dispose()
    End Try
  End Sub

  <Fact>
  Public Sub CodiceSconosciutoRifiutato()
    Using f As New Finestra
      f.RispondiCodice("NONCE")
      f.Tasto(Keys.F3)
      ' An unknown code is reported by a message that names it, and no tree is loaded.
      Assert.Contains(f.App.Messaggi, Function(m) m.Contains("NONCE"))
      Assert.Equal(0, f.Form.trDiba.Nodes.Count)
    End Using
  End Sub

End Class
