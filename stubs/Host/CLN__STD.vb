' Stand-in for the ERP host framework's standard functions (CLN__STD): conversions, error handling,
' creation of the business entities by name.
Imports System.IO
Imports System.Reflection

Public Module CLN__STD

  Public CodartMaxLen As Integer = 20

  Public Function NTSCStr(ByVal o As Object) As String
    If o Is Nothing OrElse IsDBNull(o) Then Return ""
    Return o.ToString()
  End Function

  Public Function NTSCInt(ByVal o As Object) As Integer
    Return CInt(Math.Truncate(NTSCDec(o)))
  End Function

  Public Function NTSCDec(ByVal o As Object) As Decimal
    If o Is Nothing OrElse IsDBNull(o) Then Return 0
    If TypeOf o Is Boolean Then Return If(CBool(o), 1, 0)
    Dim d As Decimal
    If Decimal.TryParse(o.ToString().Trim(), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then Return d
    Return 0
  End Function

  Public Const NTSWinCrLf As String = vbCrLf

  ' A date written day/month/year, in the form of the current culture.
  Public Function IntSetDate(ByVal strData As String) As String
    Return Date.ParseExact(strData, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture).ToShortDateString()
  End Function

  ' Writes the error to the log file, shows it when asked, and returns its text.
  Public Function GestError(ByVal ex As Exception, ByVal oSender As Object, Optional ByVal strMsg As String = "", _
                            Optional ByVal strInfoError As String = "", Optional ByVal strLogFile As String = "", _
                            Optional ByVal bShow As Boolean = True) As String
    Dim strErr As String = ex.Message
    If strMsg <> "" Then strErr = strMsg & vbCrLf & strErr
    Try
      If strLogFile <> "" Then
        File.AppendAllText(strLogFile, Now.ToString("s") & " " & If(oSender Is Nothing, "", oSender.GetType().Name) & _
                           " " & strInfoError & vbCrLf & ex.ToString() & vbCrLf)
      End If
    Catch
    End Try
    If bShow Then
      If CLE__APP.Corrente IsNot Nothing Then
        CLE__APP.Corrente.MsgBoxErr(strErr)
      Else
        MessageBox.Show(strErr, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    End If
    Return strErr
  End Function

  ' Creates the business entity of a program: class CLE<name> of assembly strBusName
  ' (BNDBDIBA/BEDBDIBA -> BNDBDIBA.CLEDBDIBA), looked for in the server and net folders.
  Public Function NTSIstanziaDll(ByVal strServerDir As String, ByVal strNetDir As String, ByVal strBusName As String, _
                                 ByVal strEntName As String, ByRef oEntity As Object, ByRef strErr As String, _
                                 ByVal bRemoting As Boolean, ByVal strServer As String, ByVal strPort As String) As Boolean
    Try
      Dim asm As Assembly = Nothing
      For Each strDir As String In New String() {strServerDir, strNetDir, AppDomain.CurrentDomain.BaseDirectory}
        If strDir <> "" AndAlso File.Exists(Path.Combine(strDir, strBusName & ".dll")) Then
          asm = Assembly.LoadFrom(Path.Combine(strDir, strBusName & ".dll"))
          Exit For
        End If
      Next
      If asm Is Nothing Then asm = Assembly.Load(strBusName)
      Dim t As Type = asm.GetType(strBusName & ".CLE" & Mid(strEntName, 3), True, True)
      oEntity = Activator.CreateInstance(t)
      Return True
    Catch ex As Exception
      strErr = ex.Message
      Return False
    End Try
  End Function

End Module

Public Class NTSException
  Inherits Exception
  Public Sub New(ByVal strMsg As String)
    MyBase.New(strMsg)
  End Sub
End Class

Public Class NTSEventArgs
  Inherits EventArgs
  Public TipoEvento As String = ""
  Public Message As String = ""
  Public Sub New(ByVal strTipo As String, ByVal strMsg As String)
    TipoEvento = strTipo
    Message = strMsg
  End Sub
End Class

' Base of the business entities: carries the application object and raises RemoteEvent
' towards the form that drives it.
Public Class CLE__BASN
  Public oApp As CLE__APP
  Public Event RemoteEvent(ByVal sender As Object, ByRef e As NTSEventArgs)

  Public Overridable Function Init(ByRef App As CLE__APP, ByRef Script As Object, ByRef CleComm As Object, _
                                   ByVal strParam As String, ByVal Remoting As Boolean, _
                                   ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    oApp = App
    Return True
  End Function

  Public Overridable Function ThrowRemoteEvent(ByVal e As NTSEventArgs) As Boolean
    RaiseEvent RemoteEvent(Me, e)
    Return True
  End Function
End Class

