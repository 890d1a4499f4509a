Imports SytaVan.CLN__STD

''' <summary>
''' Article under which the open bill is duplicated. Ok writes oCleDiba.strDudbCodart; Annulla
''' leaves it empty, as the caller set it. F5 lists the articles.
''' </summary>
Public Class FRMDBDUDB
  Inherits FRMDBDIAL

  Public WithEvents lbCodart As NTSLabel
  Public WithEvents edCodart As NTSTextBoxStr

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.lbCodart = New SytaVan.NTSLabel
    Me.edCodart = New SytaVan.NTSTextBoxStr
    Me.SuspendLayout()

    InitDialogo(360, 90)

    Me.lbCodart.AutoSize = True
    Me.lbCodart.Location = New System.Drawing.Point(8, 15)
    Me.lbCodart.Name = "lbCodart"
    Me.lbCodart.Text = "Duplica sull'articolo:"
    Me.edCodart.CharacterCasing = CharacterCasing.Upper
    Me.edCodart.Location = New System.Drawing.Point(140, 12)
    Me.edCodart.Name = "edCodart"
    Me.edCodart.Size = New System.Drawing.Size(180, 20)
    Me.edCodart.TabIndex = 0
    Me.Controls.Add(Me.lbCodart)
    Me.Controls.Add(Me.edCodart)

    ' The caller appends the code of the bill being duplicated to this caption.
    Me.Name = "FRMDBDUDB"
    Me.Text = "DUPLICA DISTINTA BASE"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  Public Overrides Sub InitControls()
    Try
      edCodart.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000201, "Duplica sull'articolo"), CLN__STD.CodartMaxLen)
      edCodart.NTSSetParamZoom("ZOOMARTICO")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

  Public Overrides Function Conferma() As Boolean
    Try
      If edCodart.Text.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000202, "Indicare l'articolo su cui duplicare la distinta base."))
        edCodart.Focus()
        Return False
      End If

      oCleDiba.strDudbCodart = edCodart.Text.Trim
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

End Class
