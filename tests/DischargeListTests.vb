Imports System.Globalization
Imports Cylaza.Mediware

''' <summary>
''' The page's jobs over HTTP against the site that run.sh started, each test with its own rows on
''' its own bill date; then the rules beneath them.
''' </summary>
Public Class DischargeListTests
    ''' <summary>
    ''' Renders a date as day/month/year with the invariant culture, so the strings built for the
    ''' bill-date box and the asserts come out the same on any machine culture.
    ''' </summary>
    Private Shared Function Day(ByVal dtDate As DateTime) As String
        Return dtDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub OpenListsTodaysBillsWithTodayAndTheModuleEncoded()
        ' One bill later today and one yesterday. The default open must list only today's, and the
        ' hour does not matter because LoadDisBillPatients compares bill_date cast to a date.
        PageSession.AddBill("OPEN1", "Opal Today", "9000000001", DateTime.Today.AddHours(10))
        PageSession.AddBill("OPEN2", "Olive Yesterday", "9000000002", DateTime.Today.AddDays(-1))
        ' The module value carries an encoded ampersand, which the assert below expects back in
        ' the page HTML-encoded as A&amp;B.
        Dim sHtml As String = New PageSession().Open("?Module=A%26B")
        Assert.Matches("<form [^>]*id=""frmPatientSearch""", sHtml)
        Assert.Contains("id=""txtBillDate"" type=""text"" value=""" & Day(DateTime.Today) & """", sHtml)
        Assert.Contains("A&amp;B", sHtml)
        Assert.Contains("Opal Today", sHtml)
        Assert.DoesNotContain("Olive Yesterday", sHtml)
        ' Head, body and form must close in order, with only whitespace after the closing html
        ' tag.
        Assert.Matches("(?s)<head>.*</head>\s*<body>.*</form>\s*</body>\s*</html>\s*$", sHtml)
    End Sub

    <Fact>
    Public Sub SearchByNumberIgnoresCaseAndAnUnknownNumberWarnsAndKeepsTheGrid()
        Dim dtDate As New DateTime(2031, 1, 10)
        PageSession.AddBill("NUM1", "Nora Number", "9000000011", dtDate)
        PageSession.AddBill("NUM2", "Nils Other", "9000000012", dtDate)
        Dim page As New PageSession()
        page.Open()
        ' A lower-case number must still find the upper-case stored patient, and the reply must
        ' script the stored spelling back into the number box.
        Dim sDelta As String = page.Search("num1", "", Day(dtDate))
        Assert.Contains("Nora Number", sDelta)
        Assert.DoesNotContain("Nils Other", sDelta)
        Assert.Contains("$('#txtPatientNo').val('NUM1');", sDelta)

        ' An unknown number gives the warning but leaves the rows from the previous search in the
        ' delta.
        sDelta = page.Search("NOSUCH", "", Day(dtDate))
        Assert.Contains("ShowError('Warning','Invalid Patient No')", sDelta)
        Assert.Contains("Nora Number", sDelta)
    End Sub

    <Fact>
    Public Sub SearchByNameAndDateAndAnEmptyDateWarns()
        Dim dtDate As New DateTime(2031, 2, 10)
        ' The first bill matches name and day at a later hour, the second matches the day only,
        ' and the third matches the name on the next day. The mixed-case "zELDA" must pick only
        ' the first, since names are matched as lower-case substrings.
        PageSession.AddBill("NAME1", "Zelda Quinn", "9000000021", dtDate.AddHours(15))
        PageSession.AddBill("NAME2", "Yusuf Quinn", "9000000022", dtDate)
        PageSession.AddBill("NAME3", "Zelda Later", "9000000023", dtDate.AddDays(1))
        Dim page As New PageSession()
        page.Open()
        Dim sDelta As String = page.Search("", "zELDA", Day(dtDate))
        Assert.Contains("Zelda Quinn", sDelta)
        Assert.DoesNotContain("Yusuf Quinn", sDelta)
        Assert.DoesNotContain("Zelda Later", sDelta)

        ' With no date the search warns and lists nothing, although the name matches.
        sDelta = page.Search("", "Quinn", "")
        Assert.Contains("ShowError('Warning','Enter Bill Date')", sDelta)
        Assert.DoesNotContain("Zelda Quinn", sDelta)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheBoxesAndReloadsToday()
        PageSession.AddBill("CLR1", "Clara Today", "9000000031", DateTime.Today)
        PageSession.AddBill("CLR2", "Cyril Before", "9000000032", New DateTime(2031, 3, 10))
        Dim page As New PageSession()
        page.Open()
        ' An older bill is searched first, so the asserts after Clear prove the grid went back to
        ' today's list.
        Assert.Contains("Cyril Before", page.Search("CLR2", "Cyril", "10/03/2031"))
        Dim sDelta As String = page.PostBack("btnClear")
        ' These compare exact markup, including attribute order and the name box's style, so a
        ' markup change to either box breaks them.
        Assert.Contains("id=""txtPatientNo"" type=""text"" value="""" />", sDelta)
        Assert.Contains("id=""txtPatName"" type=""text"" style=""width:97%;"" value="""" />", sDelta)
        Assert.Contains("id=""txtBillDate"" type=""text"" value=""" & Day(DateTime.Today) & """", sDelta)
        Assert.Contains("Clara Today", sDelta)
        Assert.DoesNotContain("Cyril Before", sDelta)
    End Sub

    <Fact>
    Public Sub PageTwoHoldsRowsFifteenOn()
        Dim dtDate As New DateTime(2031, 4, 10)
        For i As Integer = 1 To 16
            ' Each name ends in a period so that a check for row 1 or 14 cannot match row 14 or
            ' 140 by prefix.
            PageSession.AddBill("PG" & i, "Pager Row " & i & ".", "9000000100", dtDate)
        Next
        Dim page As New PageSession()
        page.Open()
        ' Row 14 must be the last row of page one and rows 15 and 16 must appear on page two.
        ' "Page$2" is the grid's pager argument for page two.
        Assert.Contains("Pager Row 14.", page.Search("", "", Day(dtDate)))
        Dim sDelta As String = page.PostBack("grdPatients", "Page$2")
        Assert.Contains("Pager Row 15.", sDelta)
        Assert.Contains("Pager Row 16.", sDelta)
        Assert.DoesNotContain("Pager Row 14.", sDelta)
    End Sub

    <Fact>
    Public Sub SendSMSSendsCountsAndAnswersFAndE()
        Dim iSent As Integer = PageSession.AddBill("SMS1", "Sam Sender", "9000000041", DateTime.Today)
        ' Nothing becomes NULL in AddBill, so this patient has no mobile and the send must answer
        ' F.
        Dim iNoMobile As Integer = PageSession.AddBill("SMS2", "Sid Nomobile", Nothing, DateTime.Today)
        ' The file the SMS gateway writes each request to, found relative to the test output
        ' folder.
        Dim sLog As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "sms-sent.log")
        Using client As New HttpClient()
            Dim send = Function(sBody As String) client.PostAsync(PageSession.PageUrl & "/SendSMSDisBillReady",
                New StringContent(sBody, Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
            ' The page method's answer arrives wrapped in ASP.NET's JSON object under the key d.
            Assert.Equal("{""d"":""T""}", send("{""paramData"":{""dmcslno"":""" & iSent & """}}"))
            Assert.Equal(1, PageSession.SmsCount(iSent))
            ' WebClient encodes the message's spaces as %20, and the IP number is "IP" plus the
            ' patient number, as AddBill inserts it.
            Assert.Contains("mobile=9000000041 message=Dear%20Sam%20Sender,%20the%20discharge%20bill%20for%20IP%20No%20IPSMS1%20is%20ready.", IO.File.ReadAllText(sLog))
            Assert.Equal("{""d"":""F""}", send("{""paramData"":{""dmcslno"":""" & iNoMobile & """}}"))
            ' A request without dmcslno must answer E rather than F.
            Assert.Equal("{""d"":""E""}", send("{""paramData"":{}}"))
        End Using
    End Sub

    <Fact>
    Public Sub ConvertToDateReadsOnlyRealDatesInTheFormat()
        Dim dtValue As DateTime
        Assert.True(New GenFunction().ConvertToDate("05/03/2031", dtValue, "dd/MM/yyyy"))
        Assert.Equal(New DateTime(2031, 3, 5), dtValue)
        ' A day that does not exist in the month fails the exact parse, so the call returns False.
        Assert.False(New GenFunction().ConvertToDate("31/02/2031", dtValue, "dd/MM/yyyy"))
    End Sub
End Class
