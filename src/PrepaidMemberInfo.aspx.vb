Imports POSMySQL.POSControl
Imports MySql.Data.MySqlClient
Imports System.Globalization
Imports System.Configuration
Imports BackOfficeClass.Configuration
Imports BackOfficeSettingSQL.BackOfficeSettingWebUtil
Imports POSDBSQLFront.POSUtilSQL
Imports POSBackOfficeReport.BackOfficeReport
Imports System.IO


Partial Class ReportPrepaid_PrepaidMemberInfo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Data-access helper; its EstablishConnection supplies the connection in Page_Load and it is
    ''' passed to the lookups that need it.
    ''' </summary>
    Private objDB As New CDBUtil
    ''' <summary>
    ''' A new connection is opened on every request in Page_Load and closed in Page_Unload, so no
    ''' connection is held between requests.
    ''' </summary>
    Private objCnn As New MySqlConnection
    ''' <summary>
    ''' Invariant culture, used only where output must not vary by language, such as the export file
    ''' name.
    ''' </summary>
    Private invc As CultureInfo
    ''' <summary>
    ''' Culture chosen from the session language; used for the month names and timestamps shown on
    ''' the page.
    ''' </summary>
    Private displayInvc As CultureInfo
    Private strCultureString As String
    Private langID As Integer

    Dim getProp As New CPreferences
    Dim getInfo As New CCategory
    Dim Util As New UtilityFunction

    Dim dtLangDefault As DataTable
    Dim dtLangData As DataTable

    ''' <summary>
    ''' Column of the language table that GetLanguageText reads for every caption on this page.
    ''' </summary>
    Private strLangColumnName As String = "Lang2"

    ''' <summary>
    ''' Holds the date, date-time and currency patterns for the current language; Util.FormatParam
    ''' fills it in Page_Load, before any value is formatted.
    ''' </summary>
    Private FormatObject As New FormatClass


    ''' <summary>
    ''' Read from the query string on every request; a missing parameter converts to 0, and a
    ''' non-numeric one throws and is shown through Page_Load's catch.
    ''' </summary>
    Private viewCardID As Integer
    Private viewCardProductLevelID As Integer
    ''' <summary>
    ''' Set only by LoadCurrentPrepaidInfo and used as the card number in the history report
    ''' heading.
    ''' </summary>
    Private viewCardNo As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Load
        ' Any exception in the steps below ends the load, and its message is shown HTML-encoded in
        ' errorMsg.
        Try
            If ConfigurationManager.AppSettings("ForTestData") = 1 Then
                Session("StaffRole") = 1
            End If

            If Session("LangID") Is Nothing Then
                Session("LangID") = 1
            End If

            ' The connection must be open before the culture lookup, FormatParam and the report
            ' queries that follow.
            objCnn = objDB.EstablishConnection()

            viewCardID = Request.QueryString("CardID")
            viewCardProductLevelID = Request.QueryString("CardProductLevelID")

            langID = CInt(Session("LangID"))
            strCultureString = GetCultureStringFromLanguage(objDB, objCnn, langID)
            displayInvc = New CultureInfo(strCultureString)
            invc = System.Globalization.CultureInfo.InvariantCulture

            ' Get the format currency and date for this language
            Util.FormatParam(FormatObject, langID, objCnn)

            dtLangDefault = getProp.GetLangData(999, 2, -1, Request)

            ' Language captions are reloaded on every request, while the steps inside the If run
            ' only on the first request. On postback the filled labels and combos come back with
            ' the page state.
            SetLangaugeDataTable()
            If Page.IsPostBack = False Then
                SetTextInLabel()
                InitialDateCombo()
                LoadCurrentPrepaidInfo()
                DisplayPrepaidCardHistoryReport()
            End If
        Catch ex As Exception
            errorMsg.InnerHtml = Server.HtmlEncode(ex.Message)
        End Try
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Unload
        ' Closes the connection opened in Page_Load for this request.
        objCnn.Close()
    End Sub

    Private Sub InitialDateCombo()

        SetDisplayDayCombo(cboRangeStartDay, dtLangDefault, langID, strCultureString)
        SetDisplayMonthCombo(cboRangeStartMonth, dtLangDefault, langID, strCultureString)
        SetDisplayYearCombo(cboRangeStartYear, dtLangDefault, langID, strCultureString)

        SetDisplayDayCombo(cboRangeEndDay, dtLangDefault, langID, strCultureString)
        SetDisplayMonthCombo(cboRangeEndMonth, dtLangDefault, langID, strCultureString)
        SetDisplayYearCombo(cboRangeEndYear, dtLangDefault, langID, strCultureString)

        ' Only the start day and start month are moved to their second entry. The year combos and
        ' all end combos keep whatever selection the Set helpers gave them.
        cboRangeStartDay.SelectedIndex = 1
        cboRangeStartMonth.SelectedIndex = 1

    End Sub

    Private Sub SetLangaugeDataTable()
        Dim langPath As String = Request.PhysicalApplicationPath
        Dim xmlFile As String = "Language01.xml"
        Dim selectCatID As Integer = 208

        If Session("LangID") Is Nothing Then
            Session("LangID") = 1
        End If

        ' The caption table is read from the XML file in the application's physical folder. The
        ' session default set just above keeps the language ID at 1 when the session has none.
        dtLangData = GetLanguageDataTable(langPath, xmlFile, CStr(selectCatID), 1)
    End Sub

    Private Sub SetTextInLabel()

        ' Each caption is looked up by its item number in dtLangData, and the English text given
        ' is the fallback.
        lblHeader.Text = GetLanguageText(dtLangData, 1, strLangColumnName, "Prepaid Card Information")
        cmdExportData.Text = GetLanguageText(dtLangData, 2, strLangColumnName, "Export To Excel")

        lblHeaderCardNo.Text = GetLanguageText(dtLangData, 3, strLangColumnName, "Card No.")
        lblHeaderUpdateDate.Text = GetLanguageText(dtLangData, 4, strLangColumnName, "Update Date")
        lblHeaderMemberGroup.Text = GetLanguageText(dtLangData, 5, strLangColumnName, "Member Group")
        lblHeaderMemberCode.Text = GetLanguageText(dtLangData, 6, strLangColumnName, "Member Code")
        lblHeaderCardCreateDate.Text = GetLanguageText(dtLangData, 7, strLangColumnName, "Card Create Date")
        lblHeaderCardExpireDate.Text = GetLanguageText(dtLangData, 8, strLangColumnName, "Card Expire Date")

        lblHeaderMemberName.Text = GetLanguageText(dtLangData, 9, strLangColumnName, "Member Name")
        lblHeaderGender.Text = GetLanguageText(dtLangData, 10, strLangColumnName, "Gender")
        lblHeaderBirthday.Text = GetLanguageText(dtLangData, 11, strLangColumnName, "Birthday")
        lblHeaderEmail.Text = GetLanguageText(dtLangData, 12, strLangColumnName, "E Mail")
        lblHeaderPrepaidCurrentAmount.Text = GetLanguageText(dtLangData, 13, strLangColumnName, "Prepaid Current Amount")

        cmdSearchHistory.Text = GetLanguageText(dtLangData, 14, strLangColumnName, "Submit")
        lblStartDate.Text = GetLanguageText(dtLangData, 15, strLangColumnName, "From Date")
        lblEndDate.Text = GetLanguageText(dtLangData, 16, strLangColumnName, "To Date ")

        lblHeaderTelephone.Text = GetLanguageText(dtLangData, 17, strLangColumnName, "Tel.")
        lblHeaderMobileNo.Text = GetLanguageText(dtLangData, 18, strLangColumnName, "Moblie No.")

    End Sub

    ''' <summary>
    ''' Blanks the card and member value labels; lblUpdateDate is not among them.
    ''' </summary>
    Private Sub ClearTextInControl()
        lblCardNo.Text = ""
        lblCardCreateDate.Text = ""
        lblCardExpireDate.Text = ""
        lblMemberGroup.Text = ""
        lblMemberCode.Text = ""
        lblMemberName.Text = ""
        lblGender.Text = ""
        lblBirthday.Text = ""
        lblEMail.Text = ""
        lblTelephone.Text = ""
        lblMobileNo.Text = ""
        lblPrepaidCurrentAmount.Text = ""
    End Sub

    Private Sub LoadCurrentPrepaidInfo()
        Dim objReport As New POSBackOfficeReport.BackOfficeReport
        Dim dtCardInfo As DataTable
        Dim objDate As Date

        ' Only the first returned row is used; with no rows, every value label stays as it was and
        ' the history heading gets an empty card number.
        dtCardInfo = objReport.Prepaid_GetCurrentCardInfo(objCnn, viewCardID, viewCardProductLevelID, langID)

        If dtCardInfo.Rows.Count = 0 Then
            viewCardNo = ""
        Else

            ' DBNull text fields are overwritten with "" in the DataTable itself, so the
            ' assignments that follow never receive DBNull.
            If IsDBNull(dtCardInfo.Rows(0)("CardNo")) Then dtCardInfo.Rows(0)("CardNo") = ""
            lblCardNo.Text = dtCardInfo.Rows(0)("CardNo")
            viewCardNo = dtCardInfo.Rows(0)("CardNo")

            ' Date.MinValue stands for a DBNull date. For the update, create and birthday dates
            ' this leaves the label untouched.
            If IsDBNull(dtCardInfo.Rows(0)("UpdateDate")) Then
                objDate = Date.MinValue
            Else
                objDate = dtCardInfo.Rows(0)("UpdateDate")
            End If

            If objDate <> Date.MinValue Then
                lblUpdateDate.Text = Format(objDate, FormatObject.ShortDateTime)
            End If

            If IsDBNull(dtCardInfo.Rows(0)("CreateDate")) Then
                objDate = Date.MinValue
            Else
                objDate = dtCardInfo.Rows(0)("CreateDate")
            End If

            If objDate <> Date.MinValue Then
                lblCardCreateDate.Text = Format(objDate, FormatObject.ShortDateTime)
            End If

            If IsDBNull(dtCardInfo.Rows(0)("ExpireDate")) Then
                objDate = Date.MinValue
            Else
                objDate = dtCardInfo.Rows(0)("ExpireDate")
            End If

            If objDate <> Date.MinValue Then
                lblCardExpireDate.Text = Format(objDate, FormatObject.ShortDate)
            Else
                ' A card with no expire date shows "-" rather than a blank.
                lblCardExpireDate.Text = "-"
            End If

            If IsDBNull(dtCardInfo.Rows(0)("MemberGroupName")) Then dtCardInfo.Rows(0)("MemberGroupName") = ""
            lblMemberGroup.Text = dtCardInfo.Rows(0)("MemberGroupName")

            If IsDBNull(dtCardInfo.Rows(0)("MemberCode")) Then dtCardInfo.Rows(0)("MemberCode") = ""
            lblMemberCode.Text = dtCardInfo.Rows(0)("MemberCode")

            If IsDBNull(dtCardInfo.Rows(0)("MemberFirstName")) Then dtCardInfo.Rows(0)("MemberFirstName") = ""
            If IsDBNull(dtCardInfo.Rows(0)("MemberLastName")) Then dtCardInfo.Rows(0)("MemberLastName") = ""
            ' First and last names are joined with two spaces, so a member with neither name shows
            ' only the two spaces.
            lblMemberName.Text = (dtCardInfo.Rows(0)("MemberFirstName") & "  " & dtCardInfo.Rows(0)("MemberLastName"))

            ' A DBNull gender becomes 0, which matches no case below. Any value other than 1 or 2
            ' leaves lblGender unchanged.
            If IsDBNull(dtCardInfo.Rows(0)("MemberGender")) Then dtCardInfo.Rows(0)("MemberGender") = 0

            Select Case dtCardInfo.Rows(0)("MemberGender")
                Case 1
                    lblGender.Text = GetLanguageText(dtLangData, 19, strLangColumnName, "Male")
                Case 2
                    lblGender.Text = GetLanguageText(dtLangData, 20, strLangColumnName, "Female")
            End Select

            If IsDBNull(dtCardInfo.Rows(0)("MemberBirthday")) Then
                objDate = Date.MinValue
            Else
                objDate = dtCardInfo.Rows(0)("MemberBirthday")
            End If

            If objDate <> Date.MinValue Then
                lblBirthday.Text = Format(objDate, FormatObject.ShortDate)
            End If

            If IsDBNull(dtCardInfo.Rows(0)("MemberEMail")) Then dtCardInfo.Rows(0)("MemberEMail") = ""
            lblEMail.Text = dtCardInfo.Rows(0)("MemberEMail")

            If IsDBNull(dtCardInfo.Rows(0)("MemberTelephone")) Then dtCardInfo.Rows(0)("MemberTelephone") = ""
            lblTelephone.Text = dtCardInfo.Rows(0)("MemberTelephone")

            If IsDBNull(dtCardInfo.Rows(0)("MemberMobile")) Then dtCardInfo.Rows(0)("MemberMobile") = ""
            lblMobileNo.Text = dtCardInfo.Rows(0)("MemberMobile")

            ' Unlike the fields above, the amount gets no DBNull check before it is formatted with
            ' the language's currency pattern.
            lblPrepaidCurrentAmount.Text = Format(dtCardInfo.Rows(0)("CurrentAmountMoney"), FormatObject.CurrencyFormat)

        End If
    End Sub

    Private Sub DisplayPrepaidCardHistoryReport()
        Dim strResult As String
        Dim strAppPath As String
        Dim strLang As String

        Dim StartDate As Date
        Dim EndDate As Date

        Dim objDate As Date

        ' The page output and the stored export HTML are cleared first. A date error that exits
        ' below therefore leaves nothing stale to display or export.
        Session("ReportResult") = ""
        HeaderResult.InnerHtml = ""
        ResultData.InnerHtml = ""
        errorMsg.InnerHtml = ""

        strResult = "Prepaid History Report : " & viewCardNo & "  "

        Try
            ' The combo values are converted to numbers for the Date constructor. An impossible
            ' day for the month, such as 31 in a 30-day month, throws and ends the report with
            ' "Invalid Select Date".
            StartDate = New Date(cboRangeStartYear.SelectedValue, cboRangeStartMonth.SelectedValue, cboRangeStartDay.SelectedValue)
        Catch ex As Exception
            cboRangeStartDay.Focus()
            errorMsg.InnerHtml = "Invalid Select Date"
            Exit Sub
        End Try

        Try
            EndDate = New Date(cboRangeEndYear.SelectedValue, cboRangeEndMonth.SelectedValue, cboRangeEndDay.SelectedValue)
        Catch ex As Exception
            cboRangeEndDay.Focus()
            errorMsg.InnerHtml = "Invalid Select Date"
            Exit Sub
        End Try

        ' Equal start and end dates give one date in the heading, otherwise a range. Each date
        ' shows the day, the full month name in the display culture and a four-digit year.
        If StartDate <> EndDate Then
            strResult = strResult & "(" & StartDate.ToString("dd MMMM yyyy", displayInvc) & "-" & EndDate.ToString("dd MMMM yyyy", displayInvc) & ")"
        Else
            strResult = strResult & "(" & StartDate.ToString("dd MMMM yyyy", displayInvc) & ")"
        End If

        HeaderResult.InnerHtml = strResult

        Dim objReport As New POSBackOfficeReport.BackOfficeReport
        strAppPath = Util.GetLangPath(Request.PhysicalApplicationPath)

        strResult = ""
        ' The report body arrives as ready-made HTML from the back-office report class, filtered
        ' by card, product level and the selected date range.
        ResultData.InnerHtml = objReport.Prepaid_HistoryReport(objCnn, GrayBGColor(), AdminBGColor(), CInt(Session("LangID")), viewCardID, viewCardProductLevelID, StartDate, EndDate, strAppPath)

        ' The column name is built from the session language, so language 1 reads column "lang1"
        ' of row 2 of the default language table as the caption for the server time.
        strLang = "lang" & Session("LangID").ToString
        ' The creation time comes from the database server, not the web server clock.
        objDate = GetServerCurrentDateTime(objDB, objCnn)
        CreateReportDate.InnerHtml = dtLangDefault.Rows(2).Item(strLang) & " " & objDate.ToString(FormatObject.FullDateTimeFormat, displayInvc)

        ' The export works from this copy, not from the page. It stacks the heading, the
        ' right-aligned creation time and the report body as rows of one table.
        Session("ReportResult") = "<table><tr><td align=""center"">" & HeaderResult.InnerHtml & _
                                  "</td></tr><tr><td align=""right"">" & CreateReportDate.InnerHtml & _
                                  "</td></tr><tr><td>" & ResultData.InnerHtml & _
                                  "</td></tr></table>"

    End Sub
    Protected Sub cmdExportData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExportData.Click
        Dim filename As String
        Dim strCssPath As String
        Dim stringCharset As String

        ' The timestamp uses the invariant culture, so the file name keeps Western digits and the
        ' Gregorian calendar whatever the display language.
        filename = "PrepaidHistory" & Date.Now.ToString("yyyyMMdd_HHmmss", invc) & ".xls"

        ' The folder of the requested page has "LINKOTHERSYSTEMREPORTS" removed
        ' case-insensitively. For example, C:\site\LinkOtherSystemReports becomes C:\site\, and
        ' the next line appends StyleSheet\admin.css.
        strCssPath = Replace(Path.GetDirectoryName(Request.ServerVariables("PATH_TRANSLATED")), UCase("LinkOtherSystemReports"), "", , , CompareMethod.Text)
        strCssPath &= "StyleSheet\admin.css"

        stringCharset = GetExportCharSetWhenExportToExcel()

        ' Exports whatever the last report run stored in the session, with the chosen charset and
        ' the stylesheet path computed above.
        Util.ExportData(Session("ReportResult"), filename, strCssPath, stringCharset, -1)

    End Sub

    Protected Sub cmdSearchHistory_Click(sender As Object, e As System.EventArgs) Handles cmdSearchHistory.Click
        ' Rebuilds the history report from the current combo selections on postback. Page_Load
        ' does not run it when the page is posted back.
        DisplayPrepaidCardHistoryReport()
    End Sub
End Class
