' Stand-in for the ERP host framework's lookups (NTSZOOM): a window listing the real rows of the
' zoom's table, filtered by what was typed, that hands back the chosen code in strIn.

' Parameters of a zoom (article, type, section, account).
Public Class CLE__PATB
  Public strCodart As String = ""
  Public strTipo As String = ""
  Public strTipoSezione As String = ""
  Public strCodPdc As String = ""
  Public nListino As Integer
  Public nMagaz As Integer
End Class

Public Class NTSZOOM

  Public Shared strIn As String = ""

  ' The query of each zoom (and of each numbered table of the standard zoom): code (as text) and description
  ' of the rows of the company (@p0); @p1 is the zoom's type (the article of the phases, the type
  ' of formula), @p2 its section.
  Public Shared Function QueryZoom(ByVal strZoom As String) As String
    Select Case strZoom.ToUpper()
      Case "ZOOMARTICO", "ZOOMTABE1"
        Return "SELECT ar_codart AS codice, ar_descr AS descrizione FROM artico WHERE codditt = @p0 ORDER BY 1"
      Case "ZOOMARTFASI", "ZOOMTABE2"
        Return "SELECT af_fase::text AS codice, af_descr AS descrizione FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 ORDER BY af_fase"
      Case "ZOOMPROCEDCONFIG"
        Return "SELECT tb_codform::text AS codice, tb_desform AS descrizione FROM tabform WHERE codditt = @p0 AND tb_tipo = @p1 AND tb_tiposez = @p2 ORDER BY tb_codform"
      Case "ZOOMTABE352"
        Return "SELECT tb_codform::text AS codice, tb_desform AS descrizione FROM tabform WHERE codditt = @p0 ORDER BY tb_codform"
      Case "ZOOMTABMAGA", "ZOOMTABE200"
        Return "SELECT tb_codmaga::text AS codice, tb_desmaga AS descrizione FROM tabmaga WHERE codditt = @p0 ORDER BY tb_codmaga"
      Case "ZOOMTABE3", "ZOOMTABE4"
        Return "SELECT an_conto::text AS codice, an_descr1 AS descrizione FROM anagra WHERE codditt = @p0 AND an_tipo = 'C' ORDER BY an_conto"
      Case "ZOOMTABE5"
        Return "SELECT an_conto::text AS codice, an_descr1 AS descrizione FROM anagra WHERE codditt = @p0 AND an_tipo = 'F' ORDER BY an_conto"
      Case "ZOOMTABE10"
        Return "SELECT co_comme::text AS codice, co_descr1 AS descrizione FROM commess WHERE codditt = @p0 ORDER BY co_comme"
      Case "ZOOMTABE98"
        Return "SELECT tb_codcent::text AS codice, tb_descent AS descrizione FROM tabcent WHERE codditt = @p0 ORDER BY tb_codcent"
      Case "ZOOMTABE190"
        Return "SELECT tb_codlavo::text AS codice, tb_deslavo AS descrizione FROM tablavo WHERE codditt = @p0 ORDER BY tb_codlavo"
    End Select
    Return ""
  End Function

  ' Shows the rows of the zoom; True with the chosen code in strIn, False (strIn as it was) when
  ' cancelled.
  Public Shared Function ZoomStrIn(ByVal strZoom As String, ByVal strDitta As String, ByRef oPar As CLE__PATB) As Boolean
    Dim strSql As String = QueryZoom(strZoom)
    If strSql = "" Then Return False
    Dim strScelto As String = ScegliRiga(strZoom, CLE__APP.Corrente.ApriQuery(strSql, strDitta, oPar.strTipo, oPar.strTipoSezione), strIn)
    If strScelto <> "" Then strIn = strScelto
    Return strScelto <> ""
  End Function

  ' The lookup window, filtered by the code given (0, no code yet, shows all); blank when cancelled
  ' (Escape).
  Public Shared Function ScegliRiga(ByVal strTitolo As String, ByVal dtt As DataTable, ByVal strFiltro As String) As String
    Dim dv As New DataView(dtt)
    Using frm As New Form With {.Name = "NTSZOOM", .Text = strTitolo, .Width = 460, .Height = 360, .StartPosition = FormStartPosition.CenterParent}
      Dim edFiltro As New TextBox With {.Dock = DockStyle.Top, .Text = If(NTSCStr(strFiltro).Trim() = "0", "", NTSCStr(strFiltro).Trim())}
      Dim gr As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .DataSource = dv, _
                                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .Name = "grZoom"}
      Dim cmdOk As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
      ' The rows whose code starts with, or whose description holds, what was typed.
      Dim filtra As Action = Sub()
                               Dim strF As String = edFiltro.Text.Trim().Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
                               dv.RowFilter = If(strF = "", "", "codice LIKE '" & strF & "*' OR descrizione LIKE '*" & strF & "*'")
                             End Sub
      AddHandler edFiltro.TextChanged, Sub() filtra()
      AddHandler gr.CellDoubleClick, Sub() frm.DialogResult = DialogResult.OK
      frm.Controls.Add(gr)
      frm.Controls.Add(edFiltro)
      frm.Controls.Add(cmdOk)
      frm.AcceptButton = cmdOk
      frm.KeyPreview = True
      AddHandler frm.KeyDown, Sub(s, e) If e.KeyCode = Keys.Escape Then frm.DialogResult = DialogResult.Cancel
      filtra()
      If frm.ShowDialog() <> DialogResult.OK OrElse gr.CurrentRow Is Nothing Then Return ""
      Return NTSCStr(DirectCast(gr.CurrentRow.DataBoundItem, DataRowView)("codice"))
    End Using
  End Function

End Class
