' Stand-in for the local search web service that frmSearch asks, which is gone. It answers
' GET /LocalSearchService/V2/localSearch?query=...&zip=...&results=... from listings.txt beside it.
' Usage: mono LocalSearchService.exe [port]   (port 8089 when none is given)
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

''' <summary>
''' Loads zip-code centres (lines of three tab-separated fields) and listings (lines of ten) from
''' listings.txt once at start, then answers HTTP requests one at a time on a single thread. Each
''' request is answered with an XML body: an Error element with status 404 or 400, or a ResultSet of
''' listings whose name or category contains the query, within 25 great-circle miles of the zip
''' centre, nearest first, cut to the requested count (10 when absent or unparsable). An exception
''' while answering is written to standard error, and the loop goes on to the next request.
''' </summary>
Module Program

    ''' <summary>Listings farther than this from the zip code's centre are not found.</summary>
    Private Const RadiusMiles As Double = 25

    Private ReadOnly zipCentres As New Dictionary(Of String, Double())
    Private ReadOnly listings As New List(Of String())

    Sub Main(ByVal args As String())
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "listings.txt"))
            If line.StartsWith("#") Then Continue For
            Dim fields As String() = line.Split(ControlChars.Tab)
            If fields.Length = 3 Then
                zipCentres(fields(0)) = New Double() {Number(fields(1)), Number(fields(2))}
            ElseIf fields.Length = 10 Then
                listings.Add(fields)
            End If
        Next
        Dim port As String = If(args.Length > 0, args(0), "8089")
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Console.WriteLine("Local search stand-in listening on port " & port)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
            End Try
        Loop
    End Sub

    Private Function Number(ByVal text As String) As Double
        Return Double.Parse(text, CultureInfo.InvariantCulture)
    End Function

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim query As String = request.QueryString("query")
        Dim zip As String = request.QueryString("zip")
        Dim results As Integer
        If Not Integer.TryParse(request.QueryString("results"), results) Then results = 10
        Console.WriteLine("GET " & request.Url.PathAndQuery)

        Dim reply As New MemoryStream()
        Using writer As XmlWriter = XmlWriter.Create(reply, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            If request.Url.AbsolutePath <> "/LocalSearchService/V2/localSearch" Then
                context.Response.StatusCode = 404
                writer.WriteElementString("Error", "No such service: " & request.Url.AbsolutePath)
            ElseIf String.IsNullOrEmpty(query) OrElse String.IsNullOrEmpty(zip) Then
                context.Response.StatusCode = 400
                writer.WriteElementString("Error", "Both query and zip are required.")
            ElseIf Not zipCentres.ContainsKey(zip) Then
                context.Response.StatusCode = 400
                writer.WriteElementString("Error", "Unknown zip code: " & zip)
            Else
                WriteResults(writer, query, zipCentres(zip), results)
            End If
        End Using

        Dim body As Byte() = reply.ToArray()
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
        context.Response.Close()
    End Sub

    ''' <summary>
    ''' The listings whose name or category holds the query, within RadiusMiles of the centre,
    ''' nearest first. Every Result holds the same elements in the same order, so that the
    ''' table that DataSet.ReadXml infers has Url, MapUrl and BusinessUrl at columns 8, 10 and 11.
    ''' </summary>
    Private Sub WriteResults(ByVal writer As XmlWriter, ByVal query As String, ByVal centre As Double(), ByVal results As Integer)
        Dim found = (From listing In listings
                     Where listing(0).IndexOf(query, StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                           listing(1).IndexOf(query, StringComparison.OrdinalIgnoreCase) >= 0
                     Let miles = Distance(centre(0), centre(1), Number(listing(7)), Number(listing(8)))
                     Where miles <= RadiusMiles
                     Order By miles
                     Select listing, miles).ToList()
        Dim returned = found.Take(results).ToList()

        writer.WriteStartElement("ResultSet")
        writer.WriteAttributeString("totalResultsAvailable", found.Count.ToString())
        writer.WriteAttributeString("totalResultsReturned", returned.Count.ToString())
        writer.WriteAttributeString("firstResultPosition", "1")
        For Each hit In returned
            Dim f As String() = hit.listing
            Dim details As String = "http://local.example.com/details?name=" & Uri.EscapeDataString(f(0)) & "&zip=" & f(5)
            writer.WriteStartElement("Result")
            writer.WriteElementString("Title", f(0))
            writer.WriteElementString("Address", f(2))
            writer.WriteElementString("City", f(3))
            writer.WriteElementString("State", f(4))
            writer.WriteElementString("Phone", f(6))
            writer.WriteElementString("Latitude", f(7))
            writer.WriteElementString("Longitude", f(8))
            writer.WriteElementString("Distance", hit.miles.ToString("0.00", CultureInfo.InvariantCulture))
            writer.WriteElementString("Url", details)
            writer.WriteElementString("ClickUrl", "http://local.example.com/click?url=" & Uri.EscapeDataString(details))
            writer.WriteElementString("MapUrl", "http://maps.example.com/?q=" & Uri.EscapeDataString(f(2) & ", " & f(3) & ", " & f(4) & " " & f(5)))
            writer.WriteElementString("BusinessUrl", f(9))
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()
    End Sub

    ''' <summary>Great-circle distance in miles.</summary>
    Private Function Distance(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double) As Double
        Dim toRadians As Double = Math.PI / 180
        Dim a As Double = Math.Sin((lat2 - lat1) * toRadians / 2) ^ 2 +
            Math.Cos(lat1 * toRadians) * Math.Cos(lat2 * toRadians) * Math.Sin((lon2 - lon1) * toRadians / 2) ^ 2
        Return 2 * 3958.8 * Math.Asin(Math.Sqrt(a))
    End Function

End Module
