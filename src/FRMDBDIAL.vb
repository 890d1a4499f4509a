Imports SytaVan.CLN__STD

''' <summary>
''' Base of the dialogs that the bill-of-materials window opens by name: Init as the menu calls
''' it, the entity handed over by InitEntity, the Ok and Annulla buttons (Enter and Escape) and F5
''' for the zoom of the focused field. Each dialog builds its own controls in InitializeComponent
''' and accepts its values in Conferma.
''' </summary>
Public Class FRMDBDIAL
  Inherits FRM__CHIL

  Public oCleDiba As CLEDBDIBA

  Public WithEvents cmdOk As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                       Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App

    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If

    InitializeComponent()

    Return True
  End Function

  Public Overridable Sub InitializeComponent()
  End Sub

  Public Overridable Sub InitEntity(ByRef cleDiba As CLEDBDIBA)
    oCleDiba = cleDiba
  End Sub

  ''' <summary>
  ''' Set-ups of the controls and the values they show, when the dialog is loaded.
  ''' </summary>
  Public Overridable Sub InitControls()
  End Sub

  Public Overridable Sub FRMDBDIAL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    InitControlsBeginEndInit(Me, False)
    Try
      InitControls()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    InitControlsBeginEndInit(Me, True)
  End Sub

  ''' <summary>
  ''' Window of a dialog of the given client size, with Ok and Annulla at its bottom right.
  ''' Annulla closes the dialog as it is; Ok closes it only when Conferma accepts the values.
  ''' </summary>
  Public Overridable Sub InitDialogo(ByVal nLarghezza As Integer, ByVal nAltezza As Integer)
    Me.cmdOk = New NTSButton
    Me.cmdAnnulla = New NTSButton

    Me.cmdOk.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Me.cmdOk.Location = New System.Drawing.Point(nLarghezza - 176, nAltezza - 32)
    Me.cmdOk.Name = "cmdOk"
    Me.cmdOk.Size = New System.Drawing.Size(80, 24)
    Me.cmdOk.TabIndex = 100
    Me.cmdOk.Text = "&Ok"
    Me.cmdAnnulla.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdAnnulla.Location = New System.Drawing.Point(nLarghezza - 88, nAltezza - 32)
    Me.cmdAnnulla.Name = "cmdAnnulla"
    Me.cmdAnnulla.Size = New System.Drawing.Size(80, 24)
    Me.cmdAnnulla.TabIndex = 101
    Me.cmdAnnulla.Text = "&Annulla"
    Me.Controls.Add(Me.cmdOk)
    Me.Controls.Add(Me.cmdAnnulla)

    Me.AcceptButton = Me.cmdOk
    Me.CancelButton = Me.cmdAnnulla
    Me.ClientSize = New System.Drawing.Size(nLarghezza, nAltezza)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.ShowInTaskbar = False
    Me.StartPosition = FormStartPosition.CenterParent
  End Sub

  ''' <summary>
  ''' Checks the values and writes them where the caller reads them; False keeps the dialog open.
  ''' </summary>
  Public Overridable Function Conferma() As Boolean
    Return True
  End Function


  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
    Try
      If Not Conferma() Then Exit Sub
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub FRMDBDIAL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      If e.KeyCode = Keys.F5 Then
        NTSCallStandardZoom()
        e.Handled = True
      End If
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
