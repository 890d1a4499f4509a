' Stand-in for the ERP host's application object (CLE__APP): company, folders, messages,
' translation, and the database connection of this machine read from the menu's settings.
Public Class CLE__APP

  Public Shared Corrente As CLE__APP

  Public Ditta As String = ""
  Public ServerDir As String = ""
  Public NetDir As String = ""
  Public ChildImageDir As String = ""
  Public InfoError As String = ""
  Public ErrorLogFile As String = ""
  Public BigCharResizeFactor As Double = 1
  Public NDecPrzUn As Integer = 2
  Public NDecPrzUnVal As Integer = 2
  ' Connection string of the company database (Npgsql), read from the settings.
  Public strConnessione As String = ""

  ' Settings file of the menu (lines "section1\section2\section3\key=value"; a later line wins).
  Public strSettingsFile As String = ""

  Public Sub New()
    Corrente = Me
  End Sub

  Public Overridable Function GetSettingBus(ByVal strSez1 As String, ByVal strSez2 As String, ByVal strSez3 As String, _
                                            ByVal strKey As String, ByVal strDefault As String, ByVal strTipo As String, _
                                            ByVal strDefault2 As String) As String
    Dim strPref As String = strSez1 & "\" & strSez2 & "\" & strSez3 & "\" & strKey & "="
    If strSettingsFile <> "" AndAlso IO.File.Exists(strSettingsFile) Then
      For Each strLine As String In IO.File.ReadAllLines(strSettingsFile).Reverse()
        If strLine.StartsWith(strPref, StringComparison.OrdinalIgnoreCase) Then Return strLine.Substring(strPref.Length)
      Next
    End If
    Return strDefault
  End Function

  Public Overridable Function SaveSettingBus(ByVal strSez1 As String, ByVal strSez2 As String, ByVal strSez3 As String, _
                                             ByVal strKey As String, ByVal strValue As String, ByVal strTipo As String, _
                                             ByVal strInfo1 As String, ByVal strInfo2 As String, ByVal strInfo3 As String) As Boolean
    Dim strPref As String = strSez1 & "\" & strSez2 & "\" & strSez3 & "\" & strKey & "="
    Dim lines As New List(Of String)
    If IO.File.Exists(strSettingsFile) Then lines.AddRange(IO.File.ReadAllLines(strSettingsFile))
    lines.RemoveAll(Function(l) l.StartsWith(strPref, StringComparison.OrdinalIgnoreCase))
    lines.Add(strPref & strValue)
    IO.File.WriteAllLines(strSettingsFile, lines)
    Return True
  End Function

  ' Rows of a query on the company database; the values go in as parameters @p0, @p1, ...
  Public Overridable Function ApriQuery(ByVal strSql As String, ByVal ParamArray oValori() As Object) As DataTable
    Dim dtt As New DataTable
    Using conn As New Npgsql.NpgsqlConnection(strConnessione)
      conn.Open()
      Using cmd As New Npgsql.NpgsqlCommand(strSql, conn)
        For i As Integer = 0 To oValori.Length - 1
          cmd.Parameters.AddWithValue("p" & i, oValori(i))
        Next
        Using da As New Npgsql.NpgsqlDataAdapter(cmd)
          da.Fill(dtt)
        End Using
      End Using
    End Using
    Return dtt
  End Function

  ' Translation: the program's own text, with the |x| markers dropped.
  Public Overridable Function Tr(ByVal oForm As Object, ByVal lId As Long, ByVal strText As String) As String
    Return NTSCStr(strText).Replace("|", "")
  End Function

  Public Overridable Sub MsgBoxErr(ByVal strMsg As String)
    MessageBox.Show(strMsg, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
  End Sub

  Public Overridable Sub MsgBoxInfo(ByVal strMsg As String)
    MessageBox.Show(strMsg, "Informazione", MessageBoxButtons.OK, MessageBoxIcon.Information)
  End Sub

  Public Overridable Function MsgBoxInfoYesNo_DefYes(ByVal strMsg As String) As DialogResult
    Return MessageBox.Show(strMsg, "Domanda", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
  End Function

End Class
