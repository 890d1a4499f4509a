Imports SytaVan.CLN__STD

''' <summary>
''' Code of the bill to open (oCleDiba.bDibaOpen True) or to create (False). Ok writes
''' strDibaCoddb (the code typed: the entity maps an article to its bill), strFilCodArtPad (the
''' parent-article filter, opening only) and bDibaGruppo (group bill, creation only). Annulla
''' leaves strDibaCoddb empty, as the caller set it. F5 lists the articles.
''' </summary>
Public Class FRMDBCODB
  Inherits FRMDBDIAL

  Public WithEvents lbCodice As NTSLabel
  Public WithEvents edCodice As NTSTextBoxStr
  Public WithEvents lbFilCodArtPad As NTSLabel
  Public WithEvents edFilCodArtPad As NTSTextBoxStr
  ''' <summary>
  ''' Shares its position with edFilCodArtPad; InitControls hides one of the two depending on
  ''' bDibaOpen.
  ''' </summary>
  Public WithEvents ckGruppo As NTSCheckBox

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.lbCodice = New SytaVan.NTSLabel
    Me.edCodice = New SytaVan.NTSTextBoxStr
    Me.lbFilCodArtPad = New SytaVan.NTSLabel
    Me.edFilCodArtPad = New SytaVan.NTSTextBoxStr
    Me.ckGruppo = New SytaVan.NTSCheckBox
    Me.SuspendLayout()

    InitDialogo(340, 120)

    Me.lbCodice.AutoSize = True
    Me.lbCodice.Location = New System.Drawing.Point(8, 15)
    Me.lbCodice.Name = "lbCodice"
    Me.lbCodice.Text = "Cod. Dist.Base:"
    Me.edCodice.CharacterCasing = CharacterCasing.Upper
    Me.edCodice.Location = New System.Drawing.Point(120, 12)
    Me.edCodice.Name = "edCodice"
    Me.edCodice.Size = New System.Drawing.Size(180, 20)
    Me.edCodice.TabIndex = 0
    Me.lbFilCodArtPad.AutoSize = True
    Me.lbFilCodArtPad.Location = New System.Drawing.Point(8, 45)
    Me.lbFilCodArtPad.Name = "lbFilCodArtPad"
    Me.lbFilCodArtPad.Text = "Filtro Art. Padre:"
    Me.edFilCodArtPad.CharacterCasing = CharacterCasing.Upper
    Me.edFilCodArtPad.Location = New System.Drawing.Point(120, 42)
    Me.edFilCodArtPad.Name = "edFilCodArtPad"
    Me.edFilCodArtPad.Size = New System.Drawing.Size(180, 20)
    Me.edFilCodArtPad.TabIndex = 1
    Me.ckGruppo.Location = New System.Drawing.Point(120, 42)
    Me.ckGruppo.Name = "ckGruppo"
    Me.ckGruppo.Properties.Caption = "Distinta di &gruppo"
    Me.ckGruppo.Size = New System.Drawing.Size(180, 20)
    Me.ckGruppo.TabIndex = 2
    Me.Controls.Add(Me.lbCodice)
    Me.Controls.Add(Me.edCodice)
    Me.Controls.Add(Me.lbFilCodArtPad)
    Me.Controls.Add(Me.edFilCodArtPad)
    Me.Controls.Add(Me.ckGruppo)

    Me.Name = "FRMDBCODB"
    Me.Text = "DISTINTA BASE"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  Public Overrides Sub InitControls()
    Try
      ' The field takes CodartMaxLen characters, the same length as an article code.
      edCodice.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000101, "Cod. Dist.Base"), CLN__STD.CodartMaxLen)
      edCodice.NTSSetParamZoom("ZOOMARTICO")
      edFilCodArtPad.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000102, "Filtro Art. Padre"), CLN__STD.CodartMaxLen)
      edFilCodArtPad.NTSSetParamZoom("ZOOMARTICO")
      ckGruppo.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000103, "Distinta di gruppo"), "S", "N")

      ' Opening takes the parent-article filter; creating takes the group flag instead.
      If oCleDiba.bDibaOpen Then
        Me.Text = oApp.Tr(Me, 130600000000000104, "APRI DISTINTA BASE")
        ckGruppo.Visible = False
      Else
        Me.Text = oApp.Tr(Me, 130600000000000105, "NUOVA DISTINTA BASE")
        lbFilCodArtPad.Visible = False
        edFilCodArtPad.Visible = False
      End If
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

  Public Overrides Function Conferma() As Boolean
    Try
      ' A code of only spaces is rejected too. Returning False after the message and the focus
      ' keeps the user on the empty field.
      If edCodice.Text.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000106, "Indicare il codice della distinta base."))
        edCodice.Focus()
        Return False
      End If

      oCleDiba.strDibaCoddb = edCodice.Text.Trim
      ' Each branch sets both fields, so nothing carries over from an earlier use of the entity.
      ' For example, creating clears strFilCodArtPad even though its field is hidden.
      If oCleDiba.bDibaOpen Then
        oCleDiba.strFilCodArtPad = edFilCodArtPad.Text.Trim
        oCleDiba.bDibaGruppo = False
      Else
        oCleDiba.strFilCodArtPad = ""
        oCleDiba.bDibaGruppo = ckGruppo.Checked
      End If

      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

End Class
