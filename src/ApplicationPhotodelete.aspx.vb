' Renders a confirmation page for deleting ApplicationPhoto records inside the Admin master page,
' using the page state and helpers it inherits from the global ApplicationPhotodelete class. The
' first instance reads a shared string resource and a wrapped list of file dependencies into
' shared fields, and later instances reuse them. FrameworkInitialize then points the page at that
' resource and attaches a content template whose render delegate, __RenderContent, writes the
' whole body. That method loads the recordset, sends the user to the list page when it is empty,
' and writes a post-back form. The form carries one hidden key per record and a read-only grid of
' the rows to be deleted.
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI

Namespace ASP
''' <summary>
''' Fills in the markup side of the inherited page, using its ApplicationPhoto_delete,
''' ApplicationPhoto and Language members.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class ApplicationPhotodelete
    Inherits Global.ApplicationPhotodelete

    ''' <summary>
    ''' Set after the first constructor has filled the other two shared fields, so later instances
    ''' skip that work.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the resource block from which WriteUTF8ResourceString copies static markup by offset
    ''' and length.
    ''' </summary>
    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/Admin/ApplicationPhotodelete.aspx"
        ' Only the first constructed instance reads the resource and builds the dependency list.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' The bound of 5 gives six slots, indices 0 to 5, one per file below.
            Dim dependencies(5) As String
            dependencies(0) = "~/Admin/ApplicationPhotodelete.aspx"
            dependencies(1) = "~/Admin/ewmenu.ascx"
            dependencies(2) = "~/Admin/ewmenu.ascx.vb"
            dependencies(3) = "~/Admin/masterpage.master"
            dependencies(4) = "~/Admin/masterpage.master.vb"
            dependencies(5) = "~/Admin/ApplicationPhotodelete.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds and is set again on every construction, not only the first.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlContent(ByVal __ctrl As Control)
        ' The content placeholder gets no child controls; its output comes entirely from
        ' __RenderContent.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
    End Sub

    Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' Copies a fixed slice of the shared resource straight into the output.
        Me.WriteUTF8ResourceString(__w, 13490, 595, True)
        __w.Write(vbCrLf & "ApplicationPhoto_delete.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
        Me.WriteUTF8ResourceString(__w, 14085, 356, True)
        ' The recordset must be loaded before TotalRecs is tested and before the row loop reads
        ' from it.
        ApplicationPhoto_delete.Recordset = ApplicationPhoto_delete.LoadRecordset()
        ' With zero or fewer records, the reader is closed and disposed, and Page_Terminate
        ' receives the list page URL.
        If ApplicationPhoto_delete.TotalRecs <= 0 Then
            If ApplicationPhoto_delete.Recordset IsNot Nothing Then
                ApplicationPhoto_delete.Recordset.Close()
                ApplicationPhoto_delete.Recordset.Dispose()
            End If
            ApplicationPhoto_delete.Page_Terminate("ApplicationPhotolist.aspx")
        End If
        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
        __w.Write(Language.Phrase("Delete"))
        __w.Write("&nbsp;")
        __w.Write(Language.Phrase("TblTypeTABLE"))
        __w.Write(ApplicationPhoto.TableCaption)
        __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
        __w.Write(ApplicationPhoto.ReturnUrl)
        __w.Write(""">")
        __w.Write(Language.Phrase("GoBack"))
        __w.Write("</a></p>" & vbCrLf)
        ApplicationPhoto_delete.ShowPageHeader()
        ApplicationPhoto_delete.ShowMessage()
        ' The form has no action attribute, so it posts back to this page with t and a_delete set.
        __w.Write(vbCrLf & "<form method=""post"">" & vbCrLf & "<p />" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""ApplicationPhoto"" />" & vbCrLf & "<input type=""hidden"" name=""a_delete"" id=""a_delete"" value=""D"" />" & vbCrLf)
        Dim key As Object
        Dim keyString As String
        ' Writes one hidden key_m input per key. An array key is joined with commas, so {"3","7"}
        ' becomes "3,7", and any other key is converted to a string.
        For Each key In ApplicationPhoto_delete.RecKeys
            If IsArray(key) Then keyString = String.Join(",", CType(key, String())) Else keyString = Convert.ToString(key)
            __w.Write(vbCrLf & "<input type=""hidden"" name=""key_m"" id=""key_m"" value=""")
            ' The key text is HTML-encoded before it goes into the value attribute.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(keyString))
            __w.Write(""" />" & vbCrLf)
        Next
        __w.Write(vbCrLf & "<table class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf)
        __w.Write(ApplicationPhoto.TableCustomInnerHtml)
        __w.Write(vbCrLf & vbTab & "<thead>" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
        __w.Write(ApplicationPhoto.ApplicationID.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
        __w.Write(ApplicationPhoto.Name_AR.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
        __w.Write(ApplicationPhoto.Name_EN.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
        __w.Write(ApplicationPhoto.Sort.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
        __w.Write(ApplicationPhoto.Show.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "</thead>" & vbCrLf & vbTab & "<tbody>" & vbCrLf)
        ' Counts the rows actually read, starting from zero.
        ApplicationPhoto_delete.RecCnt = 0
        ' Read moves forward one row at a time, and the loop ends when it returns False.
        Do While ApplicationPhoto_delete.Recordset.Read()
            ApplicationPhoto_delete.RecCnt += 1
            ' Attributes are reset for each row so one row's attributes don't leak into the next.
            ' RowType and the loaded values must be in place before RenderRow fills the display
            ' values written below.
            ApplicationPhoto.ResetAttrs()
            ApplicationPhoto.RowType = 1
            ApplicationPhoto_delete.LoadRowValues(ApplicationPhoto_delete.Recordset)
            ApplicationPhoto_delete.RenderRow()
            __w.Write(vbCrLf & vbTab & "<tr")
            __w.Write(ApplicationPhoto.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(ApplicationPhoto.ApplicationID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(ApplicationPhoto.ApplicationID.ViewAttributes)
            __w.Write(">")
            __w.Write(ApplicationPhoto.ApplicationID.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(ApplicationPhoto.Name_AR.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(ApplicationPhoto.Name_AR.ViewAttributes)
            __w.Write(">")
            __w.Write(ApplicationPhoto.Name_AR.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(ApplicationPhoto.Name_EN.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(ApplicationPhoto.Name_EN.ViewAttributes)
            __w.Write(">")
            __w.Write(ApplicationPhoto.Name_EN.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(ApplicationPhoto.Sort.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(ApplicationPhoto.Sort.ViewAttributes)
            __w.Write(">")
            __w.Write(ApplicationPhoto.Sort.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(ApplicationPhoto.Show.CellAttributes)
            __w.Write(">" & vbCrLf)
            ' Compares the value as a string: 1 or "1" gives a checked box, while 0 or Nothing
            ' (which becomes "") gives an unchecked one.
            If Convert.ToString(ApplicationPhoto.Show.CurrentValue) = "1" Then
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(ApplicationPhoto.Show.ListViewValue)
                ' The box is disabled, and its onclick resets the form, so it only displays the
                ' value.
                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(ApplicationPhoto.Show.ListViewValue)
                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            End If
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        Loop
        ' Closed once every row has been read, before the submit button is written.
        ApplicationPhoto_delete.Recordset.Close()
        ApplicationPhoto_delete.Recordset.Dispose()
        __w.Write(vbCrLf & vbTab & "</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""Action"" id=""Action"" value=""")
        ' The delete button caption comes from the DeleteBtn phrase, passed through ew_BtnCaption.
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("DeleteBtn")))
        __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
        ApplicationPhoto_delete.ShowPageFooter()
        ' Writes an empty startup script block that holds only comment lines.
        __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As ApplicationPhotodelete)
        ' Code page 65001 is UTF-8.
        __ctrl.CodePage = 65001
        ' The relative name resolves against the page's own folder, matching the masterpage.master
        ' dependency.
        __ctrl.MasterPageFile = "masterpage.master"
        Me.InitializeCulture()
        ' Binds the template for the master's Content placeholder to __BuildControlContent.
        Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must run before the control tree is built, so that the resource offsets used while
        ' rendering resolve against the shared block.
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Registers the six files collected in the constructor as dependencies of this page.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -301312159
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Passes the request straight to the base page's handling.
        MyBase.ProcessRequest(context)
    End Sub

End Class

End Namespace
