' Stand-in for the ERP's menu program (CLE__MENU and the program that starts a window): settings,
' company modules, code checks, and the launch of windows. The program's own windows open for
' real; other programs of the suite get a plain window naming the program and its parameters.
Imports System.Reflection

Public Class CLE__CLDP
  Public strParam As String = ""
  Public strPar1 As String = ""
  Public dPar1 As Decimal
  Public dPar2 As Decimal
  Public dPar3 As Decimal
End Class

' Controls shared between windows: none in the stand-in.
Public Class CLE__EVNT
End Class

Public Class CLE__MENU

  Public App As CLE__APP
  Public oCleComm As Object

  ' Reads the menu's settings: database connection, company, image folder.
  Public Sub New(ByVal strSettingsFile As String, Optional ByVal oApp As CLE__APP = Nothing)
    App = If(oApp, New CLE__APP)
    App.strSettingsFile = strSettingsFile
    Dim strDir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(strSettingsFile))
    App.strConnessione = App.GetSettingBus("MENU", "DB", ".", "Connessione", "", " ", "")
    App.Ditta = App.GetSettingBus("MENU", "DITTA", ".", "Codice", "", " ", "")
    App.ServerDir = AppDomain.CurrentDomain.BaseDirectory
    App.NetDir = App.ServerDir
    App.ChildImageDir = IO.Path.Combine(strDir, App.GetSettingBus("MENU", "DIR", ".", "Immagini", "images", " ", "images"))
    App.ErrorLogFile = IO.Path.Combine(strDir, "errori.log")
    PreparaImmagini()
  End Sub

  ' The images the windows load from ChildImageDir & "\name": blank placeholders made where
  ' missing, under that exact path.
  Private Sub PreparaImmagini()
    For Each strNome As String In App.GetSettingBus("MENU", "DIR", ".", "ElencoImmagini", "", " ", "").Split(";"c)
      Dim strFile As String = App.ChildImageDir & "\" & strNome.Trim()
      If strNome.Trim() = "" OrElse IO.File.Exists(strFile) Then Continue For
      Using bmp As New Bitmap(16, 16), g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.White)
        bmp.Save(strFile, If(strNome.EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Gif))
      End Using
    Next
  End Sub

  Public Function GetSettingBus(ByVal strSez1 As String, ByVal strSez2 As String, ByVal strSez3 As String, ByVal strKey As String, _
                                ByVal strDefault As String, ByVal strTipo As String, ByVal strDefault2 As String) As String
    Return App.GetSettingBus(strSez1, strSez2, strSez3, strKey, strDefault, strTipo, strDefault2)
  End Function

  Public Function SaveSettingBus(ByVal strSez1 As String, ByVal strSez2 As String, ByVal strSez3 As String, ByVal strKey As String, _
                                 ByVal strValue As String, ByVal strTipo As String, ByVal strInfo1 As String, _
                                 ByVal strInfo2 As String, ByVal strInfo3 As String) As Boolean
    Return App.SaveSettingBus(strSez1, strSez2, strSez3, strKey, strValue, strTipo, strInfo1, strInfo2, strInfo3)
  End Function

  ' Module bit masks of the company: a licence, so none is enabled unless a test sets them.
  Public nModuliDitta As Integer
  Public nModuliExtDitta As Integer

  Public Function ModuliDittaDitt(ByVal strDitta As String) As Integer
    Return nModuliDitta
  End Function

  Public Function ModuliExtDittaDitt(ByVal strDitta As String) As Integer
    Return nModuliExtDitta
  End Function

  ' The business objects run in this process: no remote server.
  Public Function Remoting(ByVal strBusName As String, ByRef strServer As String, ByRef strPort As String) As Boolean
    strServer = ""
    strPort = ""
    Return False
  End Function

  ' Looks the code up in the table and hands back its row; False when it is not there, but a
  ' numeric code 0 (none) passes with no row.
  Public Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, _
                              ByVal strTipo As String, Optional ByVal strDescr As String = "", _
                              Optional ByRef dtt As DataTable = Nothing, Optional ByVal strPar7 As String = "", _
                              Optional ByVal strPar8 As String = "", Optional ByVal strPar9 As String = "") As Boolean
    Dim strChiave As String = If(strTabella.ToUpper() = "ARTICO", "ar_codart", "tb_cod" & strTabella.ToLower().Substring(3))
    Dim oCodice As Object = If(strTipo = "N", CObj(NTSCInt(strCodice)), CObj(strCodice))
    dtt = App.ApriQuery("SELECT * FROM " & strTabella.ToLower() & " WHERE codditt = @p0 AND " & strChiave & " = @p1", strDitta, oCodice)
    Return dtt.Rows.Count > 0 OrElse (strTipo = "N" AndAlso NTSCInt(strCodice) = 0)
  End Function

  ' Opens a window: this program's own windows through Init and Show, others as a plain window
  ' that names the program and what it was handed.
  Public Function RunChild(ByVal strDll As String, ByVal strForm As String, ByVal strCaption As String, ByVal strDitta As String, _
                           ByVal strPar5 As String, ByVal strBus As String, ByVal oParam As CLE__CLDP, ByVal strParam As String, _
                           Optional ByVal bModale As Boolean = False, Optional ByVal bPar10 As Boolean = False) As Form
    Dim t As Type = Nothing
    If strDll = "SytaVan" Then
      t = Assembly.Load("SytaVan").GetType("SytaVan." & strForm, False, True)
    End If
    If t Is Nothing Then
      Dim strTesto As String = "Programma: " & strDll & " " & strForm & vbCrLf & "Ditta: " & strDitta & vbCrLf & _
                               "Parametri: " & strParam & If(oParam Is Nothing, "", vbCrLf & "strPar1: " & oParam.strPar1 & _
                               vbCrLf & "dPar1: " & oParam.dPar1 & vbCrLf & "dPar2: " & oParam.dPar2 & vbCrLf & "dPar3: " & oParam.dPar3)
      Return MostraTesto(strForm & " " & strCaption, strTesto, bModale)
    End If
    If oParam Is Nothing Then oParam = New CLE__CLDP
    If strParam <> "" Then oParam.strParam = strParam
    Dim frm As Form = DirectCast(Activator.CreateInstance(t), Form)
    If Not CBool(t.GetMethod("Init").Invoke(frm, New Object() {Me, oParam, strDitta, Nothing})) Then
      frm.Dispose()
      Return Nothing
    End If
    If bModale Then frm.ShowDialog() Else frm.Show()
    Return frm
  End Function

  ' A plain text window of the stand-in, closed by Escape; a modal one returns when it is closed.
  Public Shared Function MostraTesto(ByVal strTitolo As String, ByVal strTesto As String, Optional ByVal bModale As Boolean = False) As Form
    Dim frm As New Form With {.Text = strTitolo, .Width = 500, .Height = 350, .KeyPreview = True}
    AddHandler frm.KeyDown, Sub(s, e) If e.KeyCode = Keys.Escape Then frm.Close()
    frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .Text = strTesto})
    If bModale Then frm.ShowDialog() Else frm.Show()
    Return frm
  End Function

End Class

' The menu program: opens the bill-of-materials window as the menu would and ends when it closes
' (at once when the window closed itself on opening).
' Arguments: [settings file] [parameter of the window, e.g. "APRI;code"].
Public Module MENU
  Public Sub Main(ByVal args As String())
    Application.EnableVisualStyles()
    Dim strSettings As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BUSNET.ini"))
    Dim oMenu As New CLE__MENU(strSettings)
    Dim frm As Form = oMenu.RunChild("SytaVan", "FRMDBDIBA", "Distinta base", oMenu.App.Ditta, "", "BNDBDIBA", Nothing, If(args.Length > 1, args(1), ""))
    If frm IsNot Nothing AndAlso Not frm.IsDisposed Then Application.Run(frm)
  End Sub
End Module
