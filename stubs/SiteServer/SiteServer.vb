' Stand-in for the toll operator's statement site, its route API and the news page, which
' cannot be reached here: one HTTP server on 127.0.0.1 that serves pages shaped the way WebForm
' reads them (login and its failure, the card menus, the search conditions, result pages with
' paging and month moves, the month without usage, the certificate issue), the route XML that
' WebForm.GetIndication reads and the news page that MainForm shows. Accounts, usage rows and
' routes come from usage.txt. Requests through http_proxy (absolute URLs) are answered the same.
' Usage: mono SiteServer.exe PORT [DATAFILE]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Web

Public Module Program
    Public Sub Main(args() As String)
        Dim server As New Site(CInt(args(0)), If(args.Length > 1, args(1), Path.Combine(Site.Folder, "usage.txt")))
        server.RunUntilKilled("toll site stand-in")
    End Sub
End Module

Public Class Site
    Inherits LoopbackServer

    Private Class Account
        Public UserID, PassWord As String
        Public Corporate As Boolean
    End Class

    Private Class Usage
        Public UserID, CertificateNo, DepartTime, LandingTime, Departure, Landing, VehicleType, VehicleNo, CardNo, Remarks As String
        Public Day As Date
        Public Original, Discount, Toll, Fee As Decimal
    End Class

    Private Class Session
        Public Account As Account
        Public From, [To] As Date
        Public Months As New List(Of Date)
        Public Month, Page As Integer
        Public PageSize As Integer = 5
    End Class

    Private Const TITLE As String = "ＥＴＣ利用照会サービス"
    Private ReadOnly m_Accounts As New List(Of Account)
    Private ReadOnly m_Usage As New List(Of Usage)
    Private ReadOnly m_Routes As New List(Of String())
    Private ReadOnly m_Areas As New Dictionary(Of String, String())
    Private ReadOnly m_Sessions As New Dictionary(Of String, Session)

    Public Sub New(port As Integer, dataFile As String)
        MyBase.New(port)
        Dim thisMonth As New Date(Today.Year, Today.Month, 1)
        For Each line As String In File.ReadAllLines(dataFile)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim f As String() = line.Split(ControlChars.Tab)
            Select Case f(0)
                Case "account"
                    m_Accounts.Add(New Account With {.UserID = f(1), .PassWord = f(2), .Corporate = f(3) = "corporate"})
                Case "route"
                    m_Routes.Add(f)
                Case "area"
                    m_Areas(f(1)) = f(2).Split(","c)
                Case Else
                    ' M-2/05: the 5th of the month two months back.
                    Dim monthDay As String() = f(2).Substring(1).Split("/"c)
                    Dim month As Date = thisMonth.AddMonths(If(monthDay(0) = "", 0, CInt(monthDay(0))))
                    m_Usage.Add(New Usage With {
                        .UserID = f(0), .CertificateNo = f(1), .Day = month.AddDays(Math.Min(CInt(monthDay(1)), Date.DaysInMonth(month.Year, month.Month)) - 1),
                        .DepartTime = f(3), .LandingTime = f(4), .Departure = f(5), .Landing = f(6),
                        .Original = CDec(f(7)), .Discount = CDec(f(8)), .Toll = CDec(f(9)), .Fee = CDec(f(10)),
                        .VehicleType = f(11), .VehicleNo = f(12), .CardNo = f(13), .Remarks = If(f.Length > 14, f(14), "")})
            End Select
        Next
    End Sub

    '' ---- HTTP

    Protected Overrides Sub Serve(client As TcpClient)
        Try
            Using stream As NetworkStream = client.GetStream()
                ' Request line and headers, then a body of Content-Length bytes.
                Dim head As New MemoryStream
                Do
                    Dim b As Integer = stream.ReadByte()
                    If b < 0 Then Exit Sub
                    head.WriteByte(CByte(b))
                    Dim h As Byte() = head.GetBuffer()
                    If head.Length >= 4 AndAlso h(CInt(head.Length) - 4) = 13 AndAlso h(CInt(head.Length) - 3) = 10 AndAlso h(CInt(head.Length) - 2) = 13 AndAlso h(CInt(head.Length) - 1) = 10 Then Exit Do
                Loop
                Dim lines As String() = Encoding.UTF8.GetString(head.ToArray()).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each l As String In lines.Skip(1)
                    headers(l.Substring(0, l.IndexOf(":"c))) = l.Substring(l.IndexOf(":"c) + 1).Trim()
                Next
                Dim body As String = ""
                If headers.ContainsKey("Content-Length") Then
                    Dim data(CInt(headers("Content-Length")) - 1) As Byte
                    Dim read As Integer = 0
                    While read < data.Length
                        read += stream.Read(data, read, data.Length - read)
                    End While
                    body = Encoding.UTF8.GetString(data)
                End If

                Dim target As String = lines(0).Split(" "c)(1)
                If target.StartsWith("http") Then target = New Uri(target).PathAndQuery
                Dim pathOnly As String = target.Split("?"c)(0)
                Dim query As String = If(target.Contains("?"), target.Substring(target.IndexOf("?"c) + 1), "")
                Dim form As Specialized.NameValueCollection = HttpUtility.ParseQueryString(query & "&" & body)
                Dim sid As String = Nothing
                If headers.ContainsKey("Cookie") Then
                    sid = headers("Cookie").Split(";"c).Select(Function(c) c.Trim()).Where(Function(c) c.StartsWith("SID=")).Select(Function(c) c.Substring(4)).FirstOrDefault()
                End If

                Dim contentType As String = "text/html; charset=utf-8"
                Dim setCookie As String = Nothing
                Dim page As String
                SyncLock m_Sessions
                    Select Case pathOnly
                        Case "/api/route.php"
                            contentType = "text/xml; charset=utf-8"
                            page = Route(form("f"), form("t"), form("c"))
                        Case "/info/Index.html"
                            page = Html("お知らせ", "<h1>お知らせ</h1><p>ETC Reborn をご利用いただきありがとうございます。</p>")
                        Case "/etc/R"
                            page = Statement(form, sid, setCookie)
                        Case "/etc/cert"
                            page = Certificate(form.GetValues("cert"))
                        Case Else
                            page = Html(TITLE, "<h1>ETC利用照会サービス</h1><p><a href=""/etc/R"">ログイン</a></p>")
                    End Select
                End SyncLock

                Dim content As Byte() = Encoding.UTF8.GetBytes(page)
                Dim response As String = "HTTP/1.1 200 OK" & vbCrLf & "Content-Type: " & contentType & vbCrLf &
                    "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf &
                    If(setCookie Is Nothing, "", "Set-Cookie: SID=" & setCookie & "; Path=/" & vbCrLf) & vbCrLf
                Dim bytes As Byte() = Encoding.ASCII.GetBytes(response)
                stream.Write(bytes, 0, bytes.Length)
                stream.Write(content, 0, content.Length)
            End Using
        Catch ex As IOException
            ' The client went away.
        Finally
            client.Close()
        End Try
    End Sub

    Private Shared Function Html(title As String, body As String) As String
        Return "<html><head><meta charset=""utf-8""><title>" & title & "</title></head><body>" & body & "</body></html>"
    End Function

    Private Shared Function E(text As String) As String
        Return HttpUtility.HtmlEncode(text)
    End Function

    '' ---- statement site

    Private Function Statement(form As Specialized.NameValueCollection, sid As String, ByRef setCookie As String) As String
        Dim s As Session = Nothing
        If sid IsNot Nothing Then m_Sessions.TryGetValue(sid, s)

        Select Case form("funccode")
            Case "login"
                Dim account As Account = m_Accounts.FirstOrDefault(Function(a) a.UserID = form("risLoginId") AndAlso a.PassWord = form("risPassword"))
                If account Is Nothing Then Return LoginPage("ユーザーIDまたはパスワードに誤りがあります。")
                setCookie = Guid.NewGuid().ToString("N")
                s = New Session With {.Account = account}
                m_Sessions(setCookie) = s
                ' A corporate card goes straight to the search; a credit card to its menu.
                If account.Corporate Then Return ConditionPage(s)
                Return Html(TITLE, "<h1>メニュー</h1><p>後納料金のご案内</p><ul><li><a href=""/etc/R?funccode=cond"">検索条件の指定</a></li><li><a href=""/etc/R?funccode=latest"">利用明細の表示</a></li></ul>")
            Case "cond", "search", "nav", "latest"
                If s Is Nothing Then Return LoginPage("ログインしてください。")
            Case Else
                Return LoginPage(Nothing)
        End Select

        Select Case form("funccode")
            Case "cond"
                Return ConditionPage(s)
            Case "search"
                s.From = DayOf(form("fromYYYY"), form("fromMM"), form("fromDD"))
                s.To = DayOf(form("toYYYY"), form("toMM"), form("toDD"))
                If Not s.Account.Corporate AndAlso form("hyojiCnt") IsNot Nothing Then s.PageSize = CInt(form("hyojiCnt"))
                s.Months.Clear()
                Dim m As New Date(s.From.Year, s.From.Month, 1)
                While m <= s.To
                    s.Months.Add(m)
                    m = m.AddMonths(1)
                End While
                ' The results open on the latest month.
                s.Month = s.Months.Count - 1
                s.Page = 0
            Case "nav"
                Dim pages As Integer = Math.Max(1, CInt(Math.Ceiling(Rows(s).Count / s.PageSize)))
                Select Case form("move")
                    Case "prevMonth" : s.Month = Math.Max(0, s.Month - 1) : s.Page = 0
                    Case "firstMonth" : s.Month = 0 : s.Page = 0
                    Case "lastMonth" : s.Month = s.Months.Count - 1 : s.Page = 0
                    Case "nextMonth" : s.Month = Math.Min(s.Months.Count - 1, s.Month + 1) : s.Page = 0
                    Case "prevPage" : s.Page = Math.Max(0, s.Page - 1)
                    Case "firstPage" : s.Page = 0
                    Case "lastPage" : s.Page = pages - 1
                    Case "nextPage" : s.Page = Math.Min(pages - 1, s.Page + 1)
                End Select
            Case "latest"
                s.From = New Date(Today.Year, Today.Month, 1)
                s.To = Today
                s.Months = New List(Of Date) From {s.From}
                s.Month = 0 : s.Page = 0
        End Select
        ' Ticks sent with a page move stay ticked on the next page, as hidden fields of its form.
        Return ResultPage(s, If(form("funccode") = "nav", form.GetValues("cert"), Nothing))
    End Function

    Private Shared Function DayOf(y As String, m As String, d As String) As Date
        Dim month As New Date(CInt(y), CInt(m), 1)
        Return month.AddDays(Math.Min(CInt(d), Date.DaysInMonth(month.Year, month.Month)) - 1)
    End Function

    Private Shared Function LoginPage(attention As String) As String
        Return Html(TITLE, If(attention Is Nothing, "", "<p class=""attention"">" & E(attention) & "</p>") &
            "<form method=""post"" action=""/etc/R""><input type=""hidden"" name=""funccode"" value=""login"">" &
            "ユーザーID <input type=""text"" name=""risLoginId""> パスワード <input type=""password"" name=""risPassword"">" &
            "<input type=""submit"" name=""focusTarget"" value=""ログイン""></form>")
    End Function

    Private Shared Function Options(values As IEnumerable(Of Integer)) As String
        Return String.Concat(values.Select(Function(v) "<option value=""" & v & """>" & v & "</option>"))
    End Function

    ''' <summary>The search conditions; year lists start at 2016 (corporate) or 2015 (credit).</summary>
    Private Shared Function ConditionPage(s As Session) As String
        Dim years As String = Options(Enumerable.Range(If(s.Account.Corporate, 2016, 2015), Today.Year - If(s.Account.Corporate, 2016, 2015) + 1))
        Dim b As New StringBuilder("<h2>利用明細検索</h2><form method=""post"" action=""/etc/R""><input type=""hidden"" name=""funccode"" value=""search"">")
        For Each side As String In {"from", "to"}
            b.Append("<select name=""" & side & "YYYY"">" & years & "</select>年")
            b.Append("<select name=""" & side & "MM"">" & Options(Enumerable.Range(1, 12)) & "</select>月")
            b.Append("<select name=""" & side & "DD"">" & Options(Enumerable.Range(1, 31)) & "</select>日")
        Next
        b.Append("<input type=""radio"" name=""sokoKbn"" value=""0"">利用日 <input type=""radio"" name=""sokoKbn"" value=""1"">請求月")
        b.Append("<select name=""kuguriDay""><option value=""0"">指定なし</option></select>")
        If s.Account.Corporate Then
            b.Append("<input type=""radio"" name=""hyojiKbn"" value=""0"">全件")
        Else
            b.Append("<select name=""hyojiCnt"">" & Options(Enumerable.Range(1, 10).Select(Function(i) i * 5)) & "</select>件")
        End If
        b.Append("<input type=""checkbox"" name=""hyojiCard"" value=""all"">全カード")
        b.Append("<input type=""submit"" name=""focusTarget"" value=""検索""></form>")
        Return Html(TITLE, b.ToString())
    End Function

    ''' <summary>The account's rows in the current month and search range.</summary>
    Private Function Rows(s As Session) As List(Of Usage)
        Dim month As Date = s.Months(s.Month)
        Return m_Usage.Where(Function(u) u.UserID = s.Account.UserID AndAlso u.Day >= s.From AndAlso u.Day <= s.To AndAlso u.Day.Year = month.Year AndAlso u.Day.Month = month.Month).
            OrderBy(Function(u) u.Day).ThenBy(Function(u) u.LandingTime).ToList()
    End Function

    Private Shared Function Button(move As String, caption As String, enabled As Boolean) As String
        Return "<button type=""submit"" name=""move"" value=""" & move & """" & If(enabled, "", " disabled") & ">" & E(caption) & "</button>"
    End Function

    Private Shared Function Cell(ParamArray parts As String()) As String
        Return "<td><span>" & String.Join("<BR>", parts.Select(Function(p) If(p = "", "&nbsp;", E(p)))) & "</span></td>"
    End Function

    Private Function ResultPage(s As Session, ticked As String()) As String
        Dim month As Date = s.Months(s.Month)
        Dim all As List(Of Usage) = Rows(s)
        Dim pages As Integer = Math.Max(1, CInt(Math.Ceiling(all.Count / s.PageSize)))
        Dim b As New StringBuilder("<form method=""post"" action=""/etc/R""><input type=""hidden"" name=""funccode"" value=""nav"">")
        For Each number As String In If(ticked, {})
            b.Append("<input type=""hidden"" name=""cert"" value=""" & E(number) & """>")
        Next
        b.Append(Button("prevMonth", "前月<<", s.Month > 0) & Button("firstMonth", "最初の月", True))
        b.Append(Button("lastMonth", "最後の月", True) & Button("nextMonth", ">>翌月", s.Month < s.Months.Count - 1))
        b.Append("<h3>" & month.ToString("yyyy年M月") & "</h3>")
        If all.Count = 0 Then
            b.Append("<p>当該月のご利用はありません。</p>")
        Else
            Dim shown As List(Of Usage) = all.Skip(s.Page * s.PageSize).Take(s.PageSize).ToList()
            b.Append("<div class=""meisaiinfo_top meisaiinfo_left meisaiinfo_right"">全" & all.Count & "件（" & (s.Page * s.PageSize + 1) & "～" & (s.Page * s.PageSize + shown.Count) & "件を表示）</div>")
            b.Append("<table><tr class=""meisai""><th>対象</th><th>出発</th><th>到着</th><th>料金</th>" & If(s.Account.Corporate, "", "<th>手数料</th>") & "<th>車両</th><th>備考</th></tr>")
            For i As Integer = 0 To shown.Count - 1
                Dim u As Usage = shown(i)
                Dim day As String = u.Day.ToString("yy/MM/dd")
                b.Append("<tr class=""" & If(i Mod 2 = 0, "meisai", "meisai_r") & """><td><input type=""checkbox"" name=""cert"" value=""" & u.CertificateNo & """></td>")
                b.Append(Cell(day, u.DepartTime, u.Departure) & Cell(day, u.LandingTime, u.Landing))
                b.Append(Cell("(" & u.Original.ToString("#,0") & ")", u.Discount.ToString("#,0"), u.Toll.ToString("#,0")))
                If Not s.Account.Corporate Then b.Append(Cell(u.Fee.ToString("0"), "0", "0"))
                b.Append(Cell(u.VehicleType, u.VehicleNo, u.CardNo) & Cell(u.Remarks) & "</tr>")
            Next
            b.Append("</table>")
            b.Append(Button("prevPage", "前頁<<", s.Page > 0) & Button("firstPage", "最初の頁", True))
            b.Append(Button("lastPage", "最後の頁", True) & Button("nextPage", ">>次頁", s.Page < pages - 1))
            b.Append("<input type=""submit"" name=""issue"" value=""利用証明書発行"" formaction=""/etc/cert"" formmethod=""get"" formtarget=""_blank"">")
        End If
        b.Append("</form>")
        Return Html(TITLE, b.ToString())
    End Function

    Private Function Certificate(numbers As String()) As String
        Dim rows As List(Of Usage) = m_Usage.Where(Function(u) numbers IsNot Nothing AndAlso numbers.Contains(u.CertificateNo)).ToList()
        If rows.Count = 0 Then Return Html("利用証明書", "<p class=""attention"">発行する明細が選択されていません。</p>")
        Return Html("利用証明書", "<h1>利用証明書</h1><table>" & String.Concat(rows.Select(Function(u) "<tr><td>" & u.CertificateNo & "</td><td>" & u.Day.ToString("yyyy/MM/dd") & "</td><td>" & E(u.Departure) & "→" & E(u.Landing) & "</td><td>" & u.Toll.ToString("#,0") & "円</td></tr>")) & "</table>")
    End Function

    '' ---- route API

    ''' <summary>
    ''' The routes between two ICs for a vehicle class (Status End); where a place stands for
    ''' several ICs, their lists (Status NotEnd); otherwise an empty Result.
    ''' </summary>
    Private Function Route(from As String, [to] As String, vehicleClass As String) As String
        Dim found As List(Of String()) = m_Routes.Where(Function(r) r(1) = from AndAlso r(2) = [to] AndAlso r(3) = vehicleClass).ToList()
        Dim x As New XElement("Result")
        If found.Count > 0 Then
            x.Add(New XElement("Status", "End"), New XElement("Routes", found.Select(Function(r) New XElement("Route", New XElement("Summary",
                New XElement("TotalTime", r(4)), New XElement("TotalLength", r(5)), New XElement("TotalToll", r(6)))))))
        ElseIf m_Areas.ContainsKey(from) OrElse m_Areas.ContainsKey([to]) Then
            x.Add(New XElement("Status", "NotEnd"),
                  New XElement("FromICs", If(m_Areas.ContainsKey(from), m_Areas(from), {from}).Select(Function(ic) New XElement("IC", ic))),
                  New XElement("ToICs", If(m_Areas.ContainsKey([to]), m_Areas([to]), {[to]}).Select(Function(ic) New XElement("IC", ic))))
        End If
        Return New XDocument(x).ToString()
    End Function

End Class
