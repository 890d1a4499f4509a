' Drives the article detail labels, a toolbar of database checks and two substitution commands on
' this form. CompilaDatiAggiuntiviMateriaPrima fills four labels from the first row that oCleDiba
' returns for an article and phase. It remembers the last pair in strArtPrec and lFasePrec so that
' a repeated call for the same pair does nothing, and NascondiDettaglioArticolo hides the labels
' and clears that memory. The numbered toolbar handlers each pass a fixed procedure number to
' ControlliDB, while the substitution handlers save, open a child form and then reopen from
' oCleDiba.strCodiceRoot when pnDiba is visible. Each method catches its own exceptions and
' reports them through GestError.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD

Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

#Region " Fields "

    ''' <summary>
    ''' The first three labels are shown or hidden together, while lbDatiDescr stays visible and
    ''' switches between the article heading and the prompt to select an article.
    ''' </summary>
    Public WithEvents lbMagProd As NTSLabel
    Public WithEvents lbArForn As NTSLabel
    Public WithEvents lbMakeBuy As NTSLabel
    Public WithEvents lbDatiDescr As NTSLabel

#End Region

#Region " DatiAggiuntiviMateriaPrima "
    Public Overridable Sub CompilaDatiAggiuntiviMateriaPrima(ByVal strCodart As String, ByVal lFase As Integer)
        Dim dt As System.Data.DataTable = Nothing
        Dim strForn As String
        Dim strMakeBuy As String

        Try
            ' When the article and phase match the previous call, the labels already show this
            ' data, so the query is skipped. Clearing strArtPrec in NascondiDettaglioArticolo
            ' forces the next call to run again.
            If strCodart = strArtPrec AndAlso lFase = lFasePrec Then Exit Sub

            ' The cache is updated before the query runs, so a call that finds no rows still
            ' records this pair.
            strArtPrec = strCodart
            lFasePrec = lFase

            oCleDiba.CercaDatiAggiuntiviMateriaPrima(strCodart, lFase, dt)

            ' An empty result hides the detail labels instead of leaving the values from the
            ' previous article on screen.
            If dt.Rows.Count = 0 Then
                NascondiDettaglioArticolo()
                Exit Sub
            End If

            lbMakeBuy.Visible = True
            lbMagProd.Visible = True
            lbArForn.Visible = True
            ' Only row 0 is read. Any further rows returned for the article and phase are ignored.
            lbDatiDescr.Text = oApp.Tr(Me, 130380687209064571, "Dettaglio anagrafica dell'articolo: ") & _
                                strCodart & " - " & _
                                NTSCStr(dt.Rows(0).Item("ar_descr"))

            lbMakeBuy.Text = oApp.Tr(Me, 130380681446581757, "Make\Buy: ")
            strMakeBuy = NTSCStr(dt.Rows(0).Item("ar_makebuy"))
            ' A single blank maps to "da dist.", "M" to Make and "B" to Buy. Any other code leaves
            ' the label reading just "Make\Buy: ".
            If strMakeBuy = " " Then
                lbMakeBuy.Text &= oApp.Tr(Me, 130380507410588989, "da dist.")
            ElseIf strMakeBuy = "M" Then
                lbMakeBuy.Text &= oApp.Tr(Me, 130380507753436549, "Make")
            ElseIf strMakeBuy = "B" Then
                lbMakeBuy.Text &= oApp.Tr(Me, 130380507776990193, "Buy")
            End If

            ' The supplier value is trimmed first, so a value made only of spaces also falls back
            ' to "Non indicato".
            strForn = NTSCStr(dt.Rows(0).Item("xx_forn1")).Trim
            If strForn = "" Then
                strForn = oApp.Tr(Me, 130383191016390186, "Non indicato")
            End If
            lbArForn.Text = oApp.Tr(Me, 130380509354204114, "Fornitore: ") & _
                            strForn

            ' The code is always shown, and the second value is appended after " - " only when it
            ' is non-blank after trimming. For example, ar_magprod 1 with xx_magprod "A" gives
            ' "Magaz. prod.: 1 - A", while a blank xx_magprod gives "Magaz. prod.: 1". The
            ' appended text keeps the untrimmed value.
            lbMagProd.Text = oApp.Tr(Me, 130380510747654233, "Magaz. prod.: ") & _
                             NTSCStr(dt.Rows(0).Item("ar_magprod")) & _
                             NTSCStr(IIf(NTSCStr(dt.Rows(0).Item("xx_magprod")).Trim = "", _
                                         "", _
                                         " - " & NTSCStr(dt.Rows(0).Item("xx_magprod"))))

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " NascondiDettaglioArticolo "
    Public Overridable Sub NascondiDettaglioArticolo()
        Try
            ' Only the article is reset, not lFasePrec. A differing strArtPrec is enough to make
            ' the next CompilaDatiAggiuntiviMateriaPrima call run its query.
            strArtPrec = ""
            lbMakeBuy.Visible = False
            lbMagProd.Visible = False
            lbArForn.Visible = False
            lbDatiDescr.Text = oApp.Tr(Me, 130380689941069465, "Selezionare un articolo per vedere il dettaglio.")

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " tlbCkdb"
    ''' <summary>
    ''' Each numbered button maps one to one onto a procedure code, with tlbCkdb100 through
    ''' tlbCkdb109 sending 100 through 109. The Boolean result of ControlliDB is discarded here.
    ''' </summary>
    Public Overridable Sub tlbCkdb100_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb100.ItemClick
        Try
            ControlliDB(100)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb101_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb101.ItemClick
        Try
            ControlliDB(101)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb102_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb102.ItemClick
        Try
            ControlliDB(102)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb103_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb103.ItemClick
        Try
            ControlliDB(103)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb104_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb104.ItemClick
        Try
            ControlliDB(104)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb105_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb105.ItemClick
        Try
            ControlliDB(105)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb106_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb106.ItemClick
        Try
            ControlliDB(106)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb107_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb107.ItemClick
        Try
            ControlliDB(107)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbCkdb108_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb108.ItemClick
        Try
            ControlliDB(108)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' This is the last handler in the series and sends code 109.
    ''' </summary>
    Public Overridable Sub tlbCkdb109_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCkdb109.ItemClick
        Try
            ControlliDB(109)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " ControlliDB"
    ''' <summary>
    ''' Returns True only after the check succeeds and notepad has been started. It returns False
    ''' when oCleDiba.ControlliDB reports failure, and also after any exception has been logged.
    ''' </summary>
    Public Overridable Function ControlliDB(ByVal lProcedura As Integer) As Boolean
        ' Starts empty and is filled by oCleDiba.ControlliDB through its second argument.
        Dim strFile As String = ""

        Try
            If Not oCleDiba.ControlliDB(lProcedura, strFile) Then
                Return False
            End If
            ' Whatever the check returns in strFile is passed to notepad as its argument.
            NTSProcessStart("notepad", strFile)

            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, _
                                                      Me, _
                                                      "", _
                                                      oApp.InfoError, _
                                                      oApp.ErrorLogFile, _
                                                      True)
        End Try
        ' Reached only through the Catch block, because the Try path returns on both of its
        ' branches.
        Return False
    End Function
#End Region

#Region " tlbSostituzioni"
    ''' <summary>
    ''' Saves the form first, so that the substitution form works on data that has already been
    ''' stored.
    ''' </summary>
    Public Overridable Sub tlbSostitCentri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSostitCentri.ItemClick
        Dim par As New CLE__CLDP
        Dim dr As DataRow
        Try
            Salva()
            ' With no current row in grvCicli, par keeps the defaults of a new CLE__CLDP and the
            ' child form opens without a preselected bill, phase, centre or operation.
            If grvCicli.NTSGetCurrentDataRow Is Nothing = False Then
                dr = grvCicli.NTSGetCurrentDataRow
                ' Takes the bill code and phase, and the centre and operation codes (converted
                ' with NTSCInt), from the selected cycle row.
                par.strPar1 = NTSCStr(dr.Item("dd_coddb"))
                par.dPar1 = NTSCInt(dr.Item("dd_fase"))
                par.dPar2 = NTSCInt(dr.Item("dd_codcent"))
                par.dPar3 = NTSCInt(dr.Item("dd_codlavo"))
                dr = Nothing
            End If
            oMenu.RunChild("SytaVan", _
                           "FRMDBSOCL", _
                           "", _
                           DittaCorrente, _
                           "", _
                           "BNDBSOCL", _
                           par, _
                           "", True, False)

            ' After RunChild returns, the form goes back to the root code and calls Riapri, so
            ' that any substitutions are shown. This refresh is skipped when pnDiba is hidden.
            If pnDiba.Visible Then
                oCleDiba.strDibaCoddb = oCleDiba.strCodiceRoot
                Riapri()
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Works like tlbSostitCentri_ItemClick, except that it always passes an empty CLE__CLDP, so
    ''' nothing from the current grid row is handed to FRMDBSOCO.
    ''' </summary>
    Public Overridable Sub tlbSostitComp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSostitComp.ItemClick
        Try
            Salva()
            oMenu.RunChild("SytaVan", _
                           "FRMDBSOCO", _
                           "", _
                           DittaCorrente, _
                           "", _
                           "BNDBSOCO", _
                           New CLE__CLDP, _
                           "", True, False)

            ' This uses the same reopen-from-root step as the centre substitution, and it too runs
            ' only when pnDiba is visible.
            If pnDiba.Visible Then
                oCleDiba.strDibaCoddb = oCleDiba.strCodiceRoot
                Riapri()
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
