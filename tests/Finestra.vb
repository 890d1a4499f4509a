' Test helpers: the test database reloaded, and the window opened by the menu stand-in with an
' application object that records messages and gives the answers a test sets.
Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class AppDiProva
  Inherits CLE__APP
  Public ReadOnly Messaggi As New List(Of String)
  Public ReadOnly Risposte As New Queue(Of DialogResult)

  Public Overrides Sub MsgBoxErr(ByVal strMsg As String)
    Messaggi.Add(strMsg)
  End Sub
  Public Overrides Sub MsgBoxInfo(ByVal strMsg As String)
    Messaggi.Add(strMsg)
  End Sub
  Public Overrides Function MsgBoxInfoYesNo_DefYes(ByVal strMsg As String) As DialogResult
    Messaggi.Add(strMsg)
    Return If(Risposte.Count > 0, Risposte.Dequeue(), DialogResult.Yes)
  End Function
End Class

Public Class Finestra
  Implements IDisposable

  Public Shared ReadOnly Radice As String = CercaRadice()
  Public ReadOnly App As New AppDiProva
  Public ReadOnly Menu As CLE__MENU
  Public ReadOnly Form As FRMDBDIBA
  Public ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "sytavan-" & Guid.NewGuid().ToString("N"))

  Private Shared Function CercaRadice() As String
    Dim d As String = AppDomain.CurrentDomain.BaseDirectory
    While Not File.Exists(Path.Combine(d, "SytaVan.slnx"))
      d = Path.GetDirectoryName(d.TrimEnd("/"c))
    End While
    Return d
  End Function

  ' The entity alone, on the test database.
  Public Shared Function Entita() As BNDBDIBA.CLEDBDIBA
    Dim app As New AppDiProva With {.Ditta = "DEMO", .strConnessione = Connessione()}
    Dim e As New BNDBDIBA.CLEDBDIBA
    e.Init(app, Nothing, Nothing, "", False, "", "")
    Return e
  End Function

  Private Shared Function Connessione() As String
    Return File.ReadAllLines(Path.Combine(Radice, "stubs/Host/BUSNET.ini"))(0).Split(New Char() {"="c}, 2)(1).Replace("Database=sytavan", "Database=sytavan_test")
  End Function

  ' Schema and data set loaded again into the test database.
  Public Shared Sub RicaricaDati(Optional ByVal strSqlInPiu As String = "")
    Using conn As New Npgsql.NpgsqlConnection(Connessione())
      conn.Open()
      Dim strSql As String = File.ReadAllText(Path.Combine(Radice, "src/BNDBDIBA/BNDBDIBA.sql")) & ";" & _
                             File.ReadAllText(Path.Combine(Radice, "stubs/DATI.sql")) & ";" & strSqlInPiu
      Using cmd As New Npgsql.NpgsqlCommand(strSql, conn)
        cmd.ExecuteNonQuery()
      End Using
    End Using
  End Sub

  ' Opens the window as the menu does, with its settings (and extra lines) in a folder of its own
  ' and the company's modules the test enables.
  Public Sub New(Optional ByVal strParam As String = "", Optional ByVal strImpostazioni As String = "", _
                 Optional ByVal nModuliDitta As Integer = 0, Optional ByVal nModuliExtDitta As Integer = 0)
    Directory.CreateDirectory(Cartella)
    Dim strIni As String = Path.Combine(Cartella, "BUSNET.ini")
    File.WriteAllText(strIni, File.ReadAllText(Path.Combine(Radice, "stubs/Host/BUSNET.ini")).Replace("Database=sytavan", "Database=sytavan_test") & strImpostazioni)
    Menu = New CLE__MENU(strIni, App)
    Menu.nModuliDitta = nModuliDitta
    Menu.nModuliExtDitta = nModuliExtDitta
    Form = DirectCast(Menu.RunChild("SytaVan", "FRMDBDIBA", "Distinta base", App.Ditta, "", "BNDBDIBA", Nothing, strParam), FRMDBDIBA)
    Form.Activate()
    Application.DoEvents()
  End Sub

  ' When a window of type T opens (a modal dialog), runs the action on it once.
  Public Sub Rispondi(Of T As Form)(ByVal azione As Action(Of T), Optional ByVal strNome As String = "")
    Dim tm As New Timer With {.Interval = 50}
    AddHandler tm.Tick, Sub()
                          Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso (strNome = "" OrElse x.Name = strNome))
                          If d Is Nothing Then Return
                          tm.Stop()
                          tm.Dispose()
                          azione(d)
                        End Sub
    tm.Start()
  End Sub

  ' The lookup window: the row whose code is strCodice chosen.
  Public Sub RispondiZoom(ByVal strCodice As String)
    Rispondi(Of Form)(Sub(z)
                        z.Controls.OfType(Of TextBox).First().Text = ""
                        Dim g As DataGridView = DirectCast(z.Controls("grZoom"), DataGridView)
                        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("codice").Value.ToString() = strCodice).Cells(0)
                        z.DialogResult = DialogResult.OK
                      End Sub, "NTSZOOM")
  End Sub

  ' A key pressed on the window: its KeyDown, where the toolbar takes its shortcuts.
  Public Sub Tasto(ByVal k As Keys)
    GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form, {New KeyEventArgs(k)})
    Application.DoEvents()
  End Sub

  ' The code of the bill given to the code dialog, confirmed.
  Public Sub RispondiCodice(ByVal strCodice As String)
    Rispondi(Of FRMDBCODB)(Sub(d)
                             d.edCodice.Text = strCodice
                             d.cmdOk.PerformClick()
                           End Sub)
  End Sub

  Public Function Nodo(ByVal strTesto As String, Optional ByVal nodi As TreeNodeCollection = Nothing) As TreeNode
    For Each n As TreeNode In If(nodi, Form.trDiba.Nodes)
      If n.Text.StartsWith(strTesto) Then Return n
      Dim f As TreeNode = Nodo(strTesto, n.Nodes)
      If f IsNot Nothing Then Return f
    Next
    Return Nothing
  End Function

  ' Text typed into a field.
  Public Sub Scrivi(ByVal c As Control, ByVal strTesto As String)
    c.Focus()
    c.Text = strTesto
    Application.DoEvents()
  End Sub

  ' Text typed into a cell of the focused row of a grid, and the cell left for the next one.
  Public Sub ScriviCella(ByVal v As NTSGridView, ByVal strColonna As String, ByVal strTesto As String)
    Dim g As DataGridView = v.GridControl.Grid
    g.Focus()
    v.FocusedColumn = v.Columns(strColonna)
    g.BeginEdit(True)
    g.EditingControl.Text = strTesto
    Dim nDa As Integer = g.CurrentCell.OwningColumn.DisplayIndex
    Dim c As DataGridViewColumn = g.Columns.Cast(Of DataGridViewColumn).Where(Function(x) x.Visible AndAlso x.DisplayIndex > nDa).OrderBy(Function(x) x.DisplayIndex).First()
    g.CurrentCell = g(c.Index, g.CurrentCell.RowIndex)
    Application.DoEvents()
  End Sub

  ' The check cell of the focused row in a column of a grid ticked with the space bar.
  Public Sub Spunta(ByVal v As NTSGridView, ByVal strColonna As String)
    Dim g As DataGridView = v.GridControl.Grid
    g.Focus()
    v.FocusedColumn = v.Columns(strColonna)
    For Each strMetodo As String In {"OnKeyDown", "OnKeyUp"}
      GetType(Control).GetMethod(strMetodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New KeyEventArgs(Keys.Space)})
    Next
    Application.DoEvents()
  End Sub

  ' A click on a node of the tree: selected, then the click.
  Public Sub Clic(ByVal n As TreeNode)
    Form.trDiba.SelectedNode = n
    Form.trDiba_NodeMouseClick(Form.trDiba, New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, 0, 0))
    Application.DoEvents()
  End Sub

  Public Function Conta(ByVal strSql As String, ByVal ParamArray valori() As Object) As Integer
    Return CInt(App.ApriQuery("SELECT count(*) FROM " & strSql, valori).Rows(0)(0))
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.Close()
    Application.DoEvents()
  End Sub
End Class
