Imports SytaVan.CLN__STD

''' <summary>
''' Filters of the open bill (oCleDiba.strDbifCodDB): parent article, validity date, customer,
''' job order and lot, read from and written to the entity's strCodArtPad, strDataValid,
''' strCodClienti, strComm and strLOTTO. bDbifAnnulla stays True unless Ok accepts the values.
''' F5 lists the articles, customers or job orders of the focused field.
''' </summary>
Public Class FRMDBDBIF
  Inherits FRMDBDIAL

  Public WithEvents lbCodArtPad As NTSLabel
  Public WithEvents edCodArtPad As NTSTextBoxStr
  Public WithEvents lbDataValid As NTSLabel
  Public WithEvents edDataValid As NTSTextBoxData
  Public WithEvents lbCodClienti As NTSLabel
  Public WithEvents edCodClienti As NTSTextBoxNum
  Public WithEvents lbComm As NTSLabel
  Public WithEvents edComm As NTSTextBoxNum
  Public WithEvents lbLotto As NTSLabel
  Public WithEvents edLotto As NTSTextBoxNum

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.lbCodArtPad = New SytaVan.NTSLabel
    Me.edCodArtPad = New SytaVan.NTSTextBoxStr
    Me.lbDataValid = New SytaVan.NTSLabel
    Me.edDataValid = New SytaVan.NTSTextBoxData
    Me.lbCodClienti = New SytaVan.NTSLabel
    Me.edCodClienti = New SytaVan.NTSTextBoxNum
    Me.lbComm = New SytaVan.NTSLabel
    Me.edComm = New SytaVan.NTSTextBoxNum
    Me.lbLotto = New SytaVan.NTSLabel
    Me.edLotto = New SytaVan.NTSTextBoxNum
    Me.SuspendLayout()

    InitDialogo(340, 200)

    Me.lbCodArtPad.AutoSize = True
    Me.lbCodArtPad.Location = New System.Drawing.Point(8, 15)
    Me.lbCodArtPad.Name = "lbCodArtPad"
    Me.lbCodArtPad.Text = "Codice Articolo Padre"
    Me.edCodArtPad.CharacterCasing = CharacterCasing.Upper
    Me.edCodArtPad.Location = New System.Drawing.Point(140, 12)
    Me.edCodArtPad.Name = "edCodArtPad"
    Me.edCodArtPad.Size = New System.Drawing.Size(180, 20)
    Me.edCodArtPad.TabIndex = 0
    Me.lbDataValid.AutoSize = True
    Me.lbDataValid.Location = New System.Drawing.Point(8, 45)
    Me.lbDataValid.Name = "lbDataValid"
    Me.lbDataValid.Text = "Data di Validità"
    Me.edDataValid.Location = New System.Drawing.Point(140, 42)
    Me.edDataValid.Name = "edDataValid"
    Me.edDataValid.Size = New System.Drawing.Size(90, 20)
    Me.edDataValid.TabIndex = 1
    Me.lbCodClienti.AutoSize = True
    Me.lbCodClienti.Location = New System.Drawing.Point(8, 75)
    Me.lbCodClienti.Name = "lbCodClienti"
    Me.lbCodClienti.Text = "Codice Cliente"
    Me.edCodClienti.Location = New System.Drawing.Point(140, 72)
    Me.edCodClienti.Name = "edCodClienti"
    Me.edCodClienti.Size = New System.Drawing.Size(90, 20)
    Me.edCodClienti.TabIndex = 2
    Me.edCodClienti.TextAlign = HorizontalAlignment.Right
    Me.lbComm.AutoSize = True
    Me.lbComm.Location = New System.Drawing.Point(8, 105)
    Me.lbComm.Name = "lbComm"
    Me.lbComm.Text = "Commessa"
    Me.edComm.Location = New System.Drawing.Point(140, 102)
    Me.edComm.Name = "edComm"
    Me.edComm.Size = New System.Drawing.Size(90, 20)
    Me.edComm.TabIndex = 3
    Me.edComm.TextAlign = HorizontalAlignment.Right
    Me.lbLotto.AutoSize = True
    Me.lbLotto.Location = New System.Drawing.Point(8, 135)
    Me.lbLotto.Name = "lbLotto"
    Me.lbLotto.Text = "Lotto"
    Me.edLotto.Location = New System.Drawing.Point(140, 132)
    Me.edLotto.Name = "edLotto"
    Me.edLotto.Size = New System.Drawing.Size(90, 20)
    Me.edLotto.TabIndex = 4
    Me.edLotto.TextAlign = HorizontalAlignment.Right
    Me.Controls.Add(Me.lbCodArtPad)
    Me.Controls.Add(Me.edCodArtPad)
    Me.Controls.Add(Me.lbDataValid)
    Me.Controls.Add(Me.edDataValid)
    Me.Controls.Add(Me.lbCodClienti)
    Me.Controls.Add(Me.edCodClienti)
    Me.Controls.Add(Me.lbComm)
    Me.Controls.Add(Me.edComm)
    Me.Controls.Add(Me.lbLotto)
    Me.Controls.Add(Me.edLotto)

    Me.Name = "FRMDBDBIF"
    Me.Text = "IMPOSTA FILTRI"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  ''' <summary>
  ''' The dialog counts as cancelled until Ok accepts its values.
  ''' </summary>
  Public Overrides Sub InitEntity(ByRef cleDiba As CLEDBDIBA)
    ' The base call stores cleDiba in oCleDiba, so the flag can only be set after it; closing with
    ' Annulla leaves it True.
    MyBase.InitEntity(cleDiba)
    oCleDiba.bDbifAnnulla = True
  End Sub

  Public Overrides Sub InitControls()
    Try
      ' Set-ups as the window's own filter fields have them.
      edCodArtPad.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130600000000000301, "Cod. Art. Pad"), 1, True)
      ' Article codes are capped at the shared article-code length.
      edCodArtPad.Properties.MaxLength = CLN__STD.CodartMaxLen
      edDataValid.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000302, "Data Validità"), True)
      edCodClienti.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000303, "Cod. Cliente"), "0", 9, 0, 999999999)
      edCodClienti.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130600000000000303, "Cod. Cliente"), 3)
      edComm.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000304, "Commessa"), "0", 9, 0, 999999999)
      edComm.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130600000000000304, "Commessa"), 10)
      ' The lot gets the same numeric set-up as customer and job order but no zoom table.
      edLotto.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000305, "Lotto"), "0", 9, 0, 999999999)

      ' The title names the bill being filtered, in quotes after the translated caption.
      Me.Text = oApp.Tr(Me, 130600000000000306, "IMPOSTA FILTRI") & " : '" & oCleDiba.strDbifCodDB & "'"

      ' The fields start from the entity's values as stored, the same form Conferma writes back.
      edCodArtPad.Text = oCleDiba.strCodArtPad
      edDataValid.Text = oCleDiba.strDataValid
      edCodClienti.Text = oCleDiba.strCodClienti
      edComm.Text = oCleDiba.strComm
      edLotto.Text = oCleDiba.strLOTTO
    Catch ex As Exception
      ' FRMDBDIAL_Load catches this and reports it, so the dialog still opens.
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

  Public Overrides Function Conferma() As Boolean
    Try
      ' An empty date is accepted and means no date filter; only a non-empty text that IsDate
      ' rejects keeps the dialog open.
      If edDataValid.Text.Trim <> "" And Not IsDate(edDataValid.Text.Trim) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000307, "Data di validità non valida."))
        edDataValid.Focus()
        Return False
      End If

      ' Empty or non-numeric customer, job order and lot mean 0, as on the window.
      oCleDiba.strCodArtPad = edCodArtPad.Text.Trim
      oCleDiba.strDataValid = edDataValid.Text.Trim
      ' The round trip through NTSCInt normalises the text, so "042" is stored as "42".
      oCleDiba.strCodClienti = NTSCStr(NTSCInt(edCodClienti.Text))
      oCleDiba.strComm = NTSCStr(NTSCInt(edComm.Text))
      oCleDiba.strLOTTO = NTSCStr(NTSCInt(edLotto.Text))
      ' The flag is cleared only after every value is written, so an error above leaves the dialog
      ' counted as cancelled.
      oCleDiba.bDbifAnnulla = False

      ' True lets cmdOk_Click set DialogResult to OK and close the dialog.
      Return True
    Catch ex As Exception
      ' cmdOk_Click catches this and reports it, and the dialog stays open.
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

End Class
