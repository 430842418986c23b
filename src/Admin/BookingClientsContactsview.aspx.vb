Partial Public Class BookingClientsContactsview
    Inherits AspNetMaker9_Travel_System_Centralized

    Public BookingClientsContacts As cBookingClientsContacts
    Public BookingClientsContacts_view As cBookingClientsContacts_view

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        ' The table is built before Security, whose lookup reads its TableVar, and before the page
        ' object, which takes it from this page; Page_Main loads the row during OnInit.
        BookingClientsContacts = New cBookingClientsContacts(Language)
        Security = New cAdvancedSecurity(Conn, BookingClientsContacts.TableVar)
        BookingClientsContacts_view = New cBookingClientsContacts_view(Me)
        BookingClientsContacts_view.Page_Main()
    End Sub

    Public Class cBookingClientsContacts
        Inherits cTable

        Public ReadOnly BookingClientID, BookingID, ApplicationID, CompanyID, ClientName, ClientPhone, CliendAddress, CreateDate, IsActive As cField

        Public Sub New(ByVal language As cLanguage)
            MyBase.New("BookingClientsContacts", language)
            BookingClientID = New cField(Me, "BookingClientID")
            BookingID = New cField(Me, "BookingID")
            ApplicationID = New cField(Me, "ApplicationID")
            CompanyID = New cField(Me, "CompanyID")
            ClientName = New cField(Me, "ClientName")
            ClientPhone = New cField(Me, "ClientPhone")
            CliendAddress = New cField(Me, "CliendAddress")
            ' CreateDate is the only field of this table marked as a date.
            CreateDate = New cField(Me, "CreateDate") With {.DateField = True}
            IsActive = New cField(Me, "IsActive")
        End Sub
    End Class

    ''' <summary>
    ''' Loads and renders the BookingClientsContacts row that the query string's
    ''' BookingClientID names.
    ''' </summary>
    Public Class cBookingClientsContacts_view
        Inherits cPage

        ''' <summary>
        ''' Target of the Add link, which the markup writes only when Security allows adding.
        ''' </summary>
        Public ReadOnly AddUrl As String = "BookingClientsContactsadd.aspx"

        Public Sub New(ByVal page As BookingClientsContactsview)
            MyBase.New(page, page.BookingClientsContacts)
        End Sub

        Public ReadOnly Property ListUrl As String
            Get
                Return Table.ListUrl
            End Get
        End Property

        Private ReadOnly Property KeyQuery As String
            Get
                ' Reads BookingClientID's CurrentValue, so it holds the record's key only after
                ' Page_Main has loaded the row; a key "12 A" encodes as "BookingClientID=12+A".
                Return "BookingClientID=" & HttpUtility.UrlEncode(Convert.ToString(CType(Table, cBookingClientsContacts).BookingClientID.CurrentValue))
            End Get
        End Property

        Public ReadOnly Property EditUrl As String
            Get
                Return "BookingClientsContactsedit.aspx?" & KeyQuery
            End Get
        End Property

        Public ReadOnly Property DeleteUrl As String
            Get
                Return "BookingClientsContactsdelete.aspx?" & KeyQuery
            End Get
        End Property

        Public Sub Page_Main()
            Dim key = Page.Request.QueryString("BookingClientID")
            Dim found = False
            ' ew_NotEmpty rejects a missing, blank or whitespace-only key, which then takes the
            ' not-found branch.
            If ew_NotEmpty(key) Then
                ' The key is bound as @p0, and only the first row read is loaded.
                Using rs = Page.Conn.GetDataReader("SELECT * FROM [BookingClientsContacts] WHERE [BookingClientID] = @p0", key)
                    found = rs.Read()
                    If found Then LoadRowValues(rs)
                End Using
            End If
            If Not found Then
                ' On a missing key or no matching row, the NoRecord phrase is set and the page
                ' ends at the list.
                FailureMessage = Page.Language.Phrase("NoRecord")
                Page_Terminate(ListUrl)
            End If
            ' Built after the load so KeyQuery carries the shown record's key.
            AddPrintOption("BookingClientsContactsview.aspx?export=print&" & KeyQuery)
            ' RowType is set before RenderRow, which runs last, once the row values are in place.
            Table.RowType = 1
            RenderRow()
        End Sub
    End Class
End Class
