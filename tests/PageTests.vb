Imports System.Globalization
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports BackOfficeSettingSQL.BackOfficeSettingWebUtil
Imports Xunit

' Drives the page as the started site serves it (./start), on the data of tests/data.sql.
Public Class PageTests
    ''' <summary>
    ''' The URL ends at CardID= so each call appends its own card query. Card adds the product level
    ''' as well.
    ''' </summary>
    Private Const PageUrl As String = "http://127.0.0.1:8080/LinkOtherSystemReports/PrepaidMemberInfo.aspx?CardID="
    Private Const Card As String = "9001&CardProductLevelID=1"
    ''' <summary>
    ''' The cookie container carries any cookie the opened page set into the later postback.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})

    Private Function Open(ByVal cardQuery As String) As String
        Return client.GetStringAsync(PageUrl & cardQuery).Result
    End Function

    ' Posts the page back with its __VIEWSTATE and __EVENTVALIDATION and the given fields (name=value&...).
    Private Function PostBack(ByVal page As String, ByVal fields As String) As HttpResponseMessage
        Dim form As New Dictionary(Of String, String)
        For Each name As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
            ' Copies each hidden field's value out of the rendered page. A field that is absent
            ' posts as an empty value.
            form(name) = Regex.Match(page, "id=""" & name & """ value=""([^""]*)""").Groups(1).Value
        Next
        For Each pair As String In fields.Split("&"c)
            ' Values may not contain & or =, because only the first two parts of each split are
            ' used. "cboRangeEndDay=" posts as empty text. FormUrlEncodedContent does the
            ' encoding.
            form(pair.Split("="c)(0)) = pair.Split("="c)(1)
        Next
        ' Always posts to the card 9001 URL, whichever page supplied the state.
        Return client.PostAsync(PageUrl & Card, New FormUrlEncodedContent(form)).Result
    End Function

    Private Function Submit(ByVal page As String, ByVal fromDay As String, ByVal fromMonth As String, ByVal toDay As String) As String
        ' Start year, end month and end year are fixed at 2024, March and 2024. Naming
        ' cmdSearchHistory posts the search button's click.
        Return PostBack(page, "cboRangeStartDay=" & fromDay & "&cboRangeStartMonth=" & fromMonth & "&cboRangeStartYear=2024&cboRangeEndDay=" & toDay & _
                        "&cboRangeEndMonth=3&cboRangeEndYear=2024&cmdSearchHistory=Submit").Content.ReadAsStringAsync().Result
    End Function

    Private Function HistoryRows(ByVal page As String) As Integer
        ' The non-greedy match stops at the first </div> and does not cross line breaks. One is
        ' taken off for the header row, so 0 means a table holding only its header.
        Return Regex.Matches(Regex.Match(page, "<div id=""ResultData"">.*?</div>").Value, "<tr").Count - 1
    End Function

    <Fact>
    Public Sub OpeningShowsTheCardItsMemberAndThisYearsHistory()
        ' With no range posted, the history covers 1 January of this year up to today, so today's
        ' top up is the one row.
        Dim page As String = Open(Card)
        Assert.Contains("<span id=""lblCardNo"">PC-9001</span>", page)
        Assert.Contains("<span id=""lblCardExpireDate"">-</span>", page)
        Assert.Contains("<span id=""lblMemberName"">Ann  Lee</span>", page)
        Assert.Contains("<span id=""lblGender"">Female</span>", page)
        Assert.Contains("<span id=""lblBirthday"">04/05/1990</span>", page)
        Assert.Contains("<span id=""lblPrepaidCurrentAmount"">150.00</span>", page)
        Assert.Contains("Prepaid History Report : PC-9001  (01 January " & Date.Today.Year, page)
        Assert.Contains("<div id=""CreateReportDate"" class=""reportdate"">Report Date : ", page)
        Assert.Contains("<td>" & Date.Today.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & " 00:00</td><td>Top up today</td>", page)
        Assert.Equal(1, HistoryRows(page))
    End Sub

    <Fact>
    Public Sub AMissingCardShowsEmptyDetailsAndNoRowsAndABadOneOnlyAnEncodedMessage()
        ' Card 0 matches no card. "12ab" fails the integer conversion, and its message comes back
        ' HTML-encoded.
        Dim page As String = Open("0&CardProductLevelID=1")
        Assert.Contains("<span id=""lblCardNo""></span>", page)
        Assert.Contains("<div id=""errorMsg"" class=""error""></div>", page)
        Assert.Equal(0, HistoryRows(page))
        Assert.Contains("<div id=""errorMsg"" class=""error"">Conversion from string &quot;12ab&quot; to type &#39;Integer&#39; is not valid.</div>", Open("12ab&CardProductLevelID=1"))
    End Sub

    ' 9 March 23:59:59 and 16 March 00:00 lie outside, as does card 9001/2; the balance carries the 9 March top up.
    <Fact>
    Public Sub SubmitShowsThisCardsMovementsFromTheStartOfFromToTheEndOfTo()
        ' The window runs from 10 March 00:00 to before 16 March 00:00. The opening 100 less 20
        ' gives 80, and the 50 top up brings it to 130.
        Dim result As String = Submit(Open(Card), "10", "3", "15")
        Assert.Contains("(10 March 2024-15 March 2024)", result)
        Assert.Contains("<td>10/03/2024 00:00</td><td>Sale</td><td align=""right"">-20.00</td><td align=""right"">80.00</td>", result)
        Assert.Contains("<td>15/03/2024 23:59</td><td>Top up</td><td align=""right"">50.00</td><td align=""right"">130.00</td>", result)
        Assert.Equal(2, HistoryRows(result))
    End Sub

    <Fact>
    Public Sub AnImpossibleOrUnchosenDateShowsInvalidSelectDateAndNoReport()
        Dim page As String = Open(Card)
        ' 31 February is an impossible date and an empty end day is an unchosen one. Both post the
        ' same opened page's state.
        For Each result As String In {Submit(page, "31", "2", "15"), Submit(page, "10", "3", "")}
            Assert.Contains("<div id=""errorMsg"" class=""error"">Invalid Select Date</div>", result)
            Assert.Contains("<div id=""ResultData""></div>", result)
        Next
    End Sub

    <Fact>
    Public Sub ExportDownloadsTheReportWithTheStylesheet()
        ' Setting __EVENTTARGET posts as if the export control raised the postback, with no other
        ' fields.
        Dim answer As HttpResponseMessage = PostBack(Open(Card), "__EVENTTARGET=cmdExportData")
        Dim body As String = answer.Content.ReadAsStringAsync().Result
        Assert.Equal("application/vnd.ms-excel", answer.Content.Headers.ContentType.MediaType)
        Assert.Matches("^attachment; filename=PrepaidHistory\d{8}_\d{6}\.xls$", answer.Content.Headers.ContentDisposition.ToString)
        Assert.Contains("Prepaid History Report : PC-9001", body)
        Assert.Contains("<td>Top up today</td>", body)
        Assert.Contains(".report td, .report th { border: 1px solid #999999;", body)
    End Sub

    <Fact>
    Public Sub LanguageTextFallsBackToTheDefaultWhereTheFileHasNone()
        ' Both columns hold strings. Text 1 has no row, text 4 has a null cell, and Lang2 has no
        ' column, so each falls back to its default.
        Dim texts As New DataTable
        texts.Columns.Add("TextID")
        texts.Columns.Add("lang1")
        texts.Rows.Add("3", "Report Date :")
        texts.Rows.Add("4", DBNull.Value)
        Assert.Equal("Report Date :", GetLanguageText(texts, 3, "lang1", "Date"))
        Assert.Equal("Day", GetLanguageText(texts, 1, "lang1", "Day"))
        Assert.Equal("Year", GetLanguageText(texts, 4, "lang1", "Year"))
        Assert.Equal("Tel.", GetLanguageText(texts, 3, "Lang2", "Tel."))
    End Sub
End Class
