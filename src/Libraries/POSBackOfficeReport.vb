Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl
Imports BackOfficeClass.Configuration
Imports BackOfficeSettingSQL.BackOfficeSettingWebUtil

Namespace POSBackOfficeReport

    ''' <summary>
    ''' Builds card data and report HTML from the prepaid card tables through CDBUtil.List.
    ''' </summary>
    Public Class BackOfficeReport

        Public Function Prepaid_GetCurrentCardInfo(ByVal objCnn As MySqlConnection, ByVal cardID As Integer, ByVal cardProductLevelID As Integer, ByVal langID As Integer) As DataTable
            ' The LEFT JOINs keep the card row when it has no member or group, with those columns
            ' null. A card ID and level pair that matches nothing gives an empty table, not an
            ' error.
            Return New CDBUtil().List("SELECT c.CardNo, c.UpdateDate, c.CreateDate, c.ExpireDate, g.MemberGroupName, m.MemberCode, m.MemberFirstName, m.MemberLastName, " & _
                "m.MemberGender, m.MemberBirthday, m.MemberEMail, m.MemberTelephone, m.MemberMobile, c.CurrentAmountMoney " & _
                "FROM PrepaidCard c LEFT JOIN Members m ON m.MemberID = c.MemberID LEFT JOIN MemberGroup g ON g.MemberGroupID = m.MemberGroupID " & _
                "WHERE c.CardID = @p0 AND c.CardProductLevelID = @p1", objCnn, cardID, cardProductLevelID)
        End Function

        ' The card's movements from the start of startDate to the end of endDate, oldest first, with the balance after each.
        Public Function Prepaid_HistoryReport(ByVal objCnn As MySqlConnection, ByVal grayColor As String, ByVal adminColor As String, ByVal langID As Integer, _
                                              ByVal cardID As Integer, ByVal cardProductLevelID As Integer, ByVal startDate As Date, ByVal endDate As Date, ByVal langPath As String) As String
            Dim objDB As New CDBUtil
            Dim formatObject As New FormatClass
            ' Texts of language category 208. The four headers use TextIDs 21 to 24, with the
            ' English words below as fallbacks.
            Dim dtLang As DataTable = GetLanguageDataTable(langPath, "Language01.xml", "208", 1)
            Dim headers() As String = {"Date", "Description", "Amount", "Balance"}
            ' Shared tail of both queries. It ends at HistoryDate so each query can append its own
            ' comparison.
            Dim strSQL As String = "FROM PrepaidHistory WHERE CardID = @p0 AND CardProductLevelID = @p1 AND HistoryDate "
            Dim balance As Decimal
            Dim dtHistory As DataTable
            Dim sb As New Text.StringBuilder

            Call New UtilityFunction().FormatParam(formatObject, langID, objCnn)
            ' The opening balance sums every movement before midnight at the start of startDate.
            ' COALESCE turns an empty sum into 0, so the value is never DBNull.
            balance = objDB.List("SELECT COALESCE(SUM(Amount), 0) " & strSQL & "< @p2", objCnn, cardID, cardProductLevelID, startDate.Date).Rows(0)(0)
            ' The window runs from startDate 00:00 up to, but not including, the midnight after
            ' endDate, so a 23:59:59 entry on endDate counts. HistoryID breaks ties between equal
            ' times, so the running balance follows a fixed order.
            dtHistory = objDB.List("SELECT HistoryDate, Description, Amount " & strSQL & ">= @p2 AND HistoryDate < @p3 ORDER BY HistoryDate, HistoryID", _
                                   objCnn, cardID, cardProductLevelID, startDate.Date, endDate.Date.AddDays(1))

            sb.Append("<table class=""report"" width=""100%""><tr bgcolor=""" & adminColor & """>")
            For i As Integer = 0 To headers.Length - 1
                sb.Append("<th>" & GetLanguageText(dtLang, 21 + i, "lang" & langID, headers(i)) & "</th>")
            Next
            sb.Append("</tr>")
            For i As Integer = 0 To dtHistory.Rows.Count - 1
                ' Running balance: from an opening 100, a -20 sale gives 80, and a later 50 top up
                ' gives 130.
                balance += dtHistory.Rows(i)("Amount")
                ' Rows at odd indexes get the grey background, so shading starts on the second
                ' data row. Only the description is HTML-encoded; the other cells come from
                ' Format.
                sb.Append("<tr" & If(i Mod 2 = 1, " bgcolor=""" & grayColor & """", "") & "><td>" & Format(dtHistory.Rows(i)("HistoryDate"), formatObject.ShortDateTime) & _
                          "</td><td>" & HttpUtility.HtmlEncode(dtHistory.Rows(i)("Description").ToString) & _
                          "</td><td align=""right"">" & Format(dtHistory.Rows(i)("Amount"), formatObject.CurrencyFormat) & _
                          "</td><td align=""right"">" & Format(balance, formatObject.CurrencyFormat) & "</td></tr>")
            Next
            sb.Append("</table>")
            Return sb.ToString
        End Function
    End Class
End Namespace
