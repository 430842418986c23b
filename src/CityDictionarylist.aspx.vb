' Renders a paged, sortable HTML grid of CityDictionary records inside a master page, writing the
' markup straight to an HtmlTextWriter instead of building server controls. The constructor fixes
' the page path and, for the first instance only, loads the shared string resource and
' file-dependency list. FrameworkInitialize hands both to each instance and builds the control
' tree, whose content template points rendering at __RenderContent. __RenderContent loads the
' recordset, settles the StartRec/StopRec window, writes an upper pager, the header row and one
' row per record in the window, then closes the reader and writes a lower pager. State passes
' between these steps through CityDictionary_list and CityDictionary, so their members must be set
' in the order shown; a non-empty Export value switches to export output, and ExportAll with
' export emits every record.
Imports System.Web
Imports System.Web.UI

Namespace ASP
    ''' <summary>
    ''' Page class served for ~/Admin/CityDictionarylist.aspx. It derives from
    ''' Global.CityDictionarylist and reaches CityDictionary_list, CityDictionary, Language and
    ''' Security by name, reading and writing their members in a fixed order during rendering.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class CityDictionarylist
        Inherits Global.CityDictionarylist

        ''' <summary>
        ''' Shared across all instances of this page, so the resource read and dependency wrapping
        ''' in the constructor run once rather than on every request.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Set by ReadStringResource in the first constructor and passed to
        ''' SetStringResourcePointer in FrameworkInitialize, so WriteUTF8ResourceString calls in
        ''' __RenderContent can copy literal blocks by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Wrapped list of the six files this page depends on, built once and attached to each
        ''' instance in FrameworkInitialize through AddWrappedFileDependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Runs per request. It sets the virtual path, does the shared one-time setup when needed,
        ''' and sets the script timeout on every instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Set before ReadStringResource and the dependency list, and it matches the first
            ' dependency entry, so all of them refer to the same page under ~/Admin.
            Me.AppRelativeVirtualPath = "~/Admin/CityDictionarylist.aspx"
            ' Only the first instance to reach here finds the flag False; later instances reuse
            ' the shared resource and dependency objects.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' New String(5) {} makes six slots, indices 0 through 5, one for each dependency
                ' assigned below; adding a dependency means raising this bound as well.
                Dim dependencies As String() = New String(5) {}
                dependencies(0) = "~/Admin/CityDictionarylist.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/CityDictionarylist.aspx.vb"
                ' The wrapped object, not the raw array, is kept, because FrameworkInitialize
                ' passes it straight to AddWrappedFileDependencies.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' Set only after both shared fields are filled, so an exception earlier in the
                ' block leaves the flag False and the next instance tries again.
                __initialized = True
            End If
            ' Outside the one-time block, so it applies to every request. ScriptTimeout counts
            ' seconds, so 30,000,000 is roughly 347 days, which in practice lifts the limit for
            ' long list or export runs.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Invoked through the content template registered in __BuildControlTree. It adds no child
        ''' controls; it only tells the container to render by calling __RenderContent.
        ''' </summary>
        Private Sub __BuildControlContent(ByVal __ctrl As Control)
            ' With this delegate set, everything inside the content region comes from
            ' __RenderContent writing to the supplied HtmlTextWriter.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
        End Sub

        ''' <summary>
        ''' Writes the whole content region in one pass. Order matters: the recordset is loaded and
        ''' the start record fixed before any pager is built, the reader is walked forward once and
        ''' is closed before the lower pager, and each row's attributes are reset and rebuilt before
        ''' that row is written.
        ''' </summary>
        Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf)
            ' ew_Empty on Export is true only for normal on-screen viewing; in export mode the
            ' page skips the client script blocks, pagers and add links and writes just the grid.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CityDictionary.Export) Then
                ' Copies a fixed block of literal markup from the page's string resource; the
                ' numbers are an offset and length into that resource, and the final True marks
                ' the block as ASCII-only for the writer.
                Me.WriteUTF8ResourceString(__w, 2978, 565, True)
                ' Written between the two resource blocks, so it lands inside the script they
                ' frame; moving any of the three writes breaks that script.
                __w.Write(vbCrLf & "CityDictionary_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 3543, 1296, True)
            End If
            ' Runs before anything reads TotalRecs or the reader. The reader filled here is walked
            ' forward later, so it can be read through only once in this method.
            CityDictionary_list.Recordset = CityDictionary_list.LoadRecordset()
            ' Reset to the first record on every render; SetUpStartRec on the next lines may move
            ' it to the requested page.
            CityDictionary_list.StartRec = 1
            ' A page size of zero or less means show everything: with TotalRecs 137, DisplayRecs
            ' becomes 137 and the grid is one page.
            If CityDictionary_list.DisplayRecs <= 0 Then CityDictionary_list.DisplayRecs = CityDictionary_list.TotalRecs
            ' By De Morgan, SetUpStartRec is skipped only when ExportAll is set and Export is
            ' non-empty; an all-records export therefore keeps StartRec at 1, while a normal view
            ' or a page-only export picks up the requested start.
            If Not CityDictionary.ExportAll OrElse Not AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CityDictionary.Export) Then CityDictionary_list.SetUpStartRec()
            ' Title paragraph: the localized view-type phrase, then the table caption, then export
            ' links on the same line.
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeVIEW"))
            __w.Write(CityDictionary.TableCaption)
            __w.Write(vbCrLf & "&nbsp;&nbsp;")
            ' Called with no writer argument, at the point where its markup belongs between the
            ' caption and the closing paragraph tag.
            CityDictionary_list.ExportOptions.Render("body")
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' Page header first, then any pending message, both before the grid table opens.
            CityDictionary_list.ShowPageHeader()
            CityDictionary_list.ShowMessage()
            ' Outer grid table; its cell stays open through the upper panel, the grid form and the
            ' lower panel, and is closed near the end of this method.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            ' Upper panel with pager and add link, written only for on-screen viewing.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CityDictionary.Export) Then
                __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                ' The pager form is hidden in gridadd and gridedit modes, where paging away would
                ' leave the grid being edited.
                If CityDictionary.CurrentAction <> "gridadd" AndAlso CityDictionary.CurrentAction <> "gridedit" Then
                    __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' Created only if not already set; the lower panel checks the same property,
                    ' so both pagers share this one instance, built from StartRec, DisplayRecs and
                    ' TotalRecs.
                    If CityDictionary_list.Pager Is Nothing Then CityDictionary_list.Pager = New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(CityDictionary_list.StartRec, CityDictionary_list.DisplayRecs, CityDictionary_list.TotalRecs)
                    ' A positive record count draws the full pager; otherwise a single status
                    ' phrase is written in its place.
                    If CityDictionary_list.Pager.RecordCount > 0 Then
                        __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Page"))
                        __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                        ' Each of the four navigation buttons is a link when enabled and a greyed
                        ' image without a link when not, so the user can never request a page
                        ' outside the pager's range.
                        If CityDictionary_list.Pager.FirstButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            ' start= is written straight after PageUrl, so the link only forms a
                            ' valid query string if PageUrl already ends with a query separator.
                            __w.Write(CityDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CityDictionary_list.Pager.FirstButton.Start)
                            __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerFirst"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                        If CityDictionary_list.Pager.PrevButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(CityDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CityDictionary_list.Pager.PrevButton.Start)
                            __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerPrevious"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        ' Text input named pageno shows the current page; the surrounding form has
                        ' no action or method, so a submit sends its fields back to this page as a
                        ' GET query.
                        __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                        __w.Write("pageno")
                        __w.Write(""" id=""")
                        __w.Write("pageno")
                        __w.Write(""" value=""")
                        __w.Write(CityDictionary_list.Pager.CurrentPage)
                        __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                        ' Next and last buttons follow the same enabled/disabled pattern as first
                        ' and previous, each linking with its own Start value.
                        If CityDictionary_list.Pager.NextButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(CityDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CityDictionary_list.Pager.NextButton.Start)
                            __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerNext"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                        If CityDictionary_list.Pager.LastButton.Enabled Then
                            __w.Write(vbCrLf & vbTab & "<td><a href=""")
                            __w.Write(CityDictionary_list.PageUrl)
                            __w.Write("start=")
                            __w.Write(CityDictionary_list.Pager.LastButton.Start)
                            __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                        Else
                            __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                            __w.Write(Language.Phrase("PagerLast"))
                            __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                        End If
                        __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        ' Total page count comes from the pager, not from a division here, so both
                        ' pagers show the same count.
                        __w.Write(CityDictionary_list.Pager.PageCount)
                        __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                        __w.Write(Language.Phrase("Record"))
                        __w.Write("&nbsp;")
                        ' The record range text is the pager's FromIndex, ToIndex and RecordCount,
                        ' each wrapped in localized phrases and non-breaking spaces.
                        __w.Write(CityDictionary_list.Pager.FromIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("To"))
                        __w.Write("&nbsp;")
                        __w.Write(CityDictionary_list.Pager.ToIndex)
                        __w.Write("&nbsp;")
                        __w.Write(Language.Phrase("Of"))
                        __w.Write("&nbsp;")
                        __w.Write(CityDictionary_list.Pager.RecordCount)
                        __w.Write("</span>" & vbCrLf)
                    Else
                        ' With no records, the message depends on permission first: users without
                        ' list permission see NoPermission whatever the search state.
                        If Security.CanList Then
                            ' The literal condition 0=101 can never be true; this comparison
                            ' treats it as the mark that no search criteria have been entered yet,
                            ' so the prompt differs from the plain no-record message.
                            If CityDictionary_list.SearchWhere = "0=101" Then
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("EnterSearchCriteria"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoRecord"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        Else
                            __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("NoPermission"))
                            __w.Write("</span>" & vbCrLf & vbTab)
                        End If
                    End If
                    __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    ' The page-size selector appears only when there is at least one record.
                    If CityDictionary_list.TotalRecs > 0 Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                        __w.Write(Language.Phrase("RecordsPerPage"))
                        ' The hidden t field names the table, so the GET submit triggered by the
                        ' selector carries both t and RecPerPage back to this page.
                        __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""CityDictionary"" />" & vbCrLf & "<select name=""")
                        __w.Write("RecPerPage")
                        __w.Write(""" id=""")
                        __w.Write("RecPerPage")
                        ' Changing the selection submits the pager form at once; there is no
                        ' separate button.
                        __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                        ' Each option is marked selected only on an exact match; any other page
                        ' size, such as 137 from the show-all case, leaves none marked, so the
                        ' browser shows the first option, 20.
                        If CityDictionary_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                        __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                        If CityDictionary_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                        __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                        If CityDictionary_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                        __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                End If
                __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                ' The add link is written only when the current user has add permission.
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                    __w.Write(CityDictionary_list.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("AddLink"))
                    __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
            End If
            ' Main POST form wrapping the grid; its hidden t field repeats the table name, and the
            ' form and middle-panel div are closed after the grid whether or not any rows were
            ' written.
            __w.Write(vbCrLf & "<form name=""fCityDictionarylist"" id=""fCityDictionarylist"" class=""ewForm"" method=""post"">" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""CityDictionary"" />" & vbCrLf & "<div id=""gmp_CityDictionary"" class=""ewGridMiddlePanel"">" & vbCrLf)
            ' With no records the form stays empty; the status message was already written in the
            ' upper panel.
            If CityDictionary_list.TotalRecs > 0 Then
                ' The data-row attributes name the CSS classes for highlighted, selected and
                ' edited rows, read by the client-side row handlers set on each row below.
                __w.Write(vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
                ' Written as-is between the table tag and its thead, so it can inject captions or
                ' column groups.
                __w.Write(CityDictionary.TableCustomInnerHtml)
                __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
                ' List options are prepared before the left-hand header cells are rendered, so the
                ' option columns exist when the header is drawn.
                CityDictionary_list.RenderListOptions()
                CityDictionary_list.ListOptions.Render("header", "left")
                ' Each field gets a header cell only when Visible; an empty SortUrl gives a plain
                ' caption, otherwise a clickable header calling ew_Sort with the sort URL.
                If CityDictionary.CityID.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.CityID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.CityID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.CityID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.CityID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        ' Only ASC and DESC draw an arrow; any other Sort value leaves the
                        ' 10-pixel cell empty, showing the column as unsorted.
                        If CityDictionary.CityID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.CityID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Header cells must stay in the same order as the body cells below, CityID,
                ' LanguageID, zName, Summary, Details, UserID_Add, Date_Add, UserID_Edit,
                ' Date_Edit, and use the same Visible checks, or captions drift off their columns.
                If CityDictionary.LanguageID.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.LanguageID) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.LanguageID.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.LanguageID))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.LanguageID.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.LanguageID.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.LanguageID.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' zName follows the same sortable-header pattern; its SortUrl is computed once for
                ' the test and again for the link.
                If CityDictionary.zName.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.zName) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.zName.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.zName))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.zName.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.zName.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.zName.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Summary and Details headers repeat the pattern with no field-specific handling.
                If CityDictionary.Summary.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.Summary) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.Summary.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.Summary))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.Summary.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.Summary.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.Summary.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If CityDictionary.Details.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.Details) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.Details.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.Details))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.Details.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.Details.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.Details.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' The add and edit user and date columns come last among the fields, before the
                ' right-hand option cells.
                If CityDictionary.UserID_Add.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.UserID_Add) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.UserID_Add.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.UserID_Add))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.UserID_Add.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.UserID_Add.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.UserID_Add.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If CityDictionary.Date_Add.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.Date_Add) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.Date_Add.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.Date_Add))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.Date_Add.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.Date_Add.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.Date_Add.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If CityDictionary.UserID_Edit.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.UserID_Edit) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.UserID_Edit.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.UserID_Edit))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.UserID_Edit.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.UserID_Edit.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.UserID_Edit.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                If CityDictionary.Date_Edit.Visible Then
                    If CityDictionary.SortUrl(CityDictionary.Date_Edit) = "" Then
                        __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                        __w.Write(CityDictionary.Date_Edit.FldCaption)
                        __w.Write("</td>" & vbCrLf & vbTab)
                    Else
                        __w.Write(vbCrLf & vbTab & vbTab & "<td><div class=""ewPointer"" onmousedown=""ew_Sort(event,'")
                        __w.Write(CityDictionary.SortUrl(CityDictionary.Date_Edit))
                        __w.Write("',1);"">" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                        __w.Write(CityDictionary.Date_Edit.FldCaption)
                        __w.Write("</td><td style=""width: 10px;"">")
                        If CityDictionary.Date_Edit.Sort = "ASC" Then
                            __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                        ElseIf CityDictionary.Date_Edit.Sort = "DESC" Then
                            __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                        End If
                        __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                    End If
                End If
                ' Right-hand option headers close the header row, matching the right-hand option
                ' cells written at the end of each body row.
                CityDictionary_list.ListOptions.Render("header", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
                ' StopRec is the last record number to write. An export of all records takes every
                ' row; otherwise it is StartRec + DisplayRecs - 1 capped at TotalRecs: with
                ' StartRec 21 and DisplayRecs 20, TotalRecs 45 gives 40, and TotalRecs 35 gives
                ' 35.
                If CityDictionary.ExportAll AndAlso AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CityDictionary.Export) Then
                    CityDictionary_list.StopRec = CityDictionary_list.TotalRecs
                Else
                    If CityDictionary_list.TotalRecs > CityDictionary_list.StartRec + CityDictionary_list.DisplayRecs - 1 Then
                        CityDictionary_list.StopRec = CityDictionary_list.StartRec + CityDictionary_list.DisplayRecs - 1
                    Else
                        CityDictionary_list.StopRec = CityDictionary_list.TotalRecs
                    End If
                End If
                ' Set once the reader runs out, so later loop passes stop calling Read.
                Dim eof As Boolean
                ' The reader only moves forward, so rows before StartRec are consumed and counted
                ' here; RecCnt is not reset in this method and grows from whatever value it
                ' already holds, once per successful Read.
                If CityDictionary_list.Recordset IsNot Nothing AndAlso CityDictionary_list.Recordset.HasRows Then
                    For i As Integer = 1 To CityDictionary_list.StartRec - 1
                        If CityDictionary_list.Recordset.Read() Then
                            CityDictionary_list.RecCnt += 1
                        End If
                    Next
                ElseIf Not CityDictionary.AllowAddDeleteRow AndAlso CityDictionary_list.StopRec = 0 Then
                    CityDictionary_list.StopRec = CityDictionary.GridAddRowCount
                End If
                ' One RenderRow pass with RowType 6 runs before the loop, separate from the
                ' per-row passes with RowType 1; attributes are reset first so this pass starts
                ' clean.
                CityDictionary.RowType = 6
                CityDictionary.ResetAttrs()
                CityDictionary_list.RenderRow()
                ' RowCnt counts rows actually written on this page, starting from 1, and feeds the
                ' row anchor names.
                CityDictionary_list.RowCnt = 0
                eof = False
                ' The loop ends only when RecCnt reaches StopRec. With StartRec 21, the skip loop
                ' leaves RecCnt at 20 and the loop runs for records 21 through StopRec.
                While CityDictionary_list.RecCnt < CityDictionary_list.StopRec
                    ' In gridadd mode nothing is read; otherwise Read runs until it first returns
                    ' False, after which eof stays True and the loop keeps counting without
                    ' reading.
                    If CityDictionary.CurrentAction <> "gridadd" AndAlso Not eof Then eof = Not CityDictionary_list.Recordset.Read()
                    CityDictionary_list.RecCnt += 1
                    ' Records before StartRec only advance the counter; from StartRec on, each
                    ' pass writes one table row.
                    If CityDictionary_list.RecCnt >= CityDictionary_list.StartRec Then
                        CityDictionary_list.RowCnt += 1
                        ' KeyCount is set from RowIndex for each written row, converted with
                        ' ew_ConvertToInt.
                        CityDictionary_list.KeyCount = AspNetMaker9_Travel_System_Centralized.ew_ConvertToInt(CityDictionary_list.RowIndex)
                        ' Attributes and CSS class from the previous row are cleared first, so
                        ' nothing carries over from one row to the next.
                        CityDictionary.ResetAttrs()
                        CityDictionary.CssClass = ""
                        ' In gridadd mode no values are loaded from the reader, since none was
                        ' read on this pass.
                        If CityDictionary.CurrentAction <> "gridadd" Then
                            CityDictionary_list.LoadRowValues(CityDictionary_list.Recordset)
                        End If
                        ' RowType and the mouse handlers must be set before RenderRow and before
                        ' RowAttributes is written, so the row tag carries the hover and click
                        ' handlers.
                        CityDictionary.RowType = 1
                        ' The two-dimensional array holds name and value pairs, one per attribute:
                        ' onmouseover, onmouseout and onclick, each calling a client function with
                        ' the event and the row.
                        AspNetMaker9_Travel_System_Centralized.ew_SetAttr(CityDictionary.RowAttrs, New String(,) {{"onmouseover", "ew_MouseOver(event, this);"}, {"onmouseout", "ew_MouseOut(event, this);"}, {"onclick", "ew_Click(event, this);"}})
                        CityDictionary_list.RenderRow()
                        ' List options are rebuilt after RenderRow, so they reflect the values
                        ' just loaded for this row.
                        CityDictionary_list.RenderListOptions()
                        __w.Write(vbCrLf & vbTab & "<tr")
                        __w.Write(CityDictionary.RowAttributes)
                        __w.Write(">" & vbCrLf)
                        ' Left-hand option cells come first in each row, matching the left option
                        ' headers.
                        CityDictionary_list.ListOptions.Render("body", "left")
                        ' Each visible field writes a cell with its CellAttributes, then a div
                        ' with ViewAttributes around the formatted ListViewValue.
                        If CityDictionary.CityID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.CityID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.CityID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.CityID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<a name=""")
                            ' The CityID cell also carries a named anchor PageObjName_row_N, for
                            ' example ..._row_3 on the third row written, so links can jump to a
                            ' row; it is written only when CityID is visible.
                            __w.Write(CityDictionary_list.PageObjName & "_row_" & CityDictionary_list.RowCnt)
                            __w.Write(""" id=""")
                            __w.Write(CityDictionary_list.PageObjName & "_row_" & CityDictionary_list.RowCnt)
                            __w.Write("""></a></td>" & vbCrLf & vbTab)
                        End If
                        If CityDictionary.LanguageID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.LanguageID.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.LanguageID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.LanguageID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' The remaining field cells follow the same cell, div and value pattern
                        ' without anchors, in the header order.
                        If CityDictionary.zName.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.zName.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.zName.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.zName.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If CityDictionary.Summary.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.Summary.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.Summary.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.Summary.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If CityDictionary.Details.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.Details.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.Details.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.Details.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If CityDictionary.UserID_Add.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.UserID_Add.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.UserID_Add.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.UserID_Add.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If CityDictionary.Date_Add.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.Date_Add.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.Date_Add.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.Date_Add.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Edit user and date cells come last among the fields, matching the last
                        ' two header cells.
                        If CityDictionary.UserID_Edit.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.UserID_Edit.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.UserID_Edit.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.UserID_Edit.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If CityDictionary.Date_Edit.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(CityDictionary.Date_Edit.CellAttributes)
                            __w.Write(">" & vbCrLf & "<div")
                            __w.Write(CityDictionary.Date_Edit.ViewAttributes)
                            __w.Write(">")
                            __w.Write(CityDictionary.Date_Edit.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Right-hand option cells close each row, matching the right option
                        ' headers.
                        CityDictionary_list.ListOptions.Render("body", "right")
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                    End If
                End While
                ' The table is closed only inside the TotalRecs check, matching where it was
                ' opened.
                __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            End If
            ' Always written, closing the middle panel div and the grid form opened before the
            ' record check.
            __w.Write(vbCrLf & "</div>" & vbCrLf & "</form>" & vbCrLf)
            ' The reader is closed and disposed as soon as the rows are written; the lower pager
            ' below uses only the pager's stored counts.
            If CityDictionary_list.Recordset IsNot Nothing Then
                CityDictionary_list.Recordset.Close()
                CityDictionary_list.Recordset.Dispose()
            End If
            ' The lower panel needs both records and on-screen viewing, unlike the upper panel,
            ' which also appears with no records to show the status message.
            If CityDictionary_list.TotalRecs > 0 Then
                If AspNetMaker9_Travel_System_Centralized.ew_Empty(CityDictionary.Export) Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    ' Same gridadd and gridedit rule as the upper pager.
                    If CityDictionary.CurrentAction <> "gridadd" AndAlso CityDictionary.CurrentAction <> "gridedit" Then
                        __w.Write(vbCrLf & "<form name=""ewpagerform"" id=""ewpagerform"" class=""ewForm"">" & vbCrLf & "<table border=""0"" cellspacing=""0"" cellpadding=""0"" class=""ewPager"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                        ' Normally finds the pager built for the upper panel and reuses it; it is
                        ' created here only if the upper pager block did not run.
                        If CityDictionary_list.Pager Is Nothing Then CityDictionary_list.Pager = New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(CityDictionary_list.StartRec, CityDictionary_list.DisplayRecs, CityDictionary_list.TotalRecs)
                        ' The status messages in the else branch appear here only when the pager
                        ' reports no records while TotalRecs is above zero.
                        If CityDictionary_list.Pager.RecordCount > 0 Then
                            __w.Write(vbCrLf & vbTab & "<table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td><span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Page"))
                            __w.Write("&nbsp;</span></td>" & vbCrLf & "<!--first page button-->" & vbCrLf & vbTab)
                            ' Navigation buttons repeat the upper pager's rules, so both ends of
                            ' the grid offer the same links.
                            If CityDictionary_list.Pager.FirstButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CityDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CityDictionary_list.Pager.FirstButton.Start)
                                __w.Write("""><img src=""aspximages/first.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/firstdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerFirst"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--previous page button-->" & vbCrLf & vbTab)
                            If CityDictionary_list.Pager.PrevButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CityDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CityDictionary_list.Pager.PrevButton.Start)
                                __w.Write("""><img src=""aspximages/prev.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/prevdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerPrevious"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            ' The lower pager writes its own input named pageno, so the page holds
                            ' two fields with that name, one in each pager form.
                            __w.Write(vbCrLf & "<!--current page number-->" & vbCrLf & vbTab & "<td><input type=""text"" name=""")
                            __w.Write("pageno")
                            __w.Write(""" id=""")
                            __w.Write("pageno")
                            __w.Write(""" value=""")
                            __w.Write(CityDictionary_list.Pager.CurrentPage)
                            __w.Write(""" size=""4"" /></td>" & vbCrLf & "<!--next page button-->" & vbCrLf & vbTab)
                            If CityDictionary_list.Pager.NextButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CityDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CityDictionary_list.Pager.NextButton.Start)
                                __w.Write("""><img src=""aspximages/next.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/nextdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerNext"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            __w.Write(vbCrLf & "<!--last page button-->" & vbCrLf & vbTab)
                            If CityDictionary_list.Pager.LastButton.Enabled Then
                                __w.Write(vbCrLf & vbTab & "<td><a href=""")
                                __w.Write(CityDictionary_list.PageUrl)
                                __w.Write("start=")
                                __w.Write(CityDictionary_list.Pager.LastButton.Start)
                                __w.Write("""><img src=""aspximages/last.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerLast"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></a></td>" & vbTab & vbCrLf & vbTab)
                            Else
                                __w.Write(vbCrLf & vbTab & "<td><img src=""aspximages/lastdisab.gif"" alt=""")
                                __w.Write(Language.Phrase("PagerLast"))
                                __w.Write(""" width=""16"" height=""16"" border=""0""></td>" & vbCrLf & vbTab)
                            End If
                            ' The page count and record range use the same pager values as the
                            ' upper panel.
                            __w.Write(vbCrLf & vbTab & "<td><span class=""aspnetmaker"">&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(CityDictionary_list.Pager.PageCount)
                            __w.Write("</span></td>" & vbCrLf & vbTab & "</tr></table>" & vbCrLf & vbTab & "</td>" & vbTab & vbCrLf & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & "<td>" & vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                            __w.Write(Language.Phrase("Record"))
                            __w.Write("&nbsp;")
                            __w.Write(CityDictionary_list.Pager.FromIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("To"))
                            __w.Write("&nbsp;")
                            __w.Write(CityDictionary_list.Pager.ToIndex)
                            __w.Write("&nbsp;")
                            __w.Write(Language.Phrase("Of"))
                            __w.Write("&nbsp;")
                            __w.Write(CityDictionary_list.Pager.RecordCount)
                            __w.Write("</span>" & vbCrLf)
                        Else
                            If Security.CanList Then
                                If CityDictionary_list.SearchWhere = "0=101" Then
                                    __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                    __w.Write(Language.Phrase("EnterSearchCriteria"))
                                    __w.Write("</span>" & vbCrLf & vbTab)
                                Else
                                    __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                    __w.Write(Language.Phrase("NoRecord"))
                                    __w.Write("</span>" & vbCrLf & vbTab)
                                End If
                            Else
                                __w.Write(vbCrLf & vbTab & "<span class=""aspnetmaker"">")
                                __w.Write(Language.Phrase("NoPermission"))
                                __w.Write("</span>" & vbCrLf & vbTab)
                            End If
                        End If
                        __w.Write(vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        If CityDictionary_list.TotalRecs > 0 Then
                            ' The lower page-size selector mirrors the upper one and submits the
                            ' same t and RecPerPage fields.
                            __w.Write(vbCrLf & vbTab & vbTab & "<td>&nbsp;&nbsp;&nbsp;&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><table border=""0"" cellspacing=""0"" cellpadding=""0""><tr><td>")
                            __w.Write(Language.Phrase("RecordsPerPage"))
                            __w.Write("&nbsp;</td><td>" & vbCrLf & "<input type=""hidden"" id=""t"" name=""t"" value=""CityDictionary"" />" & vbCrLf & "<select name=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" id=""")
                            __w.Write("RecPerPage")
                            __w.Write(""" onchange=""this.form.submit();"" class=""aspnetmaker"">" & vbCrLf & "<option value=""20""")
                            If CityDictionary_list.DisplayRecs = 20 Then __w.Write(" selected=""selected""")
                            __w.Write(">20</option>" & vbCrLf & "<option value=""50""")
                            If CityDictionary_list.DisplayRecs = 50 Then __w.Write(" selected=""selected""")
                            __w.Write(">50</option>" & vbCrLf & "<option value=""100""")
                            If CityDictionary_list.DisplayRecs = 100 Then __w.Write(" selected=""selected""")
                            __w.Write(">100</option>" & vbCrLf & "</select></td></tr></table>" & vbCrLf & vbTab & vbTab & "</td>" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "</form>" & vbCrLf)
                    End If
                    ' The add link repeats at the bottom under the same add-permission check.
                    __w.Write(vbCrLf & "<div class=""aspnetmaker"">" & vbCrLf)
                    If Security.CanAdd Then
                        __w.Write(vbCrLf & "<a class=""ewGridLink"" href=""")
                        __w.Write(CityDictionary_list.AddUrl)
                        __w.Write(""">")
                        __w.Write(Language.Phrase("AddLink"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' Closes the outer grid table opened before the upper panel, in every mode.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            ' Footer goes after the grid table and before the closing script block.
            CityDictionary_list.ShowPageFooter()
            ' The closing resource block is written only for on-screen viewing, matching the
            ' opening blocks skipped in export mode.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(CityDictionary.Export) Then Me.WriteUTF8ResourceString(__w, 4839, 270, True)
        End Sub

        ''' <summary>
        ''' Builds the page's control tree. The code page is set to 65001, which is UTF-8, the
        ''' master page is named, culture is initialized, and the single content template is
        ''' registered under the name Content.
        ''' </summary>
        Private Sub __BuildControlTree(ByVal __ctrl As CityDictionarylist)
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' The template wraps __BuildControlContent, so when the master page instantiates the
            ' Content region, its rendering is redirected to __RenderContent.
            Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As IParserAccessor = __ctrl
            ' The page itself receives only a newline literal; all visible content comes through
            ' the master page and the content template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        ''' <summary>
        ''' Base initialization runs first; the string resource pointer is then set before the tree
        ''' is built, so resource writes in __RenderContent have data, and the shared file
        ''' dependencies are attached last.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed value the page framework uses to identify this page type.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1267122015
        End Function

        ''' <summary>
        ''' Hands the request to the base page, which runs the page life cycle, including the
        ''' content rendering above.
        ''' </summary>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
