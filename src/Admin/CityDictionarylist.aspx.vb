Partial Public Class CityDictionarylist
    Inherits AspNetMaker9_Travel_System_Centralized

    Public CityDictionary As cCityDictionary
    Public CityDictionary_list As cCityDictionary_list

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        ' The table comes first: the permission lookup reads its TableVar and the list object
        ' takes the table from this page.
        CityDictionary = New cCityDictionary(Language)
        Security = New cAdvancedSecurity(Conn, CityDictionary.TableVar)
        CityDictionary_list = New cCityDictionary_list(Me)
        CityDictionary_list.Page_Main()
    End Sub

    Public Class cCityDictionary
        Inherits cTable

        Public ReadOnly CityID, LanguageID, zName, Summary, Details, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal language As cLanguage)
            MyBase.New("CityDictionary", language)
            ExportAll = True
            CityID = New cField(Me, "CityID")
            LanguageID = New cField(Me, "LanguageID")
            zName = New cField(Me, "zName", "Name")
            ' Summary and Details are not sortable, so an order request naming either leaves every
            ' field unsorted and the default key order applies.
            Summary = New cField(Me, "Summary") With {.Sortable = False}
            Details = New cField(Me, "Details") With {.Sortable = False}
            UserID_Add = New cField(Me, "UserID_Add")
            Date_Add = New cField(Me, "Date_Add") With {.DateField = True}
            UserID_Edit = New cField(Me, "UserID_Edit")
            Date_Edit = New cField(Me, "Date_Edit") With {.DateField = True}
        End Sub
    End Class

    ''' <summary>
    ''' Lists the CityDictionary rows a page at a time. The page size, the sort and the start
    ''' record are kept in the session.
    ''' </summary>
    Public Class cCityDictionary_list
        Inherits cPage

        Public ReadOnly PageUrl As String = "CityDictionarylist.aspx?"
        Public ReadOnly PageObjName As String = "CityDictionary_list"
        Public ReadOnly AddUrl As String = "CityDictionaryadd.aspx"
        Public ReadOnly SearchWhere As String = ""
        Public ReadOnly ListOptions As New cListOptions()
        ''' <summary>
        ''' Rows per page; 20 unless the session holds a page size.
        ''' </summary>
        Public DisplayRecs As Integer = 20
        Public StartRec, StopRec, TotalRecs, RecCnt, RowCnt, KeyCount, RowIndex As Integer
        Public Recordset As DbDataReader
        Public Pager As cPrevNextPager

        Public Sub New(ByVal page As CityDictionarylist)
            MyBase.New(page, page.CityDictionary)
        End Sub

        Private ReadOnly Property Session As SessionState.HttpSessionState
            Get
                Return Page.Session
            End Get
        End Property

        Public Sub Page_Main()
            Dim request = Page.Request
            AddPrintOption("CityDictionarylist.aspx?export=print")
            ' Each link column shows only when the anonymous level's permission has the matching
            ' bit.
            ListOptions.Add("view").Visible = Page.Security.CanView
            ListOptions.Add("edit").Visible = Page.Security.CanEdit
            ListOptions.Add("delete").Visible = Page.Security.CanDelete
            ' ew_ConvertToInt gives 0 for missing or non-numeric input, so only a positive size is
            ' kept; RecPerPage=50 stores 50 and resets the session start to 1.
            Dim recPerPage = ew_ConvertToInt(request.QueryString("RecPerPage"))
            If recPerPage > 0 Then
                Session("CityDictionary_RecPerPage") = recPerPage
                Session("CityDictionary_start") = 1
            End If
            If Session("CityDictionary_RecPerPage") IsNot Nothing Then DisplayRecs = CInt(Session("CityDictionary_RecPerPage"))
            If ew_NotEmpty(request.QueryString("order")) Then
                Session("CityDictionary_order") = request.QueryString("order")
                ' Anything but exactly DESC becomes ASC, so only these two words are stored as
                ' direction.
                Session("CityDictionary_ordertype") = If(request.QueryString("ordertype") = "DESC", "DESC", "ASC")
            End If
            ' Runs on each request, so an earlier sort persists from the session; a field gets the
            ' stored direction only when sortable and its FldVar equals the stored order, and all
            ' others are cleared.
            For Each fld In Table.Fields
                fld.Sort = If(fld.Sortable AndAlso fld.FldVar = Convert.ToString(Session("CityDictionary_order")), Convert.ToString(Session("CityDictionary_ordertype")), "")
            Next
        End Sub

        ' StartRec from start=N, from pageno=P, or from the session; then kept between 1 and
        ' TotalRecs, on the first record of its page.
        Public Sub SetUpStartRec()
            Dim request = Page.Request
            ' start= wins over pageno=, which wins over the session; with none, StartRec keeps its
            ' prior value.
            If ew_NotEmpty(request.QueryString("start")) Then
                StartRec = ew_ConvertToInt(request.QueryString("start"))
            ElseIf ew_NotEmpty(request.QueryString("pageno")) Then
                ' pageno=3 with 20 rows a page gives (3-1)*20+1 = 41.
                StartRec = (ew_ConvertToInt(request.QueryString("pageno")) - 1) * DisplayRecs + 1
            ElseIf Session("CityDictionary_start") IsNot Nothing Then
                StartRec = CInt(Session("CityDictionary_start"))
            End If
            ' Needs TotalRecs set first, by LoadRecordset. The upper clamp precedes the lower one,
            ' so an empty table (TotalRecs 0) still ends at 1.
            If StartRec > TotalRecs Then StartRec = TotalRecs
            If StartRec < 1 Then StartRec = 1
            ' Integer division snaps to the page's first record: with 20 a page and 45 rows,
            ' start=50 clamps to 45 and snaps to ((45-1)\20)*20+1 = 41.
            StartRec = ((StartRec - 1) \ DisplayRecs) * DisplayRecs + 1
            Session("CityDictionary_start") = StartRec
        End Sub

        ' Counts the rows into TotalRecs and returns a reader over all of them, sorted; without
        ' list permission, none.
        Public Function LoadRecordset() As DbDataReader
            ' Without list permission TotalRecs is left as it was and the caller gets Nothing.
            If Not Page.Security.CanList Then Return Nothing
            TotalRecs = ew_ConvertToInt(Page.Conn.ExecuteScalar("SELECT COUNT(*) FROM [CityDictionary]"))
            ' The first field with a Sort wins, as Page_Main set it from the session; with none,
            ' the two key columns order the rows.
            Dim sortField = Table.Fields.Find(Function(fld) fld.Sort <> "")
            ' Only a field's own FldName and the stored ASC or DESC reach the ORDER BY text.
            Dim orderBy = If(sortField Is Nothing, "[CityID], [LanguageID]", "[" & sortField.FldName & "] " & sortField.Sort)
            Return Page.Conn.GetDataReader("SELECT * FROM [CityDictionary] ORDER BY " & orderBy)
        End Function

        ' The current row's view, edit and delete links.
        Public Sub RenderListOptions()
            Dim tbl = CType(Table, cCityDictionary)
            ' Reads both key fields' CurrentValue, so it must run per row after that row is
            ' loaded; &amp; is the ampersand escaped for the href, so CityID 4 and LanguageID 2
            ' give ?CityID=4&amp;LanguageID=2.
            Dim keys = "?CityID=" & HttpUtility.UrlEncode(Convert.ToString(tbl.CityID.CurrentValue)) & "&amp;LanguageID=" & HttpUtility.UrlEncode(Convert.ToString(tbl.LanguageID.CurrentValue))
            ListOptions("view").Body = "<a class=""ewRowLink"" href=""CityDictionaryview.aspx" & keys & """>" & Page.Language.Phrase("ViewLink") & "</a>"
            ListOptions("edit").Body = "<a class=""ewRowLink"" href=""CityDictionaryedit.aspx" & keys & """>" & Page.Language.Phrase("EditLink") & "</a>"
            ListOptions("delete").Body = "<a class=""ewRowLink"" href=""CityDictionarydelete.aspx" & keys & """>" & Page.Language.Phrase("DeleteLink") & "</a>"
        End Sub
    End Class
End Class
