Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl
Imports BackOfficeSettingSQL.BackOfficeSettingWebUtil

Namespace BackOfficeClass.Configuration

    ''' <summary>
    ''' Each field holds a format string that FormatParam reads from the Languages table. The
    ''' history report passes ShortDateTime and CurrencyFormat to VB's Format for dates and money.
    ''' </summary>
    Public Class FormatClass
        Public ShortDate As String
        Public ShortDateTime As String
        Public FullDateTimeFormat As String
        Public CurrencyFormat As String
    End Class

    Public Class CCategory
    End Class

    Public Class CPreferences

        ' The shared texts of one category of Language01.xml at the site root, in the file's order.
        Public Function GetLangData(ByVal categoryID As Integer, ByVal dataType As Integer, ByVal dataID As Integer, ByVal request As HttpRequest) As DataTable
            ' PhysicalApplicationPath is the site's folder on disk. The category number becomes
            ' text because the language table filters CategoryID as a string.
            Return GetLanguageDataTable(request.PhysicalApplicationPath, "Language01.xml", CStr(categoryID), dataType)
        End Function
    End Class

    Public Class UtilityFunction

        Public Sub FormatParam(ByVal formatObject As FormatClass, ByVal langID As Integer, ByVal objCnn As MySqlConnection)
            ' Rows(0) throws when no Languages row has this LangID, so the ID must exist. A NULL
            ' in any of the four columns fails the conversion to String below.
            Dim row As DataRow = New CDBUtil().List("SELECT ShortDate, ShortDateTime, FullDateTimeFormat, CurrencyFormat FROM Languages WHERE LangID = @p0", objCnn, langID).Rows(0)
            formatObject.ShortDate = row("ShortDate")
            formatObject.ShortDateTime = row("ShortDateTime")
            formatObject.FullDateTimeFormat = row("FullDateTimeFormat")
            formatObject.CurrencyFormat = row("CurrencyFormat")
        End Sub

        ' The language files stand at the site root.
        Public Function GetLangPath(ByVal physicalApplicationPath As String) As String
            ' The path comes back unchanged, and GetLanguageDataTable joins the file name on with
            ' Path.Combine.
            Return physicalApplicationPath
        End Function

        ' Sends data as an Excel download with the stylesheet in it, and ends the response.
        Public Sub ExportData(ByVal data As String, ByVal fileName As String, ByVal cssPath As String, ByVal charset As String, ByVal exportType As Integer)
            Dim response As HttpResponse = HttpContext.Current.Response
            ' Clear drops any page markup already buffered, so the download holds only the
            ' document written below.
            response.Clear()
            response.ContentType = "application/vnd.ms-excel"
            response.Charset = charset
            response.ContentEncoding = Text.Encoding.GetEncoding(charset)
            response.AddHeader("Content-Disposition", "attachment; filename=" & fileName)
            response.Write("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=" & charset & """><style>" & _
                           IO.File.ReadAllText(cssPath) & "</style></head><body>" & data & "</body></html>")
            ' End stops the page from running on, so its normal rendering is not appended to the
            ' download.
            response.End()
        End Sub
    End Class
End Namespace
