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

  ' The query of each zoom: code and description of the rows of the company (@p0), with the
  ' zoom's parameter (@p1) where it has one.
  Public Shared Function QueryZoom(ByVal strZoom As String) As String
    Select Case strZoom.ToUpper()
      Case "ZOOMARTICO", "ZOOMTABE1"
        Return "SELECT ar_codart AS codice, ar_descr AS descrizione FROM artico WHERE codditt = @p0 ORDER BY 1"
      Case "ZOOMARTFASI", "ZOOMTABE2"
        Return "SELECT af_fase AS codice, af_descr AS descrizione FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 ORDER BY 1"
      Case "ZOOMPROCEDCONFIG"
        Return "SELECT tb_codform AS codice, tb_desform AS descrizione FROM tabform WHERE codditt = @p0 ORDER BY 1"
      Case "ZOOMTABMAGA"
        Return "SELECT tb_codmaga AS codice, tb_desmaga AS descrizione FROM tabmaga WHERE codditt = @p0 ORDER BY 1"
      Case "ZOOMTABE3", "ZOOMTABE4"
        Return "SELECT an_conto AS codice, an_descr1 AS descrizione FROM anagra WHERE codditt = @p0 ORDER BY 1"
      Case "ZOOMTABE10"
        Return "SELECT co_comme AS codice, co_descr1 AS descrizione FROM commess WHERE codditt = @p0 ORDER BY 1"
    End Select
    Return ""
  End Function

  ' Shows the rows of the zoom; True with the chosen code in strIn, False when cancelled.
  Public Shared Function ZoomStrIn(ByVal strZoom As String, ByVal strDitta As String, ByRef oPar As CLE__PATB) As Boolean
    Dim strSql As String = QueryZoom(strZoom)
    If strSql = "" Then Return False
    Dim dtt As DataTable = CLE__APP.Corrente.ApriQuery(strSql, strDitta, If(oPar.strTipo <> "", oPar.strTipo, oPar.strCodart))
    strIn = ScegliRiga(strZoom, dtt, strIn)
    Return strIn <> ""
  End Function

  ' The lookup window; blank when cancelled.
  Public Shared Function ScegliRiga(ByVal strTitolo As String, ByVal dtt As DataTable, ByVal strFiltro As String) As String
    Dim dv As New DataView(dtt)
    Using frm As New Form With {.Name = "NTSZOOM", .Text = strTitolo, .Width = 460, .Height = 360, .StartPosition = FormStartPosition.CenterParent}
      Dim edFiltro As New TextBox With {.Dock = DockStyle.Top, .Text = NTSCStr(strFiltro).Trim()}
      Dim gr As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .DataSource = dv, _
                                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .Name = "grZoom"}
      Dim cmdOk As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
      Dim filtra As Action = Sub() dv.RowFilter = If(edFiltro.Text.Trim() = "", "", _
        "CONVERT(codice, 'System.String') LIKE '" & edFiltro.Text.Trim().Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*' OR descrizione LIKE '*" & _
        edFiltro.Text.Trim().Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'")
      AddHandler edFiltro.TextChanged, Sub() filtra()
      AddHandler gr.CellDoubleClick, Sub() frm.DialogResult = DialogResult.OK
      frm.Controls.Add(gr)
      frm.Controls.Add(edFiltro)
      frm.Controls.Add(cmdOk)
      frm.AcceptButton = cmdOk
      filtra()
      If frm.ShowDialog() <> DialogResult.OK OrElse gr.CurrentRow Is Nothing Then Return ""
      Return NTSCStr(DirectCast(gr.CurrentRow.DataBoundItem, DataRowView)("codice"))
    End Using
  End Function

End Class
