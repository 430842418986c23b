''' <summary>
''' Base page of the site's code-behind classes, with the shared ew_ helpers and the language,
''' security and database classes that the pages and their page objects use.
''' </summary>
Partial Public Class AspNetMaker9_Travel_System_Centralized
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Public Language As New cLanguage()
    Public Security As cAdvancedSecurity
    Private _conn As cConnection

    ' The page's database connection, opened on first use and closed when the page unloads.
    Public ReadOnly Property Conn As cConnection
        Get
            If _conn Is Nothing Then _conn = New cConnection()
            Return _conn
        End Get
    End Property

    Private Sub CloseConnection()
        If _conn IsNot Nothing Then _conn.Close()
    End Sub

    Protected Overrides Sub OnUnload(ByVal e As EventArgs)
        CloseConnection()
        MyBase.OnUnload(e)
    End Sub

    Public Shared Function ew_Empty(ByVal value As Object) As Boolean
        Return value Is Nothing OrElse IsDBNull(value) OrElse Convert.ToString(value).Trim() = ""
    End Function

    Public Shared Function ew_NotEmpty(ByVal value As Object) As Boolean
        Return Not ew_Empty(value)
    End Function

    Public Shared Function ew_HtmlEncode(ByVal value As Object) As String
        Return HttpUtility.HtmlEncode(Convert.ToString(value))
    End Function

    Public Shared Function ew_BtnCaption(ByVal caption As String) As String
        Return HttpUtility.HtmlAttributeEncode(caption)
    End Function

    Public Shared Function ew_ConvertToInt(ByVal value As Object) As Integer
        Dim result As Integer
        If Integer.TryParse(Convert.ToString(value), result) Then Return result
        Return 0
    End Function

    Public Shared Sub ew_SetAttr(ByVal attrs As Dictionary(Of String, String), ByVal pairs As String(,))
        For i As Integer = 0 To pairs.GetUpperBound(0)
            attrs(pairs(i, 0)) = pairs(i, 1)
        Next
    End Sub

    ''' <summary>
    ''' The site's phrases, read once from the English phrase file lang/english.xml.
    ''' </summary>
    Public Class cLanguage
        Private Shared ReadOnly Phrases As New Lazy(Of Dictionary(Of String, String))(AddressOf LoadPhrases)

        Private Shared Function LoadPhrases() As Dictionary(Of String, String)
            Dim doc = XDocument.Load(Hosting.HostingEnvironment.MapPath("~/lang/english.xml"))
            Return doc.Root.Elements("phrase").ToDictionary(Function(p) p.@id, Function(p) p.@value)
        End Function

        Public Function Phrase(ByVal id As String) As String
            Dim text As String = Nothing
            Phrases.Value.TryGetValue(id, text)
            Return If(text, "")
        End Function
    End Class

    ''' <summary>
    ''' The current user's permissions on one table, from the UserLevelPermissions row of the
    ''' current user level. The site has no login, so that level is the anonymous one.
    ''' </summary>
    Public Class cAdvancedSecurity
        Public Const AnonymousUserLevelID As Integer = -1
        Public Const AllowAdd As Integer = 1
        Public Const AllowDelete As Integer = 2
        Public Const AllowEdit As Integer = 4
        Public Const AllowList As Integer = 8
        Public Const AllowView As Integer = 16

        Private ReadOnly Permission As Integer

        Public Sub New(ByVal conn As cConnection, ByVal tableName As String)
            Permission = ew_ConvertToInt(conn.ExecuteScalar("SELECT [Permission] FROM [UserLevelPermissions] WHERE [UserLevelID] = @p0 AND [TableName] = @p1", AnonymousUserLevelID, tableName))
        End Sub

        Public ReadOnly Property CanAdd As Boolean
            Get
                Return (Permission And AllowAdd) <> 0
            End Get
        End Property

        Public ReadOnly Property CanDelete As Boolean
            Get
                Return (Permission And AllowDelete) <> 0
            End Get
        End Property

        Public ReadOnly Property CanEdit As Boolean
            Get
                Return (Permission And AllowEdit) <> 0
            End Get
        End Property

        Public ReadOnly Property CanList As Boolean
            Get
                Return (Permission And AllowList) <> 0
            End Get
        End Property

        Public ReadOnly Property CanView As Boolean
            Get
                Return (Permission And AllowView) <> 0
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A connection to the database of web.config's connection string "App", opened through
    ''' its provider. The environment variable APP_DATA, where set, takes the place of
    ''' |DataDirectory|. Parameters are named @p0, @p1, ... in the order of the values given.
    ''' </summary>
    Public Class cConnection
        Private ReadOnly Conn As DbConnection

        Public Sub New()
            Dim settings = ConfigurationManager.ConnectionStrings("App")
            Dim dataDir = Environment.GetEnvironmentVariable("APP_DATA")
            Conn = DbProviderFactories.GetFactory(settings.ProviderName).CreateConnection()
            Conn.ConnectionString = If(String.IsNullOrEmpty(dataDir), settings.ConnectionString, settings.ConnectionString.Replace("|DataDirectory|", dataDir & "/"))
            Conn.Open()
        End Sub

        Public Function GetCommand(ByVal sql As String, ByVal ParamArray values() As Object) As DbCommand
            Dim cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                Dim param = cmd.CreateParameter()
                param.ParameterName = "@p" & i
                param.Value = If(values(i), DBNull.Value)
                cmd.Parameters.Add(param)
            Next
            Return cmd
        End Function

        Public Function GetDataReader(ByVal sql As String, ByVal ParamArray values() As Object) As DbDataReader
            Return GetCommand(sql, values).ExecuteReader()
        End Function

        Public Function ExecuteScalar(ByVal sql As String, ByVal ParamArray values() As Object) As Object
            Using cmd = GetCommand(sql, values)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Sub Close()
            Conn.Close()
        End Sub
    End Class
End Class
