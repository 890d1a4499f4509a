' Partial definition of a child form, derived from FRM__CHIL, covering its construction, disposal,
' module-value properties and control fields. The constructor first runs the base constructor,
' then sets fixed module values and empties the form's working state: three binding sources,
' cell-enter strings, a copy buffer and previous-row markers. Six shadowing read-only properties
' expose the module values, and Dispose frees the components container before handing off to the
' base class.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports SytaVan.CLN__STD

Partial Public Class FRMDBDIBA
    Inherits FRM__CHIL

#Region " Inizio Codice Generato "

    Public Sub New()
        ' The base constructor runs first, so base-form setup is complete before this form's own
        ' fields are assigned.
        MyBase.New()

        'Aggiunto per default
        Moduli_P = 064
        ' Visual Basic reads leading zeros in integer literals as decimal, so 064 above is 64 and
        ' each 000 is zero.
        ModuliExt_P = 000
        ModuliSup_P = 000
        ModuliSupExt_P = 000
        ModuliPtn_P = 000
        ModuliPtnExt_P = 000

        ' Each form instance gets its own three empty binding sources, created before any data is
        ' attached to them.
        dcDiba = New System.Windows.Forms.BindingSource()
        dcCicli = New System.Windows.Forms.BindingSource()
        dcMovdis = New System.Windows.Forms.BindingSource()
        ' No unit table is held until one is assigned elsewhere.
        dttUm = Nothing
        strCatena = ""
        bOnLoadingMovdis = False
        ' The four cell-enter strings start empty, so no earlier cell value carries over into a
        ' new form.
        strCellEnterXxtattrez = ""
        strCellEnterXxtesec = ""
        strCellEnterXxtattmo = ""
        strCellEnterXxtesecmo = ""
        ' The bounds are upper limits, so this allocates 101 rows (0 to 100) by CAMPI + 1 columns,
        ' with every element starting as Nothing.
        strCopy = New String(100, CAMPI) {}
        ' An empty article code and a phase of 0 mean there is no previous row yet.
        strArtPrec = ""
        lFasePrec = 0
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only when disposing is True, meaning Dispose was called
        ' from code rather than from finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed on both paths.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Standard Code"
    '-----------------------------------------------------------------------------------
    ' Dichiarazione delle costanti associate ai comandi generali. 
    '-----------------------------------------------------------------------------------

    Public Shadows ReadOnly Property Moduli() As Int32
        Get
            ' Shadows hides the base member with the same name, so a caller holding an FRM__CHIL
            ' reference gets the base member rather than this value.
            Return Moduli_P
        End Get
    End Property

    Public Shadows ReadOnly Property ModuliExt() As Int32
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public Shadows ReadOnly Property ModuliSup() As Int32
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public Shadows ReadOnly Property ModuliSupExt() As Int32
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public Shadows ReadOnly Property ModuliPtn() As Int32
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public Shadows ReadOnly Property ModuliPtnExt() As Int32
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

#End Region

    ''' <summary>
    ''' WithEvents lets the form's methods handle these controls' events through Handles clauses.
    ''' </summary>
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbCancella As NTSBarButtonItem
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbRecordNuovo As NTSBarButtonItem
    Public WithEvents tlbRecordSalva As NTSBarButtonItem
    Public WithEvents tlbRecordRipristina As NTSBarButtonItem
    Public WithEvents tlbRecordCancella As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents pnDiba As NTSPanel
    Public WithEvents pnLeft As NTSPanel
    Public WithEvents trDiba As NTSTreeView
    Public WithEvents pnFill As NTSPanel
    ''' <summary>
    ''' The grMovdis grid shows data through grvMovdis, and the md_ and xx_ fields are that view's
    ''' columns.
    ''' </summary>
    Public WithEvents grMovdis As NTSGrid
    Public WithEvents grvMovdis As NTSGridView
    Public WithEvents md_coddb As NTSGridColumn
    Public WithEvents md_riga As NTSGridColumn
    Public WithEvents md_codfigli As NTSGridColumn
    Public WithEvents xx_codfigli As NTSGridColumn
    Public WithEvents md_unmis As NTSGridColumn
    Public WithEvents md_quant As NTSGridColumn
    Public WithEvents md_ump As NTSGridColumn
    Public WithEvents md_quantump As NTSGridColumn
    Public WithEvents pnTop As NTSPanel
    Public WithEvents lbXx_Descr As NTSLabel
    Public WithEvents cmdFiltri As NTSButton
    Public WithEvents fmFiltri As NTSGroupBox
    Public WithEvents lbFilCodClienti As NTSLabel
    Public WithEvents lbFilDataValid As NTSLabel
    Public WithEvents lbFilCodArtPad As NTSLabel
    Public WithEvents md_sfrido As NTSGridColumn
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents pnLeftTop As NTSPanel
    Public WithEvents edDb_coddb As NTSTextBoxStr
    Public WithEvents lbDb_coddb As NTSLabel
    Public WithEvents pnLeftFill As NTSPanel
    Public WithEvents lbDescr As NTSLabel
    Public WithEvents lbDb_fascialiv As NTSLabel
    Public WithEvents edDb_fascialiv As NTSTextBoxNum
    Public WithEvents cmdNote As NTSButton
    Public WithEvents ckDb_fantasma As NTSCheckBox
    Public WithEvents ckDb_gruppo As NTSCheckBox
    Public WithEvents lbCommesLotto As NTSLabel
    ''' <summary>
    ''' The commessa, lotto, validity-date, parent-article and customer boxes are the inputs inside
    ''' the fmFiltri group box.
    ''' </summary>
    Public WithEvents edFilComm As NTSTextBoxNum
    Public WithEvents edFilLotto As NTSTextBoxNum
    Public WithEvents edFilDataValid As NTSTextBoxData
    Public WithEvents edFilCodArtPad As NTSTextBoxStr
    Public WithEvents edFilCodClienti As NTSTextBoxNum

End Class
