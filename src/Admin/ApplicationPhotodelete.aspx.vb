Partial Public Class ApplicationPhotodelete
    Inherits AspNetMaker9_Travel_System_Centralized

    Public ApplicationPhoto As cApplicationPhoto
    Public ApplicationPhoto_delete As cApplicationPhoto_delete

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        MyBase.OnInit(e)
        ' Order matters: the permission lookup reads the table's TableVar, and the page object's
        ' constructor takes the table from this page; Page_Main then runs within OnInit, before
        ' rendering.
        ApplicationPhoto = New cApplicationPhoto(Language)
        Security = New cAdvancedSecurity(Conn, ApplicationPhoto.TableVar)
        ApplicationPhoto_delete = New cApplicationPhoto_delete(Me)
        ApplicationPhoto_delete.Page_Main()
    End Sub

    Public Class cApplicationPhoto
        Inherits cTable

        Public ReadOnly ApplicationID, Name_AR, Name_EN, Sort, Show As cField

        Public Sub New(ByVal language As cLanguage)
            MyBase.New("ApplicationPhoto", language)
            ApplicationID = New cField(Me, "ApplicationID")
            Name_AR = New cField(Me, "Name_AR")
            Name_EN = New cField(Me, "Name_EN")
            Sort = New cField(Me, "Sort")
            Show = New cField(Me, "Show")
        End Sub

        Public ReadOnly Property ReturnUrl As String
            Get
                Return ListUrl
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Shows the ApplicationPhoto rows whose keys (ID) the request names, and deletes them when
    ''' the page is posted with a_delete=D.
    ''' </summary>
    Public Class cApplicationPhoto_delete
        Inherits cPage

        ''' <summary>
        ''' ID values to delete, from the first source that has any: posted key_m values, then key_m
        ''' in the query string, then one query-string ID.
        ''' </summary>
        Public RecKeys As String()
        Public Recordset As DbDataReader
        Public TotalRecs As Integer
        Public RecCnt As Integer

        Public Sub New(ByVal page As ApplicationPhotodelete)
            MyBase.New(page, page.ApplicationPhoto)
        End Sub

        Public Sub Page_Main()
            Dim returnUrl = CType(Table, cApplicationPhoto).ReturnUrl
            RecKeys = Page.Request.Form.GetValues("key_m")
            If RecKeys Is Nothing Then RecKeys = Page.Request.QueryString.GetValues("key_m")
            ' ew_NotEmpty counts a blank or whitespace-only ID as absent, so ?ID=%20 leaves
            ' RecKeys Nothing.
            If RecKeys Is Nothing AndAlso ew_NotEmpty(Page.Request.QueryString("ID")) Then RecKeys = {Page.Request.QueryString("ID")}
            If RecKeys Is Nothing Then Page_Terminate(returnUrl)
            ' With AndAlso, DeleteRows runs only on a post carrying a_delete=D; if it returns
            ' False the page stays, showing FailureMessage.
            If Page.Request.Form("a_delete") = "D" AndAlso DeleteRows() Then
                SuccessMessage = Page.Language.Phrase("DeleteSuccess")
                Page_Terminate(returnUrl)
            End If
        End Sub

        ' The selected rows: [ID] IN (@p0, @p1, ...), one parameter a key.
        Private ReadOnly Property KeyFilter As String
            Get
                ' Placeholders follow key position, as GetCommand names parameters @p0, @p1, ...
                ' in value order: keys {"3","7"} give "[ID] IN (@p0, @p1)".
                Return "[ID] IN (" & String.Join(", ", RecKeys.Select(Function(k, i) "@p" & i)) & ")"
            End Get
        End Property

        ' Deletes the selected rows in one statement, so all go or none.
        Private Function DeleteRows() As Boolean
            Try
                ' RecKeys is passed as the whole parameter array, so each key binds to the
                ' placeholder of its own index.
                Using cmd = Page.Conn.GetCommand("DELETE FROM [ApplicationPhoto] WHERE " & KeyFilter, RecKeys)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As DbException
                FailureMessage = ex.Message
                Return False
            End Try
        End Function

        Public Function LoadRecordset() As DbDataReader
            ' TotalRecs counts matching rows, not keys: keys {"5","5","9"} with no row 9 give 1.
            TotalRecs = ew_ConvertToInt(Page.Conn.ExecuteScalar("SELECT COUNT(*) FROM [ApplicationPhoto] WHERE " & KeyFilter, RecKeys))
            Return Page.Conn.GetDataReader("SELECT * FROM [ApplicationPhoto] WHERE " & KeyFilter, RecKeys)
        End Function
    End Class
End Class
