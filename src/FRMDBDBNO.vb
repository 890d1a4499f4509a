Imports SytaVan.CLN__STD

''' <summary>
''' Version notes of bill oCleDiba.strDbnoCodDB for the parent article, customer, job order and lot
''' of the filters (strCodPadre, lCodClie, lCommeca, lLottoIn). It shows the notes of the version
''' valid at strdtInVal (the latest one started by then) with its start date; Ok saves the notes
''' under the start date shown, so a new date begins a new version. Annulla saves nothing.
''' </summary>
Public Class FRMDBDBNO
  Inherits FRMDBDIAL

  Public WithEvents lbDistinta As NTSLabel
  Public WithEvents lbDtInVal As NTSLabel
  Public WithEvents edDtInVal As NTSTextBoxData
  Public WithEvents edNote As NTSTextBoxStr

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.lbDistinta = New SytaVan.NTSLabel
    Me.lbDtInVal = New SytaVan.NTSLabel
    Me.edDtInVal = New SytaVan.NTSTextBoxData
    Me.edNote = New SytaVan.NTSTextBoxStr
    Me.SuspendLayout()

    InitDialogo(460, 300)

    Me.lbDistinta.Location = New System.Drawing.Point(8, 8)
    Me.lbDistinta.Name = "lbDistinta"
    Me.lbDistinta.Size = New System.Drawing.Size(444, 32)
    Me.lbDistinta.Text = ""
    Me.lbDtInVal.AutoSize = True
    Me.lbDtInVal.Location = New System.Drawing.Point(8, 47)
    Me.lbDtInVal.Name = "lbDtInVal"
    Me.lbDtInVal.Text = "Versione valida dal"
    Me.edDtInVal.Location = New System.Drawing.Point(140, 44)
    Me.edDtInVal.Name = "edDtInVal"
    Me.edDtInVal.Size = New System.Drawing.Size(90, 20)
    Me.edDtInVal.TabIndex = 0
    Me.edNote.AcceptsReturn = True
    Me.edNote.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    Me.edNote.Location = New System.Drawing.Point(8, 72)
    Me.edNote.Multiline = True
    Me.edNote.Name = "edNote"
    Me.edNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.edNote.Size = New System.Drawing.Size(444, 188)
    Me.edNote.TabIndex = 1
    Me.Controls.Add(Me.lbDistinta)
    Me.Controls.Add(Me.lbDtInVal)
    Me.Controls.Add(Me.edDtInVal)
    Me.Controls.Add(Me.edNote)

    Me.Name = "FRMDBDBNO"
    Me.Text = "NOTE VERSIONI"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  Public Overrides Sub InitControls()
    Dim strInizio As String = ""
    Dim strNote As String = ""
    Try
      edDtInVal.NTSSetParam(oMenu, oApp.Tr(Me, 130600000000000501, "Versione valida dal"), False)

      With oCleDiba
        Me.Text = oApp.Tr(Me, 130600000000000502, "NOTE VERSIONI") & " : '" & .strDbnoCodDB & "'"
        lbDistinta.Text = oApp.Tr(Me, 130600000000000503, "Articolo padre: |" & .strCodPadre.Trim & "|   Cliente: |" & NTSCStr(.lCodClie) & _
                                                         "|   Commessa: |" & NTSCStr(.lCommeca) & "|   Lotto: |" & NTSCStr(.lLottoIn) & "|")

        ' Without a version started by the date of the filters, a new one starts at that date.
        .LeggiNoteVersione(strInizio, strNote)
        If strInizio = "" Then strInizio = CDate(.strdtInVal).ToShortDateString
      End With

      edDtInVal.Text = strInizio
      edNote.Text = strNote
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

  Public Overrides Function Conferma() As Boolean
    Try
      If Not IsDate(edDtInVal.Text.Trim) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130600000000000504, "Data di inizio validità della versione non valida."))
        edDtInVal.Focus()
        Return False
      End If

      Return oCleDiba.SalvaNoteVersione(edDtInVal.Text.Trim, edNote.Text)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

End Class
