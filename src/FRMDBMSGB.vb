Imports SytaVan.CLN__STD

''' <summary>
''' Text viewer and editor: row notes (Ok writes them back, read through bOk) and the notes of an
''' article (Ok only). Zoom enlarges the window to the whole screen and back.
''' </summary>
Public Class FRMDBMSGB
  Inherits FRMDBDIAL

  Public WithEvents edMess As NTSTextBoxStr
  Public WithEvents cmdZoom As NTSButton
  Public bOk As Boolean
  ' Window bounds before Zoom enlarged it; empty when not enlarged.
  Public rcNormale As Rectangle

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.edMess = New SytaVan.NTSTextBoxStr
    Me.cmdZoom = New SytaVan.NTSButton
    Me.SuspendLayout()

    InitDialogo(460, 300)

    Me.edMess.AcceptsReturn = True
    Me.edMess.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    Me.edMess.Location = New System.Drawing.Point(8, 8)
    Me.edMess.Multiline = True
    Me.edMess.Name = "edMess"
    Me.edMess.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.edMess.Size = New System.Drawing.Size(444, 252)
    Me.edMess.TabIndex = 0
    Me.cmdZoom.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    Me.cmdZoom.Location = New System.Drawing.Point(8, 268)
    Me.cmdZoom.Name = "cmdZoom"
    Me.cmdZoom.Size = New System.Drawing.Size(80, 24)
    Me.cmdZoom.TabIndex = 1
    Me.cmdZoom.Text = "&Zoom"
    Me.Controls.Add(Me.edMess)
    Me.Controls.Add(Me.cmdZoom)

    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
    Me.MinimumSize = New System.Drawing.Size(300, 200)
    Me.Name = "FRMDBMSGB"
    Me.Text = "NOTE"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  Public Overrides Function Conferma() As Boolean
    bOk = True
    Return True
  End Function

  Public Overridable Sub cmdZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdZoom.Click
    Try
      If rcNormale.IsEmpty Then
        rcNormale = Me.Bounds
        Me.Bounds = Screen.FromControl(Me).WorkingArea
      Else
        Me.Bounds = rcNormale
        rcNormale = Rectangle.Empty
      End If
      edMess.Focus()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
