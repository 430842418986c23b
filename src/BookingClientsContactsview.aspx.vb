Option Strict On
Option Explicit On

Namespace ASP
''' <summary>
''' Extends the BookingClientsContactsview code-behind page with its markup: the constructor records
''' the page path and file dependencies, FrameworkInitialize builds the master-page content
''' template, and __RenderContent writes the record after OnInit's Page_Main has loaded it.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class BookingClientsContactsview
    Inherits Global.BookingClientsContactsview

    ''' <summary>
    ''' Shared across instances: the first page constructed fills the string resource and dependency
    ''' list, and later instances reuse them through the __initialized flag.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' App-relative, so ~ resolves to the application root.
        Me.AppRelativeVirtualPath = "~/Admin/BookingClientsContactsview.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' Upper bound 5, so six paths: the page, the menu control, the master page and their
            ' code files.
            Dim dependencies(5) As String
            dependencies(0) = "~/Admin/BookingClientsContactsview.aspx"
            dependencies(1) = "~/Admin/ewmenu.ascx"
            dependencies(2) = "~/Admin/ewmenu.ascx.vb"
            dependencies(3) = "~/Admin/masterpage.master"
            dependencies(4) = "~/Admin/masterpage.master.vb"
            dependencies(5) = "~/Admin/BookingClientsContactsview.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Set on every construction, not only the first; ScriptTimeout is in seconds.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
        ' The content placeholder is drawn by __RenderContent rather than by child controls.
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
    End Sub

    ''' <summary>
    ''' Writes the title, navigation links, messages, one table row per visible field and the
    ''' footer; when Export has a value, the scripts and links are left out.
    ''' </summary>
    Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf)
        If AspNetMaker9_Travel_System_Centralized.ew_Empty(BookingClientsContacts.Export) Then
            ' Writes two slices of the page's string resource, each given by offset and length;
            ' between them a literal line sets ValidateRequired on the client-side page object.
            Me.WriteUTF8ResourceString(__w, 1033, 621, True)
            __w.Write(vbCrLf & "BookingClientsContacts_view.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 1654, 364, True)
        End If
        __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
        ' Phrases missing from the phrase file come back as empty strings, so the title may show
        ' only the table caption.
        __w.Write(Language.Phrase("View"))
        __w.Write("&nbsp;")
        __w.Write(Language.Phrase("TblTypeTABLE"))
        ' The table-type phrase and the caption are written with no separator between them.
        __w.Write(BookingClientsContacts.TableCaption)
        __w.Write(vbCrLf & "&nbsp;&nbsp;")
        ' The export options render inside the title paragraph, after two spaces.
        BookingClientsContacts_view.ExportOptions.Render("body")
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        If AspNetMaker9_Travel_System_Centralized.ew_Empty(BookingClientsContacts.Export) Then
            __w.Write(vbCrLf & "<p class=""aspnetmaker"">" & vbCrLf & "<a href=""")
            ' Outside exports the back link is written unconditionally and points at the table's
            ' list page.
            __w.Write(BookingClientsContacts_view.ListUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("BackToList"))
            __w.Write("</a>&nbsp;" & vbCrLf)
            ' Each action link depends on one permission bit of the anonymous user level: a
            ' Permission of 24 (List 8 plus View 16) shows only the back link.
            If Security.CanAdd Then
                __w.Write(vbCrLf & "<a href=""")
                __w.Write(BookingClientsContacts_view.AddUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("ViewPageAddLink"))
                __w.Write("</a>&nbsp;" & vbCrLf)
            End If
            If Security.CanEdit Then
                __w.Write(vbCrLf & "<a href=""")
                ' EditUrl and DeleteUrl carry the loaded record's key through KeyQuery.
                __w.Write(BookingClientsContacts_view.EditUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("ViewPageEditLink"))
                __w.Write("</a>&nbsp;" & vbCrLf)
            End If
            If Security.CanDelete Then
                __w.Write(vbCrLf & "<a href=""")
                __w.Write(BookingClientsContacts_view.DeleteUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("ViewPageDeleteLink"))
                __w.Write("</a>&nbsp;" & vbCrLf)
            End If
        End If
        __w.Write(vbCrLf & "</p>" & vbCrLf)
        ' Messages set during Page_Main appear here, above the grid.
        BookingClientsContacts_view.ShowPageHeader()
        BookingClientsContacts_view.ShowMessage()
        ' Opens the grid's outer table, panel and inner table; they close after the last field
        ' row.
        __w.Write(vbCrLf & "<p />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable"">" & vbCrLf)
        ' Each field row follows one pattern and is written only when the field is Visible:
        ' caption in the header cell, then the field's cell and view attributes around its
        ' ViewValue, written as given.
        If BookingClientsContacts.BookingClientID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_BookingClientID""")
            ' All rows share the table's RowAttributes.
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.BookingClientID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.BookingClientID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.BookingClientID.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.BookingClientID.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If BookingClientsContacts.BookingID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_BookingID""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.BookingID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.BookingID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.BookingID.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.BookingID.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' ApplicationID and the rows after it repeat the BookingClientID pattern with their own
        ' field.
        If BookingClientsContacts.ApplicationID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_ApplicationID""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.ApplicationID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.ApplicationID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.ApplicationID.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.ApplicationID.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If BookingClientsContacts.CompanyID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_CompanyID""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.CompanyID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.CompanyID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.CompanyID.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.CompanyID.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If BookingClientsContacts.ClientName.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_ClientName""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.ClientName.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.ClientName.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.ClientName.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.ClientName.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If BookingClientsContacts.ClientPhone.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_ClientPhone""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.ClientPhone.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.ClientPhone.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.ClientPhone.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.ClientPhone.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' CliendAddress keeps the column's spelling, and the row id r_CliendAddress follows it.
        If BookingClientsContacts.CliendAddress.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_CliendAddress""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.CliendAddress.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.CliendAddress.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.CliendAddress.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.CliendAddress.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' CreateDate is the table's one date field; its row follows the same pattern.
        If BookingClientsContacts.CreateDate.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_CreateDate""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.CreateDate.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.CreateDate.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(BookingClientsContacts.CreateDate.ViewAttributes)
            __w.Write(">")
            __w.Write(BookingClientsContacts.CreateDate.ViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' IsActive differs from the other rows: it shows a disabled checkbox instead of a div.
        If BookingClientsContacts.IsActive.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_IsActive""")
            __w.Write(BookingClientsContacts.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(BookingClientsContacts.IsActive.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(BookingClientsContacts.IsActive.CellAttributes)
            __w.Write(">" & vbCrLf)
            ' Checked only when the value's text is exactly 1: Nothing, 0 or a Boolean True (which
            ' converts to "True") all leave it unchecked.
            If System.Convert.ToString(BookingClientsContacts.IsActive.CurrentValue) = "1" Then
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(BookingClientsContacts.IsActive.ViewValue)
                ' Disabled, and a click resets the form, so the box only displays the value.
                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(BookingClientsContacts.IsActive.ViewValue)
                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            End If
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' Closes the inner table, panel and grid opened before the first field row.
        __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf)
        BookingClientsContacts_view.ShowPageFooter()
        If AspNetMaker9_Travel_System_Centralized.ew_Empty(BookingClientsContacts.Export) Then
            ' The startup script block is written only outside exports.
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As BookingClientsContactsview)
        ' Code page 65001 is UTF-8, matching WriteUTF8ResourceString.
        __ctrl.CodePage = 65001
        ' The content renders inside masterpage.master through the Content template.
        __ctrl.MasterPageFile = "masterpage.master"
        ' Culture is initialized before the content template is added.
        Me.InitializeCulture()
        ' Binds the placeholder named Content to __BuildControlContent, which hands its rendering
        ' to __RenderContent.
        Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
        Dim __parser As System.Web.UI.IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' The string resource pointer must be set before rendering, because __RenderContent writes
        ' slices of it; the constructor, run first, has already filled __stringResource.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Registers the dependency list gathered in the constructor with this page.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1826495094
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Passes the request to the base page, whose lifecycle runs OnInit, loading the record
        ' through Page_Main, before __RenderContent writes it.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
