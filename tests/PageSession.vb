Imports Npgsql

''' <summary>
''' One browser's visit to the page on the started site: the full GET, then the async postbacks of
''' UpdatePanel1 as ScriptManager's client sends them, carrying the view state along.
''' </summary>
Public Class PageSession
    Public Const PageUrl As String = "http://127.0.0.1:8080/IP/IPDischargeList.aspx"
    Public Const ConnectionString As String = "Host=127.0.0.1;Port=5432;Database=hospital;Username=hospital;Password=hospital"
    ''' <summary>
    ''' One client for the whole visit keeps its default cookie store, so any session cookie from
    ''' Open is sent with each postback.
    ''' </summary>
    Private ReadOnly _client As New HttpClient()
    ''' <summary>
    ''' Form field names mapped to the values the next postback sends. Open fills it, each postback
    ''' refreshes its hidden fields, and Search overwrites the three boxes.
    ''' </summary>
    Public ReadOnly Fields As New Dictionary(Of String, String)

    Public Function Open(Optional ByVal sQuery As String = "?Module=IP") As String
        Dim sHtml As String = _client.GetStringAsync(PageUrl & sQuery).Result
        ' Only inputs whose name comes before their value are taken. Buttons are skipped, since
        ' posting a button's name would also fire its click.
        For Each m As Match In Regex.Matches(sHtml, "<input (?![^>]*type=""button"")[^>]*?name=""([^""]+)""[^>]*?value=""([^""]*)""")
            Fields(m.Groups(1).Value) = Net.WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return sHtml
    End Function

    ''' <summary>Posts back as the control sTarget and returns the response's panels and scripts.</summary>
    Public Function PostBack(ByVal sTarget As String, Optional ByVal sArgument As String = "") As String
        ' A copy is posted so that the event fields set below never stay in Fields for later
        ' posts.
        Dim form As New Dictionary(Of String, String)(Fields)
        ' The value names the panel and the control that fired, in the form "panel|control".
        form("ScriptManger1") = "UpdatePanel1|" & sTarget
        form("__EVENTTARGET") = sTarget
        form("__EVENTARGUMENT") = sArgument
        form("__ASYNCPOST") = "true"
        Dim request As New HttpRequestMessage(HttpMethod.Post, PageUrl & "?Module=IP") With {.Content = New FormUrlEncodedContent(form)}
        ' With this header the server answers with the partial-update delta instead of the full
        ' page.
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Dim sDelta As String = _client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
        ' The delta is a run of length|type|id|content| records; hidden fields carry the view state.
        Dim i As Integer = 0
        While i < sDelta.Length
            Dim parts() As String = sDelta.Substring(i).Split(New Char() {"|"c}, 4)
            ' Content is cut by its stated length rather than split, because it may itself contain
            ' pipes.
            Dim sContent As String = parts(3).Substring(0, CInt(parts(0)))
            If parts(1) = "hiddenField" Then Fields(parts(2)) = sContent
            ' This advances past the whole record. For "5|hiddenField|__VIEWSTATE|abcde|" it adds
            ' 1+11+11+3+5+1=32, which is the record's full length.
            i += parts(0).Length + parts(1).Length + parts(2).Length + 3 + sContent.Length + 1
        End While
        Return sDelta
    End Function

    Public Function Search(ByVal sPatientNo As String, ByVal sPatName As String, ByVal sBillDate As String) As String
        Fields("txtPatientNo") = sPatientNo
        Fields("txtPatName") = sPatName
        Fields("txtBillDate") = sBillDate
        Return PostBack("btnSearch")
    End Function

    ''' <summary>Adds a patient, an admission and a discharge bill; returns the bill's Dmc_Slno.</summary>
    Public Shared Function AddBill(ByVal sPatientNo As String, ByVal sName As String, ByVal sMobile As String, ByVal dtBillDate As DateTime) As Integer
        Using con As New NpgsqlConnection(ConnectionString)
            con.Open()
            ' A single command inserts the patient, an admission numbered "IP" plus the patient
            ' number, and a bill on that admission. The inserts use positional VALUES, so they
            ' depend on the tables' column order.
            Using cmd As New NpgsqlCommand("INSERT INTO patient VALUES (@No, @Name, 'Female', 'Kochi', @Mobile); " &
                    "INSERT INTO ip_admission VALUES ('IP' || @No, @No, 'Dr. Test', 'W1'); " &
                    "INSERT INTO discharge_bill (ip_no, bill_date) VALUES ('IP' || @No, @Date) RETURNING dmc_slno", con)
                cmd.Parameters.AddWithValue("No", sPatientNo)
                cmd.Parameters.AddWithValue("Name", sName)
                ' CObj makes If yield Object, so a missing mobile is sent as DBNull.
                cmd.Parameters.AddWithValue("Mobile", If(CObj(sMobile), DBNull.Value))
                cmd.Parameters.AddWithValue("Date", dtBillDate)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Public Shared Function SmsCount(ByVal iDmcSlno As Integer) As Integer
        Using con As New NpgsqlConnection(ConnectionString)
            con.Open()
            Using cmd As New NpgsqlCommand("SELECT smscount FROM discharge_bill WHERE dmc_slno = @DmcSlno", con)
                cmd.Parameters.AddWithValue("DmcSlno", iDmcSlno)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function
End Class
