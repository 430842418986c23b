Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Renders an attribute collection as name="value" text, values HTML-encoded.
    Private Shared Function AttributesText(ByVal attrs As Dictionary(Of String, String)) As String
        ' Each pair gets a leading space, so the result can follow a tag name directly, and an
        ' empty collection gives an empty string. Only the values are encoded; the keys are
        ' written as they are.
        Return String.Concat(attrs.Select(Function(a) " " & a.Key & "=""" & ew_HtmlEncode(a.Value) & """"))
    End Function

    ''' <summary>
    ''' A column of a table. FldName is the column in the database, FldVar the field's name in
    ''' the site.
    ''' </summary>
    Public Class cField
        Public ReadOnly Table As cTable
        Public ReadOnly FldVar As String
        Public ReadOnly FldName As String
        Public Visible As Boolean = True
        Public Sortable As Boolean = True
        Public DateField As Boolean
        Public Sort As String = ""
        ''' <summary>
        ''' Set from the reader column FldName by cPage.LoadRowValues, and turned into ViewValue by
        ''' cPage.RenderRow.
        ''' </summary>
        Public CurrentValue As Object
        ''' <summary>
        ''' Holds markup that is ready to write: RenderRow stores either encoded text or a formatted
        ''' date. ListViewValue and the pages write it without encoding it again.
        ''' </summary>
        Public ViewValue As String = ""
        Public ReadOnly CellAttrs As New Dictionary(Of String, String)
        Public ReadOnly ViewAttrs As New Dictionary(Of String, String)

        ''' <summary>
        ''' The field adds itself to its table's Fields, so LoadRowValues, RenderRow and ResetAttrs
        ''' visit fields in the order they were constructed. Without a column name, the column is
        ''' named like the field. A field constructed twice is listed twice.
        ''' </summary>
        Public Sub New(ByVal table As cTable, ByVal fldVar As String, Optional ByVal fldName As String = Nothing)
            Me.Table = table
            Me.FldVar = fldVar
            Me.FldName = If(fldName, fldVar)
            table.Fields.Add(Me)
        End Sub

        Public ReadOnly Property FldCaption As String
            Get
                ' The phrase key joins the table and field variables with a dot; for example,
                ' table "CityDictionary" and field "zName" look up "CityDictionary.zName".
                Return Table.Language.Phrase(Table.TableVar & "." & FldVar)
            End Get
        End Property

        Public ReadOnly Property ListViewValue As String
            Get
                ' A non-breaking space keeps an empty value from leaving the cell without content.
                Return If(ViewValue = "", "&nbsp;", ViewValue)
            End Get
        End Property

        Public ReadOnly Property CellAttributes As String
            Get
                Return AttributesText(CellAttrs)
            End Get
        End Property

        Public ReadOnly Property ViewAttributes As String
            Get
                Return AttributesText(ViewAttrs)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Base of the table objects.
    ''' </summary>
    Public Class cTable
        Public ReadOnly TableVar As String
        Public ReadOnly Language As cLanguage
        Public ReadOnly Fields As New List(Of cField)
        Public Export As String = ""
        Public ExportAll As Boolean
        Public CurrentAction As String = ""
        Public RowType As Integer
        Public CssClass As String = ""
        Public ReadOnly RowAttrs As New Dictionary(Of String, String)
        Public AllowAddDeleteRow As Boolean
        Public GridAddRowCount As Integer

        Public Sub New(ByVal tableVar As String, ByVal language As cLanguage)
            Me.TableVar = tableVar
            Me.Language = language
        End Sub

        Public ReadOnly Property TableCaption As String
            Get
                Return Language.Phrase(TableVar)
            End Get
        End Property

        Public ReadOnly Property ListUrl As String
            Get
                Return TableVar & "list.aspx"
            End Get
        End Property

        Public ReadOnly Property TableCustomInnerHtml As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property RowAttributes As String
            Get
                ' The copy lets CssClass set "class" without writing it into RowAttrs, so a later
                ' row does not inherit it; CssClass replaces any "class" already in RowAttrs.
                Dim attrs As New Dictionary(Of String, String)(RowAttrs)
                If CssClass <> "" Then attrs("class") = CssClass
                Return AttributesText(attrs)
            End Get
        End Property

        ''' <summary>
        ''' Clearing the table's and every field's attributes before each row keeps one row's
        ''' attributes from carrying over to the next.
        ''' </summary>
        Public Sub ResetAttrs()
            RowAttrs.Clear()
            For Each fld In Fields
                fld.CellAttrs.Clear()
                fld.ViewAttrs.Clear()
            Next
        End Sub

        ' The list page's URL that sorts by the field, the other way round from its current sort.
        Public Function SortUrl(ByVal fld As cField) As String
            If Not fld.Sortable Then Return ""
            ' Only a current sort of "ASC" turns into DESC; "DESC" or no sort at all gives ASC.
            ' For example, zName sorted "DESC" on table CityDictionary gives
            ' "CityDictionarylist.aspx?order=zName&ordertype=ASC".
            Return ListUrl & "?order=" & HttpUtility.UrlEncode(fld.FldVar) & "&ordertype=" & If(fld.Sort = "ASC", "DESC", "ASC")
        End Function
    End Class

    Public Class cPagerButton
        Public ReadOnly Start As Integer
        Public ReadOnly Enabled As Boolean

        Public Sub New(ByVal start As Integer, ByVal enabled As Boolean)
            Me.Start = start
            Me.Enabled = enabled
        End Sub
    End Class

    Public Class cPrevNextPager
        Public ReadOnly FirstButton, PrevButton, NextButton, LastButton As cPagerButton
        Public ReadOnly CurrentPage, PageCount, FromIndex, ToIndex, RecordCount As Integer

        Public Sub New(ByVal startRec As Integer, ByVal displayRecs As Integer, ByVal totalRecs As Integer)
            ' displayRecs is a divisor here and below, so it must be positive. With startRec 21,
            ' displayRecs 20 and totalRecs 45: CurrentPage = 20 \ 20 + 1 = 2, PageCount = 64 \ 20
            ' = 3, ToIndex = Min(40, 45) = 40.
            CurrentPage = (startRec - 1) \ displayRecs + 1
            PageCount = (totalRecs + displayRecs - 1) \ displayRecs
            FromIndex = startRec
            ToIndex = Math.Min(startRec + displayRecs - 1, totalRecs)
            RecordCount = totalRecs
            FirstButton = New cPagerButton(1, CurrentPage > 1)
            ' Previous never starts before record 1: from start 11 with 20 per page it goes to 1,
            ' not -9.
            PrevButton = New cPagerButton(Math.Max(startRec - displayRecs, 1), CurrentPage > 1)
            NextButton = New cPagerButton(startRec + displayRecs, CurrentPage < PageCount)
            ' The last page starts at (PageCount - 1) * displayRecs + 1, which is 41 for 45
            ' records at 20 per page. With no records, PageCount is 0, so Next and Last stay
            ' disabled and ToIndex becomes 0.
            LastButton = New cPagerButton((PageCount - 1) * displayRecs + 1, CurrentPage < PageCount)
        End Sub
    End Class

    Public Class cListOption
        Public ReadOnly Name As String
        Public Visible As Boolean = True
        Public OnLeft As Boolean = True
        Public Body As String = ""

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' An ordered set of named options, such as a list row's links or a page's export links.
    ''' </summary>
    Public Class cListOptions
        Private ReadOnly Items As New List(Of cListOption)

        ''' <summary>
        ''' Names are not checked for duplicates; the indexer finds only the first option with a
        ''' name.
        ''' </summary>
        Public Function Add(ByVal name As String) As cListOption
            Dim opt As New cListOption(name)
            Items.Add(opt)
            Return opt
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As cListOption
            Get
                ' Returns Nothing when no option has the name.
                Return Items.Find(Function(opt) opt.Name = name)
            End Get
        End Property

        ' With pos "left" or "right", a cell for each visible option of that side; without pos,
        ' the visible options' bodies one after another.
        Public Sub Render(ByVal part As String, Optional ByVal pos As String = "")
            Dim html As New Text.StringBuilder()
            For Each opt In Items.Where(Function(o) o.Visible)
                ' A pos other than "" or "left" selects the right-hand options.
                If pos = "" Then
                    html.Append(opt.Body)
                ElseIf opt.OnLeft = (pos = "left") Then
                    ' Header rows get an empty cell for each option, so the header has as many
                    ' cells as the body rows.
                    html.Append(If(part = "header", "<td>&nbsp;</td>", "<td>" & opt.Body & "</td>"))
                End If
            Next
            HttpContext.Current.Response.Write(html.ToString())
        End Sub
    End Class

    ''' <summary>
    ''' What the page objects share: messages kept in the session, the page's header and
    ''' footer, loading and rendering a row of the table, and ending the page.
    ''' </summary>
    Public Class cPage
        Protected ReadOnly Page As AspNetMaker9_Travel_System_Centralized
        Protected ReadOnly Table As cTable
        Public ReadOnly ExportOptions As New cListOptions()
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        Public Sub New(ByVal page As AspNetMaker9_Travel_System_Centralized, ByVal table As cTable)
            Me.Page = page
            Me.Table = table
            ' Only "print" is recognised; any other export value, or none, leaves the table in
            ' normal mode.
            table.Export = If(page.Request.QueryString("export") = "print", "print", "")
        End Sub

        Public Property FailureMessage As String
            Get
                ' Convert.ToString turns a missing session entry into "", so an unset message
                ' reads as empty.
                Return Convert.ToString(Page.Session("EW_FAILURE_MESSAGE"))
            End Get
            Set(ByVal value As String)
                Page.Session("EW_FAILURE_MESSAGE") = value
            End Set
        End Property

        Public Property SuccessMessage As String
            Get
                Return Convert.ToString(Page.Session("EW_SUCCESS_MESSAGE"))
            End Get
            Set(ByVal value As String)
                Page.Session("EW_SUCCESS_MESSAGE") = value
            End Set
        End Property

        ' The printer-friendly export link, shown only while not exporting.
        Protected Sub AddPrintOption(ByVal url As String)
            With ExportOptions.Add("print")
                .Body = "<a href=""" & ew_HtmlEncode(url) & """>" & Page.Language.Phrase("PrinterFriendly") & "</a>"
                ' The link is hidden while the page is already in print mode.
                .Visible = Table.Export = ""
            End With
        End Sub

        Public Sub ShowMessage()
            ' Only one message is shown per call, and the failure comes first. The shown message
            ' is cleared, so it appears once, even across a redirect. A success message set
            ' together with a failure waits for the next call.
            If FailureMessage <> "" Then
                Page.Response.Write("<p class=""aspnetmaker ewMessage"" style=""color: red;"">" & ew_HtmlEncode(FailureMessage) & "</p>")
                FailureMessage = ""
            ElseIf SuccessMessage <> "" Then
                Page.Response.Write("<p class=""aspnetmaker ewMessage"">" & ew_HtmlEncode(SuccessMessage) & "</p>")
                SuccessMessage = ""
            End If
        End Sub

        Public Sub ShowPageHeader()
            ' PageHeader and PageFooter are written as markup, not encoded.
            If PageHeader <> "" Then Page.Response.Write("<p class=""aspnetmaker"">" & PageHeader & "</p>")
        End Sub

        Public Sub ShowPageFooter()
            If PageFooter <> "" Then Page.Response.Write("<p class=""aspnetmaker"">" & PageFooter & "</p>")
        End Sub

        Public Sub LoadRowValues(ByVal rs As DbDataReader)
            For Each fld In Table.Fields
                ' The reader is indexed by the database column name (FldName), not by the field's
                ' site name.
                fld.CurrentValue = rs(fld.FldName)
            Next
        End Sub

        Public Sub RenderRow()
            For Each fld In Table.Fields
                ' IsDate keeps null and non-date values out of CDate; those take the encoding
                ' branch. The invariant culture keeps the slashes in every server locale, so
                ' 2024-03-15 08:30 shows as 2024/03/15.
                If fld.DateField AndAlso IsDate(fld.CurrentValue) Then
                    fld.ViewValue = CDate(fld.CurrentValue).ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
                Else
                    fld.ViewValue = ew_HtmlEncode(fld.CurrentValue)
                End If
            Next
        End Sub

        Public Sub Page_Terminate(Optional ByVal url As String = "")
            ' The connection is closed before the redirect, because Response.Redirect ends the
            ' response.
            Page.CloseConnection()
            If url <> "" Then Page.Response.Redirect(url)
        End Sub
    End Class
End Class
