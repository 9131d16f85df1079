' Geocoder stand-in for the OpenStreetMap Nominatim search that Form1.getOSDdata asks: it listens
' on 127.0.0.1 at the port given on its command line and answers
' GET /search/<words>?format=xml&...&limit=N&countrycodes=cc from the places in gazetteer.csv
' beside it. Start: mono Geocoder.exe PORT, then run the program with
' NOMINATIM_URL=http://127.0.0.1:PORT/search/
Imports System.IO
Imports System.Net
Imports System.Security
Imports System.Text

Module Geocoder

    Sub Main(ByVal args As String())
        ' name;country code;lat;lon;latmin;latmax;lonmin;lonmax;display name
        Dim places = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "gazetteer.csv")).Skip(1).Select(Function(l) l.Split(";"c)).ToArray()
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Do
            Dim context = listener.GetContext()
            Dim request = context.Request
            If Not request.Url.AbsolutePath.StartsWith("/search/") Then
                context.Response.StatusCode = 404
                context.Response.Close()
                Continue Do
            End If
            Dim words = Uri.UnescapeDataString(request.Url.AbsolutePath.Substring("/search/".Length))
            Dim limit = CInt(If(request.QueryString("limit"), "10"))
            Dim codes = If(request.QueryString("countrycodes"), "").ToLowerInvariant().Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            ' A place matches when its name stands in the words, in any case.
            Dim found = places.Where(Function(p) words.IndexOf(p(0), StringComparison.OrdinalIgnoreCase) >= 0 AndAlso
                                         (codes.Length = 0 OrElse codes.Contains(p(1)))).Take(limit)
            Dim xml As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8"" ?>" & vbLf & "<searchresults>" & vbLf)
            For Each p In found
                xml.Append("<place place_id='" & Array.IndexOf(places, p) + 1 & "' boundingbox=""" & String.Join(",", p, 4, 4) &
                           """ lat='" & p(2) & "' lon='" & p(3) & "' display_name='" & SecurityElement.Escape(p(8)) & "'/>" & vbLf)
            Next
            xml.Append("</searchresults>" & vbLf)
            Dim body = Encoding.UTF8.GetBytes(xml.ToString())
            context.Response.ContentType = "text/xml; charset=UTF-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub
End Module
