' A stand-in for the quotes server that Form1's Download calls, which can't be reached here.
' Started with a port, it takes the requests that reach it when http_proxy points at that port,
' and answers GET .../table.csv with daily quotes, made up from the symbol and the day, for the
' symbols listed in symbols.txt beside it.
Public Module QuoteServer

    Public Sub Main(ByVal args As String())
        Dim symbols As String() = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "symbols.txt"))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim query As Specialized.NameValueCollection = context.Request.QueryString
            Dim symbol As String = query("s")
            Dim first, last As Date
            ' a, b and c are the start month, day and year, and d, e and f the end, as Form1 sends them.
            If context.Request.HttpMethod = "GET" AndAlso context.Request.Url.AbsolutePath = "/table.csv" _
                AndAlso symbols.Contains(symbol) _
                AndAlso ReadDate(query("a"), query("b"), query("c"), first) _
                AndAlso ReadDate(query("d"), query("e"), query("f"), last) AndAlso first <= last Then
                Dim csv As New StringBuilder("Date,Open,High,Low,Close,Volume,Adj Close" & vbLf)
                Dim day As Date = last
                While day >= first
                    If day.DayOfWeek <> DayOfWeek.Saturday And day.DayOfWeek <> DayOfWeek.Sunday Then
                        ' Seeded by the symbol and the day, so the same request gives the same file.
                        Dim random As New Random(symbol.Sum(Function(c) AscW(c)) * 100000 + day.Year * 366 + day.DayOfYear)
                        Dim open As Double = 20 + random.NextDouble() * 80
                        Dim close As Double = open * (0.95 + random.NextDouble() * 0.1)
                        Dim high As Double = Math.Max(open, close) * (1 + random.NextDouble() * 0.02)
                        Dim low As Double = Math.Min(open, close) * (1 - random.NextDouble() * 0.02)
                        csv.Append(String.Join(",", day.ToString("yyyy-MM-dd"), Price(open), Price(high), Price(low), Price(close), random.Next(100000, 10000000), Price(close)) & vbLf)
                    End If
                    day = day.AddDays(-1)
                End While
                Dim body As Byte() = Encoding.ASCII.GetBytes(csv.ToString())
                context.Response.ContentType = "text/csv"
                context.Response.OutputStream.Write(body, 0, body.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        Loop
    End Sub

    Private Function ReadDate(ByVal month As String, ByVal day As String, ByVal year As String, ByRef value As Date) As Boolean
        Return Date.TryParseExact(year & month & day, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, value)
    End Function

    Private Function Price(ByVal value As Double) As String
        Return value.ToString("0.00", CultureInfo.InvariantCulture)
    End Function

End Module
