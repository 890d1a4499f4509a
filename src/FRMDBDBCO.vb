Imports SytaVan.CLN__STD

''' <summary>
''' Confirmation that the rows of the open bill without a job order are duplicated as rows of
''' the job order of the filters (oCleDiba.nFiltroCommessa). bDbcoAnnulla stays True unless Ok
''' confirms.
''' </summary>
Public Class FRMDBDBCO
  Inherits FRMDBDIAL

  Public WithEvents lbMessaggio As NTSLabel

#Region " Codice generato da Progettazione Windows Form "
  Public Overrides Sub InitializeComponent()
    Me.lbMessaggio = New SytaVan.NTSLabel
    Me.SuspendLayout()

    InitDialogo(380, 140)

    Me.lbMessaggio.Location = New System.Drawing.Point(8, 10)
    Me.lbMessaggio.Name = "lbMessaggio"
    Me.lbMessaggio.Size = New System.Drawing.Size(364, 90)
    Me.lbMessaggio.Text = ""
    Me.Controls.Add(Me.lbMessaggio)

    Me.Name = "FRMDBDBCO"
    Me.Text = "DUPLICA DA COMMESSA"
    Me.ResumeLayout(False)
    Me.PerformLayout()
  End Sub
#End Region

  ''' <summary>
  ''' The dialog counts as cancelled until Ok confirms.
  ''' </summary>
  Public Overrides Sub InitEntity(ByRef cleDiba As CLEDBDIBA)
    MyBase.InitEntity(cleDiba)
    oCleDiba.bDbcoAnnulla = True
  End Sub

  Public Overrides Sub InitControls()
    Try
      lbMessaggio.Text = oApp.Tr(Me, 130600000000000401, "Le righe materiali e le fasi di lavorazione della distinta base senza commessa " & _
                                                         "verranno duplicate come righe della commessa |" & NTSCStr(oCleDiba.nFiltroCommessa) & "|." & _
                                                         vbCrLf & vbCrLf & "Confermi la duplicazione?")
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Sub

  Public Overrides Function Conferma() As Boolean
    oCleDiba.bDbcoAnnulla = False
    Return True
  End Function

End Class
