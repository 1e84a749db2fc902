Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql

'A browser on the started site (PORT, 8080 by default), and SQL on its database.
Public Class Site
    Public Shared ReadOnly Root As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080")
    Public Const Page As String = "/src/PharmacyStore/StoreOpeningStock.aspx"
    Private ReadOnly Http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Public Html As String
    Public Url As String

    Public Shared Sub Sql(ByVal command As String)
        Using con As New NpgsqlConnection("Host=127.0.0.1;Database=pharmacystore;Username=pharmacy;Password=pharmacy")
            con.Open()
            Call New NpgsqlCommand(command, con).ExecuteNonQuery()
        End Using
    End Sub

    Public Function Open(ByVal path As String) As String
        Return Keep(Http.GetAsync(Root & path).Result)
    End Function

    'signs in to the store through the sign-in stand-in and lands on the page.
    Public Sub SignIn(ByVal store As String)
        Open(Page)
        Post("btnSignIn", "txtStore", store)
    End Sub

    'posts the form back as a browser does, with its inputs, the given values and the event target.
    Public Function Post(ByVal target As String, ByVal ParamArray pairs() As String) As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim name = Regex.Match(m.Value, "name=""([^""]+)""").Groups(1).Value
            If name <> "" And Not m.Value.Contains("type=""button""") Then
                form(name) = WebUtility.HtmlDecode(Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value)
            End If
        Next
        For i = 0 To pairs.Length - 1 Step 2
            form(pairs(i)) = pairs(i + 1)
        Next
        form("__EVENTTARGET") = target
        Return Keep(Http.PostAsync(Url, New FormUrlEncodedContent(form)).Result)
    End Function

    Private Function Keep(ByVal response As HttpResponseMessage) As String
        Url = response.RequestMessage.RequestUri.ToString()
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function
End Class
