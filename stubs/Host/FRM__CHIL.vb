' Stand-in for the ERP host framework's child window (FRM__CHIL): the base of the program's
' windows, with the services they call (bindings, roles, zooms, entity events, dialogs by name).
Imports System.Reflection

Public Class NTSFormAppearance
  Public ReadOnly Appearance As New DevExpress.Utils.AppearanceObject
End Class

Public Class FRM__CHIL
  Inherits Form

  Public oApp As CLE__APP
  Public oMenu As CLE__MENU
  Public DittaCorrente As String = ""
  Public GctlTipoDoc As String = ""
  Public NTSScript As Object
  Public bRemoting As Boolean
  Public strRemoteServer As String = ""
  Public strRemotePort As String = ""
  Public frmPopup As New NTSFormAppearance
  Public frmAuto As New NTSFormAppearance
  Public dttSmartArt As New DataTable
  Public NTSLastControlFocussed As Control
  Public Event ActivatedFirst(ByVal sender As Object, ByVal e As EventArgs)
  Private bActivated As Boolean

  ' Left(text, n) of the VB runtime, next to the window's Left position.
  Public Overloads ReadOnly Property Left(ByVal str As String, ByVal n As Integer) As String
    Get
      Return Strings.Left(str, n)
    End Get
  End Property

  ' The first activation; a window shown where no window manager activates it counts as activated
  ' when it is shown.
  Protected Overrides Sub OnActivated(ByVal e As EventArgs)
    MyBase.OnActivated(e)
    AttivataPrimaVolta(e)
  End Sub

  Protected Overrides Sub OnShown(ByVal e As EventArgs)
    MyBase.OnShown(e)
    AttivataPrimaVolta(e)
  End Sub

  Private Sub AttivataPrimaVolta(ByVal e As EventArgs)
    If bActivated Then Return
    bActivated = True
    RaiseEvent ActivatedFirst(Me, e)
  End Sub

  ' F1 on the window opens the host's help on it: a plain window of the stand-in naming the window.
  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    MyBase.OnKeyDown(e)
    If e.KeyCode <> Keys.F1 OrElse e.Handled Then Return
    e.Handled = True
    CLE__MENU.MostraTesto("Guida", "Guida della finestra " & Name & " (" & Text & ")")
  End Sub

  ' Messages the entity sends to the user with its events.
  Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    If e.Message <> "" Then oApp.MsgBoxInfo(e.Message)
  End Sub

  ' The entity's events concern this window while it is open.
  Public Overridable Function IsMyThrowRemoteEvent() As Boolean
    Return Not IsDisposed
  End Function

  Public Overridable Sub InitControlsBeginEndInit(ByVal ctrl As Control, ByVal bEnd As Boolean)
    If bEnd Then ctrl.ResumeLayout(True) Else ctrl.SuspendLayout()
  End Sub

#Region "Binding"
  Private Shared Function Figli(ByVal ctrl As Control) As List(Of Control)
    Dim l As New List(Of Control)
    For Each c As Control In ctrl.Controls
      l.Add(c)
      l.AddRange(Figli(c))
    Next
    Return l
  End Function

  Public Overridable Sub NTSFormClearDataBinding(ByVal ctrl As Control)
    For Each c As Control In Figli(ctrl)
      c.DataBindings.Clear()
    Next
  End Sub

  ' Binds each control whose data field is "table.column" to that column of the binding source;
  ' the controls write what the user types or clicks as it changes.
  Public Overridable Sub NTSFormAddDataBinding(ByVal dc As BindingSource, ByVal ctrl As Control)
    For Each c As Control In Figli(ctrl)
      Dim b As Binding = Nothing
      If TypeOf c Is NTSCheckBox Then
        Dim ck As NTSCheckBox = DirectCast(c, NTSCheckBox)
        If ck.NTSText.NTSDbField = "" Then Continue For
        b = New Binding("Checked", dc, Campo(ck.NTSText.NTSDbField), True, DataSourceUpdateMode.Never)
        AddHandler b.Format, Sub(s, e) e.Value = (NTSCStr(e.Value) = ck.NTSCheckValue)
        AddHandler b.Parse, Sub(s, e) e.Value = If(CBool(e.Value), ck.NTSCheckValue, ck.NTSUnCheckValue)
      ElseIf TypeOf c Is NTSTextBox AndAlso DirectCast(c, NTSTextBox).NTSDbField <> "" Then
        b = New Binding("Text", dc, Campo(DirectCast(c, NTSTextBox).NTSDbField), True, DataSourceUpdateMode.Never, "")
      ElseIf TypeOf c Is NTSLabel AndAlso DirectCast(c, NTSLabel).NTSDbField <> "" Then
        b = New Binding("Text", dc, Campo(DirectCast(c, NTSLabel).NTSDbField), True)
      End If
      If b IsNot Nothing Then c.DataBindings.Add(b)
    Next
  End Sub

  Private Shared Function Campo(ByVal strDbField As String) As String
    Return strDbField.Substring(strDbField.IndexOf("."c) + 1)
  End Function

  ' Writes the value of the grid cell being edited to its row (bound fields write as they change).
  Public Overridable Sub ValidaLastControl()
    Dim c As Control = ActiveControl
    While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
      c = DirectCast(c, ContainerControl).ActiveControl
    End While
    While c IsNot Nothing AndAlso Not TypeOf c Is DataGridView
      c = c.Parent
    End While
    If c IsNot Nothing AndAlso DirectCast(c, DataGridView).IsCurrentCellInEditMode Then DirectCast(c, DataGridView).EndEdit()
  End Sub
