Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>The page's jobs over HTTP, against the host and database that ./run.sh test starts; each starts from the sample rows.</summary>
Public Class CleaningRequisitionTests
    ''' <summary>
    ''' The HK_URL environment variable overrides the default page address.
    ''' </summary>
    Private Shared ReadOnly PageUrl As String = If(Environment.GetEnvironmentVariable("HK_URL"), "http://127.0.0.1:8080/HK/CleaningRequisition.aspx")
    ''' <summary>
    ''' The page's server controls post under this naming-container prefix, so "txtEmpId" is posted
    ''' as "ctl00$DoctorContentPlaceHolder$txtEmpId".
    ''' </summary>
    Private Const Prefix As String = "ctl00$DoctorContentPlaceHolder$"
    ''' <summary>
    ''' The cookie container keeps the session cookie that SignIn gets, so later posts reach a
    ''' session that holds HoCode.
    ''' </summary>
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer})

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the sample SQL runs again before every test
    ''' and each one starts from the same rows.
    ''' </summary>
    Public Sub New()
        RunSql(IO.File.ReadAllText(IO.Path.Combine(Top(), "stubs", "sample-requests.sql")))
    End Sub

    <Fact>
    Public Sub UnsignedVisitIsSentToSignIn_SignedVisitOpensThePage()
        ' This client has no cookies and does not follow redirects, so the 302 itself can be
        ' checked.
        Dim unsigned As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False})
        Dim answer As HttpResponseMessage = unsigned.GetAsync(PageUrl).Result
        Assert.Equal(Net.HttpStatusCode.Found, answer.StatusCode)
        Assert.EndsWith("/SignIn.ashx", answer.Headers.Location.ToString())
        Assert.Contains("rptPendingRequest", SignIn())
    End Sub

    <Fact>
    Public Sub ListsPendingAndHeldByPriorityThenNewest_CountsEachStatus()
        Dim html As String = SignIn()
        ' The expected order is priority first, then newest. ReqNos returns the hidReqNo values in
        ' page order.
        Assert.Equal({"CR0003", "CR0002", "CR0007", "CR0006", "CR0005", "CR0004", "CR0001"}, ReqNos(html))
        ' Each "name:count" entry is split at the colon. The regex requires the element with id
        ' ctl00_DoctorContentPlaceHolder_div<name> to hold only that count as its text. total:7
        ' matches the seven listed requests.
        For Each tile In {"Requested:2", "NotReady:1", "Fumigation:1", "Renovation:1", "Fogging:1", "Maintenance:1", "total:7"}
            Assert.Matches("id=""ctl00_DoctorContentPlaceHolder_div" & tile.Split(":"c)(0) & """[^>]*>\s*" & tile.Split(":"c)(1) & "\s*<", html)
        Next
        ' The lazy match pairs each disabled attribute with the next hidReqNo after it. Exactly
        ' one row, CR0007, may match.
        Dim disabled As MatchCollection = Regex.Matches(html, "disabled='disabled'[\s\S]*?hidReqNo[^>]*value=""(\w+)""")
        Assert.Equal("CR0007", Assert.Single(disabled).Groups(1).Value)
    End Sub

    <Fact>
    Public Sub TileShowsOnlyItsStatus()
        Dim html As String = PostBack(SignIn(), "btnShow", "radNotReady", New Dictionary(Of String, String))
        Assert.Equal({"CR0002"}, ReqNos(html))
        ' The page marks the chosen tile by adding the SummaryActive class through a script.
        Assert.Contains("$('.NotReady_c').addClass('SummaryActive');", html)
    End Sub

    <Fact>
    Public Sub SaveMarksCleaned_MissingOrBadFieldsWarnAndSaveNothing_LastOneEmptiesTheList()
        ' The apostrophe in the remarks checks that text with quotes is stored as typed.
        Dim fields As New Dictionary(Of String, String) From {
            {"hdnreqno", "CR0004"}, {"txtCleanedBy", "O'Brien mopped"}, {"txtEmpId", "Anna"}, {"hidEmployee", "E7"},
            {"txtCleanedTime", "15/12/2026 09:05 PM"}, {"hidClPlaceMain", "BED"}, {"hidClPlNoMain", "WB04"}}
        Dim html As String = SignIn()
        ' Each entry is "field|value|warning": an empty employee, a 24-hour time that does not fit
        ' the page's date format, and an empty place. All are posted from the same first page, and
        ' after each one CR0004 must still be 'P'.
        For Each fault In {"txtEmpId||Must enter employee", "txtCleanedTime|15/12/2026 21:05|Invalid date", "hidClPlaceMain||Location and bed is missing"}
            Dim parts() As String = fault.Split("|"c)
            ' A fresh copy keeps each faulty post to one changed field.
            Dim faulty As New Dictionary(Of String, String)(fields)
            faulty(parts(0)) = parts(1)
            Assert.Contains(parts(2), PostBack(html, "btnSave", "radTotal", faulty))
            Assert.Equal("P", Scalar("SELECT REQ_STATUS FROM HK_CLEANING WHERE REQ_NO = 'CR0004'"))
        Next
        html = PostBack(html, "btnSave", "radTotal", fields)
        Assert.Contains("Data saved successfully", html)
        Assert.DoesNotContain("CR0004", ReqNos(html))
        ' 09:05 PM on 15/12/2026 must be stored as 2026-12-15 21:05. hidEmployee supplies
        ' CLEANED_EMPID, not the typed name.
        Assert.Equal("C|2026-12-15 21:05|E7|O'Brien mopped|WB04", Scalar("SELECT CONCAT_WS('|', REQ_STATUS, TO_CHAR(CLEANED_DATE, 'YYYY-MM-DD HH24:MI'), CLEANED_EMPID, CLEANED_REMARKS, CLEANED_BEDCODE) FROM HK_CLEANING WHERE REQ_NO = 'CR0004'"))
        ' With every other request cleaned, saving CR0001 leaves nothing pending or held, so the
        ' page must render an empty list.
        RunSql("UPDATE HK_CLEANING SET REQ_STATUS = 'C' WHERE REQ_NO <> 'CR0001'")
        fields("hdnreqno") = "CR0001"
        Assert.Empty(ReqNos(PostBack(html, "btnSave", "radTotal", fields)))
    End Sub

    <Fact>
    Public Sub GetSavedMarksCleaned()
        ' The page method's JSON answer is wrapped in "d". STATUS "1" means the save happened, and
        ' CLEANED_LOCATION takes locCode when the place is LOC.
        Assert.Equal("{""d"":{""STATUS"":""1""}}", GetSaved("15/12/2026 10:30 AM", "LOC"))
        Assert.Equal("C|ISO1", Scalar("SELECT CONCAT_WS('|', REQ_STATUS, CLEANED_LOCATION) FROM HK_CLEANING WHERE REQ_NO = 'CR0003'"))
    End Sub

    <Fact>
    Public Sub GetSavedWithoutValidTimeOrPlaceAnswersZeroAndSavesNothing()
        ' An empty time, a time in yyyy-MM-dd form and the place ROOM must each answer "0".
        Assert.Equal("{""d"":{""STATUS"":""0""}}", GetSaved("", "BED"))
        Assert.Equal("{""d"":{""STATUS"":""0""}}", GetSaved("2026-12-15 10:30", "LOC"))
        Assert.Equal("{""d"":{""STATUS"":""0""}}", GetSaved("15/12/2026 10:30 AM", "ROOM"))
        Assert.Equal("P", Scalar("SELECT REQ_STATUS FROM HK_CLEANING WHERE REQ_NO = 'CR0003'"))
    End Sub

    <Fact>
    Public Sub HoldSaveHolds_MissingRemarksWarnAndSaveNothing()
        Dim fields As New Dictionary(Of String, String) From {
            {"hdnHoldReqNo", "CR0005"}, {"txtHoldRemarks", ""}, {"txtHoldEmployee", "Anna"}, {"hidEmployee", "E7"},
            {"hidHoldPlaceMain", "LOC"}, {"hidHoldPlNoMain", "OT2"}}
        Dim html As String = SignIn()
        ' Empty remarks must warn and leave CR0005 'P'.
        Assert.Contains("Enter Remarks", PostBack(html, "btnHoldSave", "radTotal", fields))
        Assert.Equal("P", Scalar("SELECT REQ_STATUS FROM HK_CLEANING WHERE REQ_NO = 'CR0005'"))
        fields("txtHoldRemarks") = "Theatre in use"
        Assert.Contains("Data saved successfully", PostBack(html, "btnHoldSave", "radTotal", fields))
        Assert.Equal("H|Theatre in use|E7", Scalar("SELECT CONCAT_WS('|', REQ_STATUS, HOLD_REMARKS, HOLD_EMPID) FROM HK_CLEANING WHERE REQ_NO = 'CR0005'"))
    End Sub

    Private Function SignIn() As String
        ' The leading slash resolves against the host root, not the page path. The response is the
        ' page reached by following the redirect after the session is set.
        Return client.GetStringAsync(New Uri(New Uri(PageUrl), "/SignIn.ashx?HoCode=HO1")).Result
    End Function

    ''' <summary>Posts what a browser posts: the page's hidden fields, the event target, the checked Summery radio and the typed fields.</summary>
    Private Function PostBack(ByVal html As String, ByVal target As String, ByVal radio As String, ByVal fields As Dictionary(Of String, String)) As String
        Dim form As New Dictionary(Of String, String)
        ' The lookahead requires type="hidden" somewhere in the tag. Values are HTML-decoded
        ' because attributes hold encoded text, and the page needs fields such as the view state
        ' posted back as sent.
        For Each input As Match In Regex.Matches(html, "<input (?=[^>]*type=""hidden"")[^>]*name=""([^""]+)""[^>]*value=""([^""]*)""")
            form(input.Groups(1).Value) = Net.WebUtility.HtmlDecode(input.Groups(2).Value)
        Next
        form("__EVENTTARGET") = Prefix & target
        ' Summery is the radio group of status tiles, and its value picks the checked tile.
        form(Prefix & "Summery") = radio
        For Each field In fields
            form(Prefix & field.Key) = field.Value
        Next
        Dim answer As HttpResponseMessage = client.PostAsync(PageUrl, New FormUrlEncodedContent(form)).Result
        ' EnsureSuccessStatusCode throws on an error status, so a server failure fails the test.
        Return answer.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Function

    Private Function GetSaved(ByVal cleanedDate As String, ByVal place As String) As String
        ' The JSON is built by hand, and the cleaned date and place are inserted as given. Every
        ' call targets CR0003.
        Dim json As String = "{""paramData"":{""cDate"":""" & cleanedDate & """,""reqNo"":""CR0003"",""empCode"":""E1"",""rMark"":""done"",""pLace"":""" & place & """,""locCode"":""ISO1""}}"
        Return client.PostAsync(PageUrl & "/GetSaved", New StringContent(json, Text.Encoding.UTF8, "application/json")).Result.Content.ReadAsStringAsync().Result
    End Function

    Private Shared Function ReqNos(ByVal html As String) As String()
        Return Regex.Matches(html, "hidReqNo[^>]*value=""(\w+)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    Private Shared Function Top() As String
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        ' TrimEnd lets GetDirectoryName step up one level even when the path ends with a
        ' separator.
        Do Until IO.File.Exists(IO.Path.Combine(folder, "run.sh"))
            folder = IO.Path.GetDirectoryName(folder.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        Return folder
    End Function

    Private Shared Function RunSql(ByVal sql As String) As Object
        ' The HMS connection string is read from the site's own web.config, so the tests reach the
        ' page's database.
        Dim config As XDocument = XDocument.Load(IO.Path.Combine(Top(), "src", "web.config"))
        Using connection As New Npgsql.NpgsqlConnection(config.Descendants("add").First(Function(e) e.@name = "HMS").@connectionString),
              command As New Npgsql.NpgsqlCommand(sql, connection)
            connection.Open()
            ' ExecuteScalar runs the whole text, several statements included, and returns the
            ' first column of the first row, or Nothing when there is no row.
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Shared Function Scalar(ByVal sql As String) As String
        ' Convert.ToString turns Nothing and DBNull into an empty string.
        Return Convert.ToString(RunSql(sql))
    End Function
End Class
