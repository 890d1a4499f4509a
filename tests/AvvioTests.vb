''' <summary>
''' Opens the window the way the menu does, with an ordering setting, and checks that there are no
''' messages, that the validity filter holds today's date, that the unit combo lists every company
''' unit, and that article order is applied.
''' </summary>
Public Class AvvioTests

  <Fact>
  Public Sub AvvioDalMenu()
    Finestra.RicaricaDati()
    ' The second argument is a line appended to this window's own copy of BUSNET.ini.
    Using f As New Finestra("", "BSDBDIBA\RECENT\.\Ordinamento=A" & vbLf)
      Assert.Empty(f.App.Messaggi)
      Assert.True(f.Form.Visible)
      Assert.Equal(Now.ToShortDateString(), f.Form.edFilDataValid.Text)
      Dim dttUnita As DataTable = f.App.ApriQuery("SELECT tb_codumis FROM tabumis WHERE codditt = @p0 ORDER BY 1", f.App.Ditta)
      Dim dttCombo As DataTable = CType(f.Form.md_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource
      ' The query already returns the units ordered by code, so only the combo's rows are sorted
      ' before the two lists are compared.
      Assert.Equal(dttUnita.AsEnumerable().Select(Function(r) r(0).ToString()).ToList(), dttCombo.AsEnumerable().Select(Function(r) r("tb_codumis").ToString()).OrderBy(Function(s) s).ToList())
      Assert.True(f.Form.tlbOrdArt.Checked)
      Assert.False(f.Form.tlbOrdRiga.Checked)
      Assert.Equal("A", f.Form.oCleDiba.strOrder)
    End Using
  End Sub

End Class
