' Lookups, launches of the suite's other programs, exit.
Public Class LanciTests

  ''' <summary>
  ''' xUnit builds a new instance of the class for each test, so every test starts from the schema
  ''' and data set freshly reloaded into the test database.
  ''' </summary>
  Public Sub New()
    Finestra.RicaricaDati()
  End Sub

  ' Runs the launch and reads the plain window of the menu stand-in that names the program (waited
  ' for while it is modal), then closes it; mentreAperta runs while it is open.
  Private Shared Function Lanciato(ByVal strProgramma As String, ByVal lancia As Action, Optional ByVal mentreAperta As Action = Nothing) As String
    ' Stays empty unless the timer finds the window within the five seconds below, and then the
    ' caller's Assert.Contains fails.
    Dim strTesto As String = ""
    ' A timer is used instead of a check after the launch because the launch may open the window
    ' modally and block; its ticks still run inside that window's message loop.
    Dim tm As New Timer With {.Interval = 50}
    AddHandler tm.Tick, Sub()
                          Dim frm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Controls.Count = 1 AndAlso x.Controls(0).Text.Contains(strProgramma))
                          If frm Is Nothing Then Return
                          tm.Stop()
                          strTesto = frm.Controls(0).Text
                          ' Runs before the close, so anything it changes is already in place when
                          ' the launching window reacts to the program ending.
                          If mentreAperta IsNot Nothing Then mentreAperta()
                          frm.Close()
                        End Sub
    tm.Start()
    ' The timer is started first, because this call may not return until the launched window is
    ' closed.
    lancia()
    Dim dtFine As Date = Now.AddSeconds(5)
    While strTesto = "" AndAlso Now < dtFine
      Application.DoEvents()
    End While
    ' The timer is disposed even when nothing was found, so it cannot close a window opened later
    ' by the same test.
    tm.Dispose()
    Return strTesto
  End Function

  <Fact>
  Public Sub ZoomSulComponenteScriveLaScelta()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grMovdis.Grid.Focus()
      f.Tasto(Keys.Shift Or Keys.F2)
      f.Form.grvMovdis.FocusedColumn = f.Form.md_codfigli
      ' The answer is queued before F5, because the lookup opens as a modal dialog and F5 does not
      ' return until that dialog is answered.
      f.RispondiZoom("ZIP01")
      f.Tasto(Keys.F5)
      Assert.Equal("ZIP01", f.Form.grvMovdis.GetFocusedRowCellValue("md_codfigli"))
      Assert.Equal("Cerniera", f.Form.grvMovdis.GetFocusedRowCellValue("xx_codfigli"))
      f.Form.grCicli.Grid.Focus()
      f.Form.grvCicli.FocusedColumn = f.Form.dd_fase
      f.RispondiZoom("30")
      f.Tasto(Keys.F5)
      f.Form.ValidaLastControl()
      Assert.Equal(30, NTSCInt(f.Form.grvCicli.GetFocusedRowCellValue("dd_fase")))
    End Using
  End Sub

  <Fact>
  Public Sub ControlliQualitaSoloConIlModulo()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grCicli.Grid.Focus()
      f.Tasto(Keys.Control Or Keys.Q)
      Assert.Contains(f.App.Messaggi, Function(m) m.Contains("non abilitato"))
    End Using
    ' The same window is opened again with nModuliDitta set, and now the launch goes through
    ' instead of giving the message.
    Using f As New Finestra("APRI;BICI001", , 134217728)
      f.Form.grCicli.Grid.Focus()
      Assert.Contains("APRI;0;20;BICI001;0;0;10;0;", Lanciato("FRMSQCOQU", Sub() f.Tasto(Keys.Control Or Keys.Q)))
      ' Moving the focus to the second cycle row changes the parameters passed to the launched
      ' program.
      f.Form.grvCicli.FocusedRowHandle = 1
      Assert.Contains("APRI;501;30;BICI001;0;0;20;0;", Lanciato("FRMSQCOQU", Sub() f.Tasto(Keys.Control Or Keys.Q)))
    End Using
  End Sub

  <Fact>
  Public Sub AltriProgrammiLanciati()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 1
      Assert.Contains("APRI;RUOTA01", Lanciato("BSMGARTI", Sub() f.Tasto(Keys.Control Or Keys.R)))
      Assert.Contains("APRI§D§0§BICI001", Lanciato("BS__AOLE", Sub() f.Form.tlbOle.PerformClick()))
      f.Form.grCicli.Grid.Focus()
      Assert.Contains("dPar2: 20", Lanciato("FRMDBSOCL", Sub() f.Form.tlbSostitCentri.PerformClick()))
      ' The bill reopens after the substitution program closes, with what it changed.
      Lanciato("FRMDBSOCO", Sub() f.Form.tlbSostitComp.PerformClick(),
               Sub() f.App.ApriQuery("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_unmis, md_quant, md_dtinval, md_dtfival) " &
                                     "VALUES ('DEMO', 'BICI001', 8, 'ZIP01', 'PZ', 1, '1900-01-01', '2099-12-31')"))
      Assert.NotNull(f.Nodo("ZIP01"))
    End Using
  End Sub

  ' Guida sends F1 to the window (Mono's SendKeys can't deliver it under Xvfb): F1 opens the host's help.
  <Fact>
  Public Sub GuidaDellaFinestra()
    Using f As New Finestra
      Assert.Contains("FRMDBDIBA", Lanciato("Guida della finestra", Sub() f.Tasto(Keys.F1)))
    End Using
  End Sub

  <Fact>
  Public Sub EsciSalvaLeMisure()
    Dim strIni As String
    Using f As New Finestra
      ' Exiting from the toolbar writes the panel width into the test's own BUSNET.ini, in the
      ' folder set up by Finestra.
      f.Form.pnLeft.Width = 321
      f.Form.tlbEsci.PerformClick()
      Application.DoEvents()
      Assert.True(f.Form.IsDisposed)
      strIni = IO.File.ReadAllText(IO.Path.Combine(f.Cartella, "BUSNET.ini"))
    End Using
    ' The file was read inside the Using block, so this check is made on the copied text.
    Assert.Contains("BSDBDIBA\RECENT\.\spLeft=321", strIni)
    ' The width setting is appended to the ini before the window opens, so the window should start
    ' with that width. Escape then closes the window as the toolbar's exit does.
    Using f As New Finestra("", "BSDBDIBA\RECENT\.\spLeft=222" & vbLf)
      Assert.Equal(222, f.Form.pnLeft.Width)
      f.Tasto(Keys.Escape)
      Application.DoEvents()
      Assert.True(f.Form.IsDisposed)
    End Using
  End Sub

End Class
