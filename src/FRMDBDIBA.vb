' Declares the state of a form class that inherits FRM__CHIL: DataSet and BindingSource pairs, a
' DataTable, TreeNode references, copy/paste buffers and flags, with no logic in this part. Most
' fields are Public, so other code reads and writes them directly.
Imports System
Imports System.Data


Partial Public Class FRMDBDIBA
    Inherits SytaVan.FRM__CHIL
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Dim makes these six integers private to the class, unlike the Public fields below.
    ''' </summary>
    Dim Moduli_P As Integer
        Dim ModuliExt_P As Integer
        Dim ModuliSup_P As Integer
        Dim ModuliSupExt_P As Integer
        Dim ModuliPtn_P As Integer
        Dim ModuliPtnExt_P As Integer


    Public dsDiba As DataSet
    Public oCleDiba As CLEDBDIBA
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Each BindingSource sits next to a DataSet of matching name, but no binding between them is
    ''' made here.
    ''' </summary>
    Public dcDiba As BindingSource
    Public dsCicli As DataSet
    Public dcCicli As BindingSource
    Public dsMovdis As DataSet
    Public dcMovdis As BindingSource
    Public dttUm As System.Data.DataTable

    Public nodReg As TreeNode

        ' Variabili per gestione albero
        Public bLoadTree As Boolean
        Public strChild As String

        'variabili x la copy / paste
        Public strCopyKey As String
    Public nLivDa As Integer
    Public dsCopia As DataSet
    Public strCopyNomOp As String
    Public strCopyCodAz As String
    Public strCopyTipDoc As String

    Public nTotRiga As Integer

        Public strCatena As String
        Public bOnLoadingMovdis As Boolean

    'Variabili per gestione passaggio dal campo "Attrezzaggio" nella griglia movimenti a quella 
    'dei cicli. La variabile indica la colonna sorgente.
    Public strCellEnterXxtattrez As String
    Public strCellEnterXxtesec As String
        Public strCellEnterXxtattmo As String
        Public strCellEnterXxtesecmo As String

        Private Const CAMPI As Integer = 4
        ''' <summary>
        ''' Declared without bounds, so strCopy is Nothing until ReDim sizes it, and indexing it
        ''' before then throws.
        ''' </summary>
        Public strCopy(,) As String

        Public dsCopiaCancRighe As DataSet

        ''' <summary>
        ''' These TreeNode fields stay Nothing until assigned.
        ''' </summary>
        Public SelNode As TreeNode
    Public NodeApp As TreeNode
    Public ExpNode As TreeNode
        Public PrecSelNode As TreeNode

        Public strCodPadre As String
    Public dRigaFiglio As Decimal

        Public bAbbinamentiTaglie As Boolean
    Public bAbbinamentiColori As Boolean
    Public nScalaTagliaPadre As Integer
    Public nScalaTagliaFiglio As Integer


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region


        Public strArtPrec As String
    Public lFasePrec As Integer
End Class
