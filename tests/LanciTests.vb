' Jobs 12, 22 to 25 and 27: lookups, launches of the suite's other programs, exit.
Public Class LanciTests

  Public Sub New()
    Finestra.RicaricaDati()
  End Sub

  ' The plain window of the menu stand-in that names the program launched.
  Private Shared Function Lanciato(ByVal strProgramma As String) As String
    Dim frm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Controls.Count = 1 AndAlso x.Controls(0).Text.Contains(strProgramma))
    If frm Is Nothing Then Return ""
    Dim strTesto As String = frm.Controls(0).Text
    frm.Close()
    Return strTesto
  End Function

  <Fact>
  Public Sub ZoomSulComponenteScriveLaScelta()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grMovdis.Grid.Focus()
      f.Tasto(Keys.Shift Or Keys.F2)
      f.Form.grvMovdis.FocusedColumn = f.Form.md_codfigli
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
    Using f As New Finestra("APRI;BICI001", "MENU\MODULI\DEMO\ModuliDitta=134217728" & vbLf)
      f.Form.grCicli.Grid.Focus()
      f.Form.grvCicli.FocusedRowHandle = 1
      f.Tasto(Keys.Control Or Keys.Q)
      Assert.Contains("APRI;501;30;BICI001;0;0;20;0;", Lanciato("FRMSQCOQU"))
    End Using
  End Sub

  <Fact>
  Public Sub AltriProgrammiLanciati()
    Using f As New Finestra("APRI;BICI001")
      f.Form.grMovdis.Grid.Focus()
      f.Form.grvMovdis.FocusedRowHandle = 1
      f.Tasto(Keys.Control Or Keys.R)
      Assert.Contains("APRI;RUOTA01", Lanciato("BSMGARTI"))
      f.Form.tlbOle.PerformClick()
      Assert.Contains("APRI§D§0§BICI001", Lanciato("BS__AOLE"))
      f.Form.grCicli.Grid.Focus()
      f.Form.tlbSostitCentri.PerformClick()
      Assert.Contains("dPar2: 20", Lanciato("FRMDBSOCL"))
      f.Form.tlbSostitComp.PerformClick()
      Assert.Contains("FRMDBSOCO", Lanciato("FRMDBSOCO"))
      Assert.StartsWith("BICI001", f.Form.trDiba.Nodes(0).Text)
    End Using
  End Sub

  <Fact>
  Public Sub EsciSalvaLeMisure()
    Dim strIni As String
    Using f As New Finestra
      f.Form.pnLeft.Width = 321
      f.Form.tlbEsci.PerformClick()
      Application.DoEvents()
      Assert.True(f.Form.IsDisposed)
      strIni = IO.File.ReadAllText(IO.Path.Combine(f.Cartella, "BUSNET.ini"))
    End Using
    Assert.Contains("BSDBDIBA\RECENT\.\spLeft=321", strIni)
    Using f As New Finestra("", "BSDBDIBA\RECENT\.\spLeft=222" & vbLf)
      Assert.Equal(222, f.Form.pnLeft.Width)
      f.Tasto(Keys.Escape)
      Application.DoEvents()
      Assert.True(f.Form.IsDisposed)
    End Using
  End Sub

End Class