#End Region

#Region "Ruoli"
  ' Shows (when asked) and enables a control, a column or a toolbar item; the stand-in has no
  ' user roles that would keep it hidden or locked.
  Public Overridable Sub GctlSetVisEnab(ByVal ctrl As Object, ByVal bVisibile As Boolean)
    If bVisibile Then ctrl.Visible = True
    ctrl.Enabled = True
  End Sub

  Public Overridable Sub GctlSetRoules()
  End Sub

  ' Checks on the controls that must not stay equal to their previous value: none without roles.
  Public Overridable Function GctlControllaOutNotEqual() As Boolean
    Return True
  End Function

  Public Overridable Function NTSScriptExec(ByVal strEvento As String, ByVal oForm As Object, ByVal oPar As Object) As Object
    Return Nothing
  End Function
#End Region

#Region "Finestre e programmi"
  ' A window of this program, made by its class name.
  Public Overridable Function NTSNewFormModal(ByVal strNome As String) As Form
    Dim t As Type = Me.GetType().Assembly.GetTypes().FirstOrDefault(Function(x) x.Name.Equals(strNome, StringComparison.OrdinalIgnoreCase))
    Return DirectCast(Activator.CreateInstance(t), Form)
  End Function

  ' Opens a file with a program; text files are shown in a plain text window of the stand-in.
  Public Overridable Sub NTSProcessStart(ByVal strProgramma As String, ByVal strFile As String)
    CLE__MENU.MostraTesto(strProgramma & " - " & strFile, IO.File.ReadAllText(strFile))
  End Sub
#End Region

#Region "Zoom"
  ' The control that has the focus (the grid when the focus is in one of its cells).
  Public Overridable Function NTSFindControlForZoom() As Control
    Dim c As Control = ActiveControl
    While TypeOf c Is ContainerControl AndAlso Not TypeOf c Is NTSGrid AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
      c = DirectCast(c, ContainerControl).ActiveControl
    End While
    Dim p As Control = c
    While p IsNot Nothing
      If TypeOf p Is NTSGrid Then Return p
      p = p.Parent
    End While
    If c Is Nothing Then c = NTSLastControlFocussed
    Return c
  End Function

  ' Fills the zoom parameters with the text being edited.
  Public Overridable Sub SetFastZoom(ByVal strValore As String, ByRef oPar As CLE__PATB)
    NTSZOOM.strIn = strValore
  End Sub

  ' The zoom of the focused field or column: its zoom name or its table.
  Public Overridable Sub NTSCallStandardZoom()
    Dim c As Control = NTSFindControlForZoom()
    Dim oPar As New CLE__PATB
    If TypeOf c Is NTSGrid Then
      Dim v As NTSGridView = TryCast(DirectCast(c, NTSGrid).MainView, NTSGridView)
      Dim col As NTSGridColumn = TryCast(v.FocusedColumn, NTSGridColumn)
      If col Is Nothing OrElse Not col.IsEditable Then Return
      NTSZOOM.strIn = NTSCStr(v.EditingValue)
      If Not NTSZOOM.ZoomStrIn(If(col.NTSZoom <> "", col.NTSZoom, "ZOOMTABE" & col.NTSTabella), DittaCorrente, oPar) Then Return
      v.SetFocusedValue(NTSZOOM.strIn)
    ElseIf TypeOf c Is NTSTextBox Then
      Dim ed As NTSTextBox = DirectCast(c, NTSTextBox)
      If Not ed.Enabled OrElse ed.ReadOnly Then Return
      NTSZOOM.strIn = ed.Text
      If Not NTSZOOM.ZoomStrIn(If(ed.NTSZoom <> "", ed.NTSZoom, "ZOOMTABE" & ed.NTSTabella), DittaCorrente, oPar) Then Return
      ed.Text = NTSZOOM.strIn
    End If
  End Sub
#End Region

End Class
