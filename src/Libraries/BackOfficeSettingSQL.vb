Imports System.Globalization

Namespace BackOfficeSettingSQL

    ''' <summary>
    ''' Module members are shared. They are called without qualification wherever this module is
    ''' imported, as the report class and the tests do.
    ''' </summary>
    Public Module BackOfficeSettingWebUtil

        ' The texts of one category of the language file: one row a text, with its TextID and a column a language (lang1, lang2, ...).
        Public Function GetLanguageDataTable(ByVal langPath As String, ByVal xmlFile As String, ByVal categoryID As String, ByVal dataType As Integer) As DataTable
            Dim dsLang As New DataSet
            ' The file is read again on every call. ReadXml builds a table named after the
            ' repeated Text elements.
            dsLang.ReadXml(IO.Path.Combine(langPath, xmlFile))
            ' ToTable copies only the matching rows, in file order, into a new table that is
            ' independent of the DataSet.
            Return New DataView(dsLang.Tables("Text"), "CategoryID = '" & categoryID & "'", "", DataViewRowState.CurrentRows).ToTable()
        End Function

        Public Function GetLanguageText(ByVal dtLang As DataTable, ByVal textID As Integer, ByVal columnName As String, ByVal defaultText As String) As String
            ' TextID is compared as text, so with a string TextID column the number 3 matches '3'.
            Dim rows() As DataRow = dtLang.Select("TextID = '" & textID & "'")
            ' Falls back when no row matches, when there is no column for this language, or when
            ' that cell is null. Only the first matching row counts.
            If rows.Length = 0 OrElse Not dtLang.Columns.Contains(columnName) OrElse IsDBNull(rows(0)(columnName)) Then Return defaultText
            Return rows(0)(columnName)
        End Function

        Public Sub SetDisplayDayCombo(ByVal cbo As DropDownList, ByVal dtLangDefault As DataTable, ByVal langID As Integer, ByVal cultureString As String)
            ' Days run 1 to 31 for every month, so a choice such as 31 with February names no real
            ' date. Today's day is selected.
            FillDateCombo(cbo, GetLanguageText(dtLangDefault, 1, "lang" & langID, "Day"), 1, 31, Function(i) i.ToString, Date.Today.Day)
        End Sub

        Public Sub SetDisplayMonthCombo(ByVal cbo As DropDownList, ByVal dtLangDefault As DataTable, ByVal langID As Integer, ByVal cultureString As String)
            Dim culture As New CultureInfo(cultureString)
            FillDateCombo(cbo, GetLanguageText(dtLangDefault, 2, "lang" & langID, "Month"), 1, 12, Function(i) culture.DateTimeFormat.GetMonthName(i), Date.Today.Month)
        End Sub

        ' Years shown in the culture's calendar, valued as Gregorian years.
        Public Sub SetDisplayYearCombo(ByVal cbo As DropDownList, ByVal dtLangDefault As DataTable, ByVal langID As Integer, ByVal cultureString As String)
            Dim culture As New CultureInfo(cultureString)
            ' Eleven years are listed, from ten years back up to this year. July 1 of each year is
            ' formatted in the culture's calendar, while the item value keeps the Gregorian
            ' number.
            FillDateCombo(cbo, GetLanguageText(dtLangDefault, 4, "lang" & langID, "Year"), Date.Today.Year - 10, Date.Today.Year, Function(i) New Date(i, 7, 1).ToString("yyyy", culture), Date.Today.Year)
        End Sub

        ' A first entry with no value, then fromValue to toValue, with selectedValue selected.
        Private Sub FillDateCombo(ByVal cbo As DropDownList, ByVal firstText As String, ByVal fromValue As Integer, ByVal toValue As Integer, ByVal getText As Func(Of Integer, String), ByVal selectedValue As Integer)
            ' Clearing first keeps repeated calls from piling up items.
            cbo.Items.Clear()
            cbo.Items.Add(New ListItem(firstText, ""))
            For i As Integer = fromValue To toValue
                cbo.Items.Add(New ListItem(getText(i), i.ToString))
            Next
            ' Setting SelectedValue to a value not in the list throws. Today's day, month and year
            ' always fall inside the ranges these three callers give.
            cbo.SelectedValue = selectedValue.ToString
        End Sub

        ''' <summary>
        ''' Fixed values: hex colours in HTML form, and an encoding name in a form
        ''' Encoding.GetEncoding accepts.
        ''' </summary>
        Public Function GrayBGColor() As String
            Return "#EEEEEE"
        End Function

        Public Function AdminBGColor() As String
            Return "#C9D7E8"
        End Function

        Public Function GetExportCharSetWhenExportToExcel() As String
            Return "utf-8"
        End Function
    End Module
End Namespace
