' Sets up every control of the FRMDBDIBA child form: toolbar glyphs and tooltips, the grvMovdis
' grid (md_ and xx_ columns), the grvCicli grid (dd_ and xx_ columns), the header editors and
' checkboxes, and the image list of the trDiba tree. InitControls first builds small
' code/description DataTables and loads the unit-of-measure table dttUm through oCleDiba, then
' hands them to the combo columns. Each other column gets a caption from oApp.Tr plus a format,
' length, range or lookup number. The whole setup sits between two InitControlsBeginEndInit calls
' and ends by running the InitControls script hook on the configured form. An exception in the
' outer block goes to GestError and skips every later step, including the script hook.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports SytaVan.CLN__STD

Partial Public Class FRMDBDIBA
    Inherits SytaVan.FRM__CHIL
    ''' <summary>
    ''' Order matters here. Each code table is filled before the combo column that receives it, the
    ''' images are added before the list is given to trDiba, and the script hook runs last so it
    ''' sees every column already set up.
    ''' </summary>
    Public Overridable Sub InitControls()
        ' False opens the init bracket. The closing call with True sits after the outer Try block,
        ' so it still runs when the Catch has handled an error, and the two calls stay paired.
        InitControlsBeginEndInit(Me, False)


        ' These five tables are local. Each holds the cod/val list for a single combo column and
        ' is passed only to that column further down.
        Dim dttProven As New DataTable
        Dim dttSpeTipoCompon As New DataTable
        Dim dttReltip As New DataTable
        Dim dttLavopera As New DataTable
        Dim dttCicfasi As New DataTable

        Try
            ' This inner Try swallows any error in assigning a glyph path, so a glyph problem
            ' never reaches GestError. The assignments stop at the first one that throws, so the
            ' buttons listed after it keep no glyph path.
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbDuplica.GlyphPath = oApp.ChildImageDir & "\duplica.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbRecordNuovo.GlyphPath = oApp.ChildImageDir & "\recnew.gif"
                tlbRecordSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbRecordInserisci.GlyphPath = oApp.ChildImageDir & "\recinsert.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbOle.GlyphPath = oApp.ChildImageDir & "\ole_1.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            ' Tooltips are set outside the glyph Try, so they are applied even when a glyph
            ' assignment failed.
            tlbMain.NTSSetToolTip()

            'Definisce del datatable per la combo provenienza della griglia dei componenti (md_)
            'e lo carica con gli elementi previsti
            dttProven.Columns.Add("cod", GetType(String))
            ' Both columns are strings. The combo is given the column names val and cod, so these
            ' names must match the arguments passed to md_proven below.
            dttProven.Columns.Add("val", GetType(String))
            ' These are the five sourcing codes for a component. A stored code outside M, T, C, F
            ' and U has no entry in this list.
            dttProven.Rows.Add("M", "Magazzino")
            dttProven.Rows.Add("T", "Terzista")
            dttProven.Rows.Add("C", "Cliente")
            dttProven.Rows.Add("F", "Fornitore")
            dttProven.Rows.Add("U", "Forn.da terzista")
            ' AcceptChanges marks the added rows as Unchanged, so the table holds no pending
            ' changes when it is bound. The same is done for every table built here.
            dttProven.AcceptChanges()

            'Definisce del datatable per la combo funzione della griglia dei componenti (md_)
            'e lo carica con gli elementi previsti
            dttSpeTipoCompon.Columns.Add("cod", GetType(String))
            dttSpeTipoCompon.Columns.Add("val", GetType(String))
            ' These are the three function codes offered by the md_interr combo.
            dttSpeTipoCompon.Rows.Add("N", "Normale")
            dttSpeTipoCompon.Rows.Add("S", "Interrompi albero")
            dttSpeTipoCompon.Rows.Add("F", "Legame fantasma")
            dttSpeTipoCompon.AcceptChanges()

            'Definisce del datatable per la combo tipo TC della griglia dei componenti (md_)
            'e lo carica con gli elementi previsti
            dttReltip.Columns.Add("cod", GetType(String))
            dttReltip.Columns.Add("val", GetType(String))
            ' The normal link type is stored as a single space, not an empty string. Any
            ' comparison against this code must use " ".
            dttReltip.Rows.Add(" ", "Normale")
            dttReltip.Rows.Add("B", "Eredita colore")
            dttReltip.Rows.Add("D", "Abbina colore")
            dttReltip.Rows.Add("F", "Eredita taglia e colore")
            dttReltip.Rows.Add("E", "Eredita taglia ed abbina colore")
            dttReltip.Rows.Add("C", "Abbina taglia ed eredita colore")
            dttReltip.Rows.Add("G", "Abbina taglia e colore")
            dttReltip.AcceptChanges()

            'Definisce del datatable per la combo tipo lavorazione della griglia delle fasi (dd_)
            'e lo carica con gli elementi previsti
            dttLavopera.Columns.Add("cod", GetType(String))
            dttLavopera.Columns.Add("val", GetType(String))
            ' These four processing-type codes feed the dd_terzista combo of the phase grid.
            dttLavopera.Rows.Add("N", "Lavorazione interna")
            dttLavopera.Rows.Add("S", "Lavorazione c/o terzista")
            dttLavopera.Rows.Add("E", "Lavorazione esterna a fasi")
            dttLavopera.Rows.Add("I", "Lavorazione interna a fasi")
            dttLavopera.AcceptChanges()

            'Definisce del datatable per la combo rel.succ della griglia delle fasi (dd_)
            'e lo carica con gli elementi previsti
            dttCicfasi.Columns.Add("cod", GetType(String))
            dttCicfasi.Columns.Add("val", GetType(String))
            ' Each two-letter code is made of the initials of its description: the first letter is
            ' the first word and the second letter the second word. For example, "II" stands for
            ' Inizio - Inizio.
            dttCicfasi.Rows.Add("FI", "Fine - Inizio")
            dttCicfasi.Rows.Add("II", "Inizio - Inizio")
            dttCicfasi.Rows.Add("IF", "Inizio - Fine")
            dttCicfasi.Rows.Add("FF", "Fine - Fine")
            dttCicfasi.AcceptChanges()

            'Carica DataTable Unita di Misura di magazzino
            dttUm = oCleDiba.CaricaUnitaMisura()
            ' If CaricaUnitaMisura returns Nothing, this call throws. The outer Catch then takes
            ' over and every later column setup is skipped.
            dttUm.AcceptChanges()


            With grvMovdis
                ' This gives the component grid its caption. The md_ and xx_ columns configured
                ' next belong to it.
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477378608705, "Materiali"))
            End With

            'INIZIALIZZAZIONI DELLA GRIGLIA DEI COMPONENTI 
            With md_coddb
                ' md_coddb uses an empty caption, and its length comes from CLN__STD.CodartMaxLen
                ' rather than a literal.
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477378765196, ""), CLN__STD.CodartMaxLen, False)
            End With

            With md_riga
                ' The row number allows 15 digits, a format with four decimals, and values from 0
                ' to 9999999999. dd_riga in the phase grid is set up the same way.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477378921687, "Riga"),
                                "#,##0.0000", 15, 0, 9999999999D)
            End With

            With md_codfigli
                ' The component article code is a table-lookup string column with lookup number 1.
                ' The same number is used by edFilCodArtPad.
                .NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128787477379078178, "Cod. Art. Compon."), 1, False)
            End With

            With xx_codfigli
                ' Every xx_ string column in this method is set up with 0 and True. These are the
                ' description companions of the code columns.
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477379234669, "Descr. Componente"), 0, True)
            End With

            With md_unmis
                ' The unit-of-measure combo passes tb_codumis for both column names, so the same
                ' field is used for both roles.
                .NTSSetParamCMB(oMenu, oApp.Tr(Me, 128787477379391160, "U.M."), dttUm,
                                "tb_codumis", "tb_codumis")
            End With

            With md_quant
                ' Quantity allows negative values, from -999999999 to 999999999, with five
                ' decimals. md_quantump below uses the same limits.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477379547651, "Quantità"),
                                "#,##0.00000", 9, -999999999, 999999999)
            End With

            With md_ump
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477379704142, "UMP"), 3, False)
            End With

            With md_quantump
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477379860633, "Qta UMP"),
                                "#,##0.00000", 9, -999999999, 999999999)
            End With

            With md_sfrido
                ' Scrap quantity has the same five-decimal format as quantity, but its range
                ' starts at 0, so negative scrap is out of range.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477380017124, "Sfrido qta"),
                                "#,##0.00000", 9, 0, 999999999)
            End With

            With md_perpz
                ' Per-piece uses 1 as the lower value, so zero is out of range for this column. It
                ' shows two decimals, unlike the quantity columns.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477380173615, "Per pz"),
                                "#,##0.00", 9, 1, 999999999)
            End With

            With md_formula
                ' The formula column takes up to 50 characters and is configured with True, like
                ' the description columns.
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477380330106, "Formula qta"),
                                        50, True)
            End With

            With md_proven
                ' This binds the sourcing table built above, passing val and then cod.
                .NTSSetParamCMB(oMenu, oApp.Tr(Me, 128787477380486597, "Proven."), dttProven, "val", "cod")
            End With

            With md_codmaga
                ' The warehouse code runs from -1 to 9999 with no decimals. Its ZOOMTABMAGA zoom
                ' is assigned near the end of the method.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477380643088, "Cod. Mag."),
                                        "0", 4, -1, 9999)
            End With
            With xx_codmaga
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477380799579, "Des. Magaz."), 0, True)
            End With

            With md_ultmaga
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477380956070, "Cod. Magaz. Ulteriore"),
                                        "0", 4, -1, 9999)
            End With
            With xx_ultmaga
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477381112561, "Des. Magaz. Ulteriore"), 0, True)
            End With

            With md_ritardo
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477381269052, "Ritardo"), "0", 9, -999999999, 999999999)
            End With
            With md_faseiniz
                ' The initial phase is tied to the parent code column md_coddb, while md_fasefigli
                ' is tied to the component code md_codfigli. Both pass lookup number 2, as dd_fase
                ' does.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477381425543, "Fase iniz."), 2)
                'Assegna associazione codice articolo con codice fase
                .ArtiPerFase = md_coddb
            End With


            'Definisce i filtri sul codice articolo figlio 
            'e sel codice articolo padre
            With md_filtart
                ' Both article filter columns take strings up to CodartMaxLen. The phase grid
                ' repeats this setup with dd_filtart and dd_filtart2.
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477381582034, "Solo art."), CLN__STD.CodartMaxLen, False)

            End With
            With md_filtart2
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477381738525, "Solo art.*"), CLN__STD.CodartMaxLen, False)
            End With

            With md_dtinval
                ' Validity start and end dates pass only False. md_ultagg is the only date column
                ' here given explicit bounds.
                .NTSSetParamDATA(oMenu, oApp.Tr(Me, 128787477381895016, "Data in.val."), False)
            End With

            With md_dtfival
                .NTSSetParamDATA(oMenu, oApp.Tr(Me, 128787477382051507, "Data fine val."), False)
            End With

            With md_coclie
                ' The client code uses lookup number 4, the same as dd_coclie in the phase grid.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477382207998, "C.Cliente"), 4)
            End With

            With xx_coclie
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477382364489, "Nome Cl."), 0, True)
            End With

            With md_commeca
                ' The job-order code uses lookup number 10. dd_commeca and the header editor
                ' edFilComm use the same number.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477382520980, "Commessa"), 10)
            End With

            With xx_commeca
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477382677471, "Desc. Commessa"), 0, True)
            End With


            With md_lottoin
                ' Lot start and end run from 0 to 999999999 with no decimals. This matches
                ' dd_lottoin, dd_lottofi and the header editor edFilLotto.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477382833962, "Lotto in."), "0", 9, 0, 999999999)
            End With

            With md_lottofi
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477382990453, "Lotto fin."), "0", 9, 0, 999999999)
            End With

            With md_perpian
                ' Both planning coefficients use two decimals and a range from 0 to 999999999.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477383146944, "Coeffic. di Pianificazione"),
                                        "#,##0.00", 9, 0, 999999999)
            End With

            With md_perpian2
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477383303435, "Coeff. di Pianificazione 2"),
                                        "#,##0.00", 9, 0, 999999999)
            End With

            With md_note
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477383459926, "Note"), 0, True)
            End With

            With md_tipofigl
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477383616417, "Tipo compon."),
                                        CLN__STD.CodartMaxLen, True)
            End With

            With md_sottopr
                ' This checkbox column stores the text values S and N rather than a Boolean. Every
                ' checkbox in this method uses the same pair.
                .NTSSetParamCHK(oMenu, oApp.Tr(Me, 128787477383772908, "Sottopr."), "S", "N")
            End With

            With md_interr
                ' The tree-interruption combo is bound to the three-row function table, passing
                ' val and then cod.
                .NTSSetParamCMB(oMenu, oApp.Tr(Me, 128787477383929399, "Interr.albero"), dttSpeTipoCompon,
                                "val", "cod")
            End With

            With md_misura1
                ' The three measure columns allow 11 digits, four decimals and a symmetric range
                ' of plus or minus 99999999999.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477384085890, "Misura 1"), "#,##0.0000", 11, -99999999999D, 99999999999D)
            End With

            With md_misura2
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477384242381, "Misura 2"), "#,##0.0000", 11, -99999999999D, 99999999999D)
            End With

            With md_misura3
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477384398872, "Misura 3"), "#,##0.0000", 11, -99999999999D, 99999999999D)
            End With

            With xx_desint
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477384555363, "Descr.interna"), 0, True)
            End With

            With md_fasefigli
                ' This pairs the component phase with the component article code. The
                ' initial-phase column is paired with the parent code instead.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477384711854, "Fase compon."), 2)
                'Assegna associazione codice articolo con codice fase
                .ArtiPerFase = md_codfigli
            End With
            With xx_fasefigli
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477384868345, "Descrizione fase componente"), 0, True)
            End With
            With xx_faseiniz
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477385024836, "Descrizione fase iniziale"), 0, True)
            End With

            'E' associata alla tabella delle funzioni tramite il codice della stessa
            With md_formqta
                ' Lookup number 352 is shared by ten columns: six in this grid (formqta, formmis1
                ' to 3, fvallegame, fistanza) and four in the phase grid (fvallegame, fdesnote,
                ' ftempatt, ftempese).
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477385337818, "Cod. Form./Funz. per coeff. consumo"), 352)
            End With

            With xx_formqta
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477385494309, "Descr. Form./Funz. per coeff. consumo"), 0, True)
            End With

            'E' associata alla tabella delle funzioni tramite il codice della stessa
            With md_formmis1
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477385650800, "Cod. Form./Funz. per misura 1"), 352)
            End With

            With xx_formmis1
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477385807291, "Descr. Form./Funz. per misura 1"), 0, True)
            End With

            'E' associata alla tabella delle funzioni tramite il codice della stessa
            With md_formmis2
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477385963782, "Cod. Form./Funz. per misura 2"), 352)
            End With

            With xx_formmis2
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477386120273, "Descr. Form./Funz. per misura 2"), 0, True)
            End With

            'E' associata alla tabella delle funzioni tramite il codice della stessa
            With md_formmis3
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477386276764, "Cod. Form./Funz. per misura 3"), 352)
            End With

            With xx_formmis3
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477386433255, "Descr. Form./Funz. per misura 3"), 0, True)
            End With

            'E' associata alla tabella delle funzioni tramite il codice della stessa
            With md_fvallegame
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477386589746, "Cod. Funz. prelievo compon."), 352)
            End With

            With xx_fvallegame
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477386746237, "Descr. Funz. prelievo compon."), 0, True)
            End With

            'E' associata alla tabella delle funzioni tramite il codice della stessa
            With md_fistanza
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477386902728, "Cod. Form./Funz. istanza oggetto"), 352)
            End With

            With xx_fistanza
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477387059219, "Descr. Form./Funz. istanza oggetto"), 0, True)
            End With

            With md_fllapcp3
                ' The four cp3 flag columns get an empty default caption and the S/N pair.
                .NTSSetParamCHK(oMenu, oApp.Tr(Me, 128787477387215710, ""), "S", "N")
            End With

            With md_flconvccp3
                .NTSSetParamCHK(oMenu, oApp.Tr(Me, 128787477387372201, ""), "S", "N")
            End With

            With md_flqtavcp3
                .NTSSetParamCHK(oMenu, oApp.Tr(Me, 128787477387528692, ""), "S", "N")
            End With

            With md_flqtaccp3
                .NTSSetParamCHK(oMenu, oApp.Tr(Me, 128787477387685183, ""), "S", "N")
            End With

            With xx_codalt
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477387841674, "Cod. altern."), 0, True)
            End With

            'Definisce il campo Tipo Legame
            With md_tctipo
                ' The link-type combo is bound to dttReltip, whose first code is the single space.
                .NTSSetParamCMB(oMenu, oApp.Tr(Me, 128787477387998165, "Tipo legame T/C"),
                                dttReltip, "val", "cod")
            End With

            With md_tctaglia
                ' This combo binds the table held in oCleDiba.dttTc as it is at this point, and
                ' passes tb_destagl for both column names.
                .NTSSetParamCMB(oMenu, oApp.Tr(Me, 128787477379391161, "Taglia padre"),
                                oCleDiba.dttTc, "tb_destagl", "tb_destagl")
            End With
            With md_tcindtagl
                ' The size index and the two size-scale columns all run from 0 to 9999 as whole
                ' numbers.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477388311147, "Indice taglia padre"), "0", 4, 0, 9999)
            End With
            With md_tccodtap
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477388467638, "Scala taglie padre"), "0", 4, 0, 9999)
            End With
            With md_tccodtaf
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477388624129, "Scala taglie figlio"), "0", 4, 0, 9999)
            End With
            With md_ultagg
                ' The last-update date is the only date column given a lower and upper limit. Both
                ' limits are built with IntSetDate and CDate from fixed strings.
                .NTSSetParamDATA(oMenu, oApp.Tr(Me, 128787477388780620, "Data ult. agg."),
                    False, "X", CDate(IntSetDate("01/01/1900")), CDate(IntSetDate("31/12/2099")))
            End With
            With md_opnome
                ' The name of the operator who last updated the row is limited to 20 characters.
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477388937111, "Operatore ult. agg."), 20, False)
            End With
            With md_aggcp2
                ' The row-update checkbox uses S/N. dd_aggcp2 is set up identically in the phase
                ' grid.
                .NTSSetParamCHK(oMenu, oApp.Tr(Me, 129648144553618598, "Agg. riga"), "S", "N")
            End With
            'INIZIALIZZAZIONI DELLA GRIGLIA DELLE FASI (dd_)**************************************

            With grvCicli
                ' This is the caption of the phase grid. The dd_ and xx_ columns that follow
                ' belong to it.
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477389250093, "Fasi di lavorazione"))
            End With

            With dd_coddb
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477389406584, ""), CLN__STD.CodartMaxLen, False)
            End With

            With dd_riga
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477389563075, "Riga"),
                                "#,##0.0000", 15, 0, 9999999999D)
            End With

            ' Assegna associazione codice articolo con codice fase
            With dd_fase
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477389719566, "Fase"), 2)
                ' The phase column of this grid is tied to its own code column dd_coddb.
                .ArtiPerFase = dd_coddb
            End With

            With dd_codlavo
                ' The processing code uses lookup number 190.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477389876057, "Lav."), 190)
            End With

            With xx_codlavo
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477390032548, "Descr.Lavor."), 0, True)
            End With

            With dd_terzista
                ' The processing-type combo uses the four-row dttLavopera table built above.
                .NTSSetParamCMB(oMenu, oApp.Tr(Me, 128787477390189039, "Terzista"),
                                dttLavopera, "val", "cod")
            End With

            With dd_codterz
                ' The subcontractor code uses lookup number 5.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477390345530, "Cod.Terz."), 5)
            End With

            With xx_codterz
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477390502021, "Nome Terz."), 0, True)
            End With

            With dd_costopz
                ' The cost format comes from TrovaFmtPrz(0) at runtime instead of a literal, so it
                ' follows whatever price format that call returns.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477390658512, "Costo pz"),
                                TrovaFmtPrz(0), 9, 0, 999999999999D)
            End With

            With dd_codcent
                ' The work-centre code uses lookup number 98.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477390815003, "Centro lav."), 98)
            End With

            With xx_codcent
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477390971494, "Descr.Centro"), 0, True)
            End With

            With xx_ttrans
                ' The xx_ time columns pass only a format and a length, with no range pair. The
                ' dd_temp columns further down are set up the same way.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477391127985, "T.Trans."), "#,##0.0000", 15)
            End With

            With xx_tattrez
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477391284476, "T.Attrez."), "#,#00.0000", 15)
            End With

            With xx_tesec
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477391440967, "T.Esec."), "#,#00.0000", 15)
            End With

            With xx_tattmo
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477391597458, "T.Att.M.o."), "#,#00.0000", 15)
            End With

            With xx_tesecmo
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477391753949, "T.Esec.M.o."), "#,#00.0000", 15)
            End With

            With dd_relazsuc
                ' The successor-relation combo uses the four two-letter codes of dttCicfasi.
                .NTSSetParamCMB(oMenu, oApp.Tr(Me, 128787477391910440, "Rel.Succ"),
                                dttCicfasi, "val", "cod")
            End With

            With dd_filtart
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477392066931, "Solo Art."), CLN__STD.CodartMaxLen, False)
            End With

            With dd_filtart2
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477392223422, "Solo Art. *"), CLN__STD.CodartMaxLen, False)
            End With

            With dd_dtinval
                .NTSSetParamDATA(oMenu, oApp.Tr(Me, 128787477392379913, "Data in.val"), False)
            End With

            With dd_dtfival
                .NTSSetParamDATA(oMenu, oApp.Tr(Me, 128787477392536404, "Data fin.Val."), False)
            End With

            With dd_coclie
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477392692895, "Cliente"), 4)
            End With

            With xx_ddcoclie
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477392849386, "Nome Cliente"), 0, True)
            End With

            With dd_commeca
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477393005877, "Commessa"), 10)
            End With

            With xx_ddcommeca
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787505613996040, "Desc. Commessa"), 0, True)
            End With

            With dd_lottoin
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477393318859, "Lotto in."), "0", 9, 0, 999999999)
            End With

            With dd_lottofi
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477393475350, "Lotto fin."), "0", 9, 0, 999999999)
            End With

            With dd_disegno
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477393631841, "Disegno/Programma"), 30, True)
            End With

            With dd_note
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477393788332, "Note"), 0, True)
            End With

            With dd_indfraz
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477393944823, "Ind. Fraz."),
                                "#,##0.00", 9, 0, 999999999)
            End With

            With dd_indsovr
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477394101314, "Ind. Sovrapp."),
                                "#,##0.00", 9, 0, 999999999)
            End With

            With dd_livrecu
                ' The recovery level allows 5 digits but a range from 0 to 32000.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477394257805, "Liv.Recup."),
                                "0", 5, 0, 32000)
            End With

            With dd_codrepa
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477394414296, ""), "0", 4, 0, 9999)
            End With

            With dd_temptra
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477394570787, "dd_temptra"),
                            "#,##0.0000", 15)
            End With

            With dd_tempatt
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477394727278, "dd_tempatt"), "#,##0.0000", 15)
            End With

            With dd_tempese
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477394883769, "dd_tempese"), "#,##0.0000", 15)
            End With

            With dd_tempattmo
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477395040260, "dd_tempattmo"), "#,##0.0000", 15)
            End With

            With dd_tempesemo
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477395196751, "dd_tempesemo"),
                                "#,##0.0000", 15)
            End With

            With dd_perqta
                ' Per-quantity uses 1 as the lower value and allows 12 digits with two decimals.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477395353242, "Per qtà"),
                                                   "#,##0.00", 12, 1, 999999999999D)
            End With

            With xx_tattrezmin
                ' The two minute columns use the "00.00" format, with two fixed integer digits.
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477395509733, "T.Attrez. in Min."),
                                "00.00", 9, 0, 999999999999D)
            End With

            With xx_tesecmin
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 128787477395666224, "T.Esec. in Min."),
                                "00.00", 9, 0, 999999999999D)
            End With

            With xx_fase
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477395822715, "Descrizione fase"), 0, True)
            End With

            With dd_magcent
                ' Both phase warehouse columns use lookup number 200, while the component grid
                ' uses the ZOOMTABMAGA zoom for its warehouse codes.
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477395979206, "Cod.mag."), 200)
            End With

            With xx_magcent
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477396135697, "Descrizione magazzino"), 0, True)
            End With

            With dd_magtran
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477396292188, "Cod.mag.ult."), 200)
            End With

            With xx_magtran
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477396448679, "Descrizione magazzino ulteriore"), 0, True)
            End With

            With dd_fvallegame
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477396761661, "Cod. Funz. prelievo fase"), 352)
            End With

            With xx_ddfvallegame
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477396918152, "Descr. Funz. prelievo fase"), 0, True)
            End With

            With dd_fdesnote
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477397074643, "Cod. Form./Funz. determ. note"), 352)
            End With

            With xx_fdesnote
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477397231134, "Descr. Form./Funz. determ. note"), 0, True)
            End With

            With dd_ftempatt
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477397387625, "Cod. Form./Funz. tempo attr."), 352)
            End With

            With xx_ftempatt
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477397544116, "Descr. Form./Funz. tempo attr."), 0, True)
            End With

            With dd_ftempese
                .NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128787477397700607, "Cod. Form./Funz. tempo esec."), 352)
            End With

            With xx_ftempese
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 128787477397857098, "Descr. Form./Funz. tempo esec."), 0, True)
            End With

            'INIZIALIZZAZIONI DELL'AREA MASTER DELL'ANAGRAFICA PADRE(md_)
            With md_coddb
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 129181208354882140, "Codice distinta base"), CLN__STD.CodartMaxLen, False)
            End With

            With md_fllapcp3
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 129181208355409450, "md_fllapcp3"), 1, False)

            End With

            With md_flconvccp3
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 129181208355419215, "md_flconvccp3"), 1, False)
            End With

            With md_flqtavcp3
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 129181208355428980, "md_flqtavcp3"), 1, False)

            End With

            With md_flqtaccp3
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 129181208355438745, "md_flqtaccp3"), 1, False)
            End With

            'INIZIALIZZAZIONI DELLA GRIGLIA DEI CICLI DI LAVORAZIONE (CP2) (dd_)***********************

            With dd_coddb
                .NTSSetParamSTR(oMenu, oApp.Tr(Me, 129181208355624280, "dd_coddb"), CLN__STD.CodartMaxLen, False)
            End With

            With dd_codrepa
                .NTSSetParamNUM(oMenu, oApp.Tr(Me, 129181208355936760, "Codice reparto"), "0", 4, 0, 9999)
            End With

            With dd_aggcp2
                .NTSSetParamCHK(oMenu, oApp.Tr(Me, 129648144909385485, "Agg. riga"), "S", "N")
            End With

            With ckDb_fantasma
                ' The header checkbox uses the same S/N pair as the grid checkbox columns.
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477402395337, "Fantasma"), "S", "N")
            End With

            With edFilComm
                ' The header job-order filter uses lookup number 10, the same as both grids'
                ' job-order columns.
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128787477402708319, "Commessa"), 10)
            End With

            With edFilLotto
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477402864810, "Lotto"), "0", 9, 0, 999999999)
            End With

            With edFilDataValid
                ' The validity-date filter is configured with True, where the grid date columns
                ' pass False.
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477403021301, "Data Validità"), True)
            End With

            With edFilCodArtPad
                ' The parent-article filter uses lookup number 1 with True.
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128787477403177792, "Cod. Art. Pad"), 1, True)
            End With

            With edFilCodClienti
                ' The client filter passes lookup number 3, while the grid client columns pass 4.
                .NTSSetParamTabe(oMenu, oApp.Tr(Me, 128787477403334283, "Cod. Cliente"), 3)
            End With

            With ckDb_gruppo
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477403803756, "Gruppo"), "S", "N")
            End With

            With edDb_fascialiv
                ' The level band is a three-digit whole number from 0 to 999.
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477404116738, "Fascia Livello:"), "0", 3, 0, 999)
            End With

            With edDb_coddb
                ' The base code editor's length follows CodartMaxLen, like every article code
                ' column in this method.
                .NTSSetParam(oMenu, oApp.Tr(Me, 128787477404586211, "Cod. Dist.Base:"), CLN__STD.CodartMaxLen)
            End With

            ' Each header filter editor is given an empty zoom name.
            With edFilCodArtPad : .NTSSetParamZoom("") : End With
            With edFilDataValid : .NTSSetParamZoom("") : End With
            With edFilCodClienti : .NTSSetParamZoom("") : End With
            With edFilCodClienti : .NTSSetParamZoom("") : End With
            With edFilComm : .NTSSetParamZoom("") : End With
            With edFilLotto : .NTSSetParamZoom("") : End With

            With md_codmaga
                ' Both component warehouse columns share the ZOOMTABMAGA zoom.
                .NTSSetParamZoom("ZOOMTABMAGA")
            End With
            With md_ultmaga
                .NTSSetParamZoom("ZOOMTABMAGA")
            End With

            ' Image.FromFile throws if an image file is missing. That exception skips the rest of
            ' the setup and the script hook. The four keys are the names the tree can use to pick
            ' an icon.
            ImageList1.Images.Add("prima", Image.FromFile(oApp.ChildImageDir & "\materia_prima.gif"))
            ImageList1.Images.Add("semi", Image.FromFile(oApp.ChildImageDir & "\semi_closed.gif"))
            ImageList1.Images.Add("semi-ap", Image.FromFile(oApp.ChildImageDir & "\semi_open.gif"))
            ImageList1.Images.Add("lavo", Image.FromFile(oApp.ChildImageDir & "\chiaveinglese.png"))

            ' The list is attached only after all four images have been added.
            trDiba.ImageList = ImageList1

            With edDb_fascialivFoglia
                ' The leaf level-band editor gets an empty zoom name, like the header filters.
                .NTSSetParamZoom("")
            End With

            ' The script hook runs last inside the Try, so it sees all columns configured. It is
            ' not reached when an earlier step throws.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Every failure in the outer block ends here and is passed to GestError together with
            ' the form and the oApp error settings.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' This closes the bracket opened at the start. It runs on both the normal path and after
        ' the Catch.
        InitControlsBeginEndInit(Me, True)
    End Sub

End Class
