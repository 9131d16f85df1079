' Computes and plots seismic response spectra, either from the NTC 2008 grid interpolated at a
' chosen site or from fixed EC8 soil tables. A site is chosen by name, which is geocoded and shown
' in an embedded OpenStreetMap page, or by typed coordinates. calc_Click then interpolates ag, F0
' and TC* from the four nearest grid nodes in lettura and fills lista (elastic) and lista2
' (design, reduced by q). calcEC8_Click fills the same two lists from the EC8 tables. Both set
' TcAll and qAll, which adrs_Click reads to build lista3 as displacement–acceleration pairs.
' Button3_Click reruns the active calculator and adrs_Click before exporting all three lists row
' by row, and Form1_Load must run first because it sets the number culture and loads the grid.
Imports ZedGraph
Imports System.IO
Imports System.Net

Public Class Form1

    ''' <summary>
    ''' Input parameters shown in the input grid. calc_Click reads Ss, St and damping by row
    ''' position 0, 1 and 3, so these rows must stay in the order Form1_Load adds them; a manual
    ''' "ag" row is always appended after them.
    ''' </summary>
    Private dinput As New DataTable
    Private myCurve As LineItem
    ''' <summary>
    ''' Hazard grid, one row per node. Column 0 is the node ID, column 1 longitude and column 2
    ''' latitude (as getDistance is called), and from col2 onward come ag, F0, TC* triples. It has
    ''' room for 10752 rows of 31 columns; a longer file overflows it during loading.
    ''' </summary>
    Dim lettura(10751, 30) As Double
    ''' <summary>
    ''' Elastic spectrum (T, Sa) from whichever calculator ran last; adrs_Click and the export also
    ''' read it.
    ''' </summary>
    Dim lista As New PointPairList
    ''' <summary>
    ''' Design spectrum from the last calculation, reduced by q and floored at 0.2·ag.
    ''' </summary>
    Dim lista2 As New PointPairList
    ''' <summary>
    ''' ADRS pairs (Sd, Sa) built by adrs_Click; the export reads it index-aligned with lista and
    ''' lista2.
    ''' </summary>
    Dim lista3 As New PointPairList
    ''' <summary>
    ''' A new list built from lista for the green overlay drawn by showEl_Click.
    ''' </summary>
    Dim listaEl As New PointPairList
    ''' <summary>
    ''' True once adrs_Click has plotted Sd against Sa; showEl_Click then recomputes so the overlay
    ''' lands on T–Sa axes.
    ''' </summary>
    Dim adrsPlot As Boolean = False
    ''' <summary>
    ''' Manually typed ag in g, kept between runs so the prompt appears only the first time
    ''' coordinates are missing.
    ''' </summary>
    Dim agin As String = ""
    ''' <summary>
    ''' latV and lonV are set by getOSDdata from the geocoder reply and then replaced by the shifted
    ''' values from convertiWGS84toED50; the lat and lng boxes keep the unshifted ones.
    ''' </summary>
    Public latV As Double
    Public lonV As Double
    Public elV As Double

    ''' <summary>
    ''' Corner period and behaviour factor of the last calculation, read by adrs_Click; adrs_Click
    ''' runs a calculator itself before using them.
    ''' </summary>
    Public TcAll As Double = 0
    Public qAll As Double = 1
    ''' <summary>
    ''' Gravity in m/s², used to turn grid ag into g and Sa in g into m/s² for Sd and the ADRS
    ''' curve.
    ''' </summary>
    Private Const g As Double = 9.81

    'Utils to show/plot graphs
    Private Sub CreateGraph(ByVal list As PointPairList, ByVal title As String, ByVal xtit As String, ByVal ytit As String, ByRef col As Color, Optional ByVal add As Boolean = False)
        ' Obtain a reference to the GraphPane
        Dim myGraphPane As GraphPane = zgc1.GraphPane
        ' Clear out any old data from the graph
        If add = False Then myGraphPane.CurveList.Clear()
        ' Set the Title of the graph
        myGraphPane.Title.Text = title
        myGraphPane.XAxis.Title.Text = xtit
        myGraphPane.YAxis.Title.Text = ytit
        myGraphPane.Legend.IsVisible = False
        ' The title doubles as the curve label, and myCurve keeps the last curve added. With add
        ' True, the earlier curves stay, which is how showEl_Click overlays.
        myCurve = myGraphPane.AddCurve(title, list, col, SymbolType.None)
        myCurve.Line.Width = 2
        myGraphPane.Chart.Fill = New Fill(Color.White)
        myGraphPane.Fill = New Fill(Color.White)
        ' Tell ZedGraph to calculate the axis ranges
        zgc1.AxisChange()
        ' Make sure the Graph gets redrawn
        zgc1.Refresh()
    End Sub

    ''' <summary>
    ''' Must finish before any calculation, since it fills lettura and the input table that
    ''' calc_Click indexes.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Forces '.' decimals and no grouping on this thread, so that Double.Parse of the CSV and
        ' geocoder text, and the numbers written to boxes and the export file, all use a dot
        ' whatever the machine locale.
        Dim myC = Globalization.CultureInfo.CreateSpecificCulture("en-us")
        myC.NumberFormat.NumberDecimalSeparator = "."
        myC.NumberFormat.NumberGroupSeparator = ""
        System.Threading.Thread.CurrentThread.CurrentCulture = myC
        System.Threading.Thread.CurrentThread.CurrentUICulture = myC

        'Check connection
        If HasInternetConnection("https://google.it/") = False Then
            ' Only a warning: loading continues, and later map calls fail inside their own Try
            ' blocks.
            MsgBox("Please connect to the Internet to use maps service.")
        End If

        slsel.SelectedIndex = 2
        suolo.SelectedIndex = 0
        dinput.Columns.Add()
        dinput.Columns.Add()
        ' Ss is overwritten by each calc_Click with the computed soil factor; St is user-edited
        ' and multiplied in as S = Ss·St.
        dinput.Rows.Add("Ss", 1)
        dinput.Rows.Add("St", 1)
        dinput.Rows.Add("Cc", 1)
        ' A damping ratio of 0.05 gives etaSmorz = √(10/(5+5)) = 1 in calc_Click.
        dinput.Rows.Add("Smorz.", 0.05)
        input.DataSource = dinput
        ' Parameter names are locked; only the values can be edited.
        input.Columns(0).ReadOnly = True

        'load file
        Dim mappa As New StreamReader(My.Application.Info.DirectoryPath & "\mappaItalia.csv")
        'Header
        mappa.ReadLine()
        ' Three header lines are skipped. Each later line needs at least 30 non-empty ';' fields,
        ' because RemoveEmptyEntries drops blank cells and shifts later columns left.
        mappa.ReadLine()
        mappa.ReadLine()
        Dim cont As Integer = 0
        Dim ff() As String
        Dim j As Integer
        Do While mappa.Peek() <> -1
            ff = mappa.ReadLine.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            ' Only columns 0–29 are filled; column 30 stays 0.
            For j = 0 To 29
                lettura(cont, j) = Double.Parse(ff(j))
            Next
            cont += 1
        Loop
        mappa.Close()
        ec8soil.SelectedIndex = 0
        sptype.SelectedIndex = 0
        spNTC.SelectedIndex = 0

        ' Draws an empty white pane until the first calculation.
        CreateGraph(lista, "", "", "", Color.Blue)
        MsgBox("DISCLAIMER:" & vbNewLine & "The author is not responsible in any case for the output data given by the program." & vbNewLine & " " & vbNewLine &
                "L'autore non è responsabile in nessun caso dell'output fornito dal programma." & vbNewLine & "L'interpolazione fra i punti del reticolo NTC2008 è lineare e non viene eseguita nessuna verifica sulla sua qualità.", vbInformation, "Design Spectra")
    End Sub

    'OPENSTREET map
    Public Sub cambiaInd(ByVal larg As Integer, ByVal alt As Integer, Optional ByVal indir As String = "Milano", Optional ByVal latIN As Double = 0,
                         Optional ByVal lonIN As Double = 0)
        ' Clears the alpha and k results, which belong to the previous site.
        alBox.Text = ""
        kBox.Text = ""
        Try
            If indir = "" Then
                indir = "Milano"
            End If
            Dim bbox As String = ""

            ' A zero sum of lat and lon means no coordinates were given, so the name is geocoded
            ' and bbox is filled by reference; a point where lat = −lon also takes this path.
            ' Otherwise bbox is lon·0.99999, lat·0.99999, lon·1.00001, lat·1.00001 joined by %2C
            ' (encoded commas). For example, lon 9 and lat 45 give 8.99991, 44.99955, 9.00009,
            ' 45.00045.
            If (latIN + lonIN) = 0 Then
                getOSDdata(indir, bbox)
            Else
                'no search
                bbox = (0.99999 * lonIN) & "%2C" & (0.99999 * latIN) & "%2C" & (1.00001 * lonIN) &
                    "%2C" & (1.00001 * latIN)
            End If

            ''Use iframe
            Dim wc2 As New System.IO.StreamWriter(Path.GetTempPath & "\tempAdd.htm", False)
            ' Writes a one-page HTML file to the temp folder holding an iframe of the OSM embed
            ' view. The X-UA-Compatible meta asks the WebBrowser control for its newest IE engine
            ' mode.
            wc2.WriteLine("<html>")
            wc2.WriteLine("<head>")
            wc2.WriteLine("<meta http-equiv=" & Chr(34) & "X-UA-Compatible" & Chr(34) & " content=" & Chr(34) & "IE=edge" & Chr(34) & " />")
            wc2.WriteLine("</head>")
            wc2.WriteLine("<body style=" & Chr(34) & "margin: 0" & Chr(34) & ">")
            ' The iframe is 5 px narrower and shorter than brow, and the bbox goes straight into
            ' the embed query.
            wc2.WriteLine("<iframe width=" & Chr(34) & larg - 5 & Chr(34) & " height=" & Chr(34) & alt - 5 & Chr(34) & " frameborder=" & Chr(34) & "0" & Chr(34) & " scrolling=" & Chr(34) & "no" & Chr(34) & " marginheight=" & Chr(34) & "0" & Chr(34) & " marginwidth=" & Chr(34) & "0" & Chr(34) & " src=" & Chr(34) &
                          "https://www.openstreetmap.org/export/embed.html?bbox=" & bbox & "&amp;layer=mapnik" & Chr(34) & " style=" & Chr(34) & "border: 1px solid black" & Chr(34) & "></iframe><br/>")
            wc2.WriteLine("</body>")
            wc2.WriteLine("</html>")
            wc2.Close()
            ' Navigation comes after wc2.Close, so the page is complete when brow loads it. Any
            ' exception above is swallowed and the previous map stays.
            brow.Url = New Uri(Path.GetTempPath & "tempAdd.htm")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Makes one request with a 4 s timeout. Any exception, whether from name lookup, timeout or an
    ''' HTTP error status, returns False; only a reply that arrives returns True.
    ''' </summary>
    Public Function HasInternetConnection(ByRef url As String) As Boolean

        Dim pingurl As New Uri(url)
        Dim webreq As WebRequest = WebRequest.Create(pingurl)
        Dim webresp As WebResponse
        Try
            webreq.Timeout = 4000 ' 4 sec.
            webresp = webreq.GetResponse()
            webresp.Close()
            webreq = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub addr_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles addr.KeyDown
        ' Enter in the address box acts as the address search button.
        If e.KeyCode = Keys.Enter Then
            vaiIndirizzo_Click(Me, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub lat_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lat.KeyDown
        ' Enter in either coordinate box triggers navigation by coordinates.
        If e.KeyCode = Keys.Enter Then
            vaiCoords_Click(Me, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub lng_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lng.KeyDown
        If e.KeyCode = Keys.Enter Then
            vaiCoords_Click(Me, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub vaiIndirizzo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vaiIndirizzo.Click
        ' An empty address is ignored.
        If addr.Text <> "" Then
            cambiaInd(brow.Width, brow.Height, addr.Text)
        End If
    End Sub

    ''' <summary>
    ''' Geocodes a place name into latV/lonV, the lat/lng boxes and a bbox string for the map. If
    ''' the reply is missing or unparsable, bbox and the boxes keep what they held.
    ''' </summary>
    Public Sub getOSDdata(ByVal ind As String, ByRef bbox As String)
        Dim tt() As String = ind.Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If tt.Length = 0 Then Exit Sub

        ' Words are joined with %20, so "Piazza Duomo" becomes "Piazza%20Duomo"; repeated spaces
        ' collapse.
        Dim del As String = tt(0)
        For i As Integer = 1 To tt.Length - 1
            del = del & "%20" & tt(i)
        Next

        ' NOMINATIM_URL, when set, points the search at another geocoder (up to and including /search/).
        Dim l1 As String = If(Environment.GetEnvironmentVariable("NOMINATIM_URL"), "https://nominatim.openstreetmap.org/search/") & del & "?format=xml&polygon=1&email=info@spectra.example"
        ' Asks for one XML result limited to Italy.
        Dim url As Uri = New Uri(l1 & "&namedetails=0&extratags=0" & "&limit=1" & "&countrycodes=it")


        Dim req As WebRequest = WebRequest.Create(url)

        'tenta risposta
        Try
            Dim resp As HttpWebResponse = req.GetResponse()
            Dim str As StreamReader = New StreamReader(resp.GetResponseStream())
            Dim repl As String
            repl = str.ReadToEnd
            str.Close()

            ' An early exit here also skips the datum shift below, so latV and lonV are left
            ' untouched.
            If repl.Contains("ZERO_RESULTS") Then
                Exit Sub
            End If

            ' The XML is split on spaces, so attributes such as lat='45.4' become separate tokens.
            ' Quotes and commas are stripped from lat and lon before parsing.
            Dim tokens() As String = repl.Split(" ".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            Dim latS As String()
            Dim lonS As String()
            Dim bbS As String()
            For i = 0 To tokens.Length - 1
                If tokens(i).StartsWith("lat=") Then
                    latS = tokens(i).Split("=".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    latV = Double.Parse(latS(1).Replace(",", "").Replace("'", ""))
                    lat.Text = latV
                End If
                If tokens(i).StartsWith("lon=") Then
                    lonS = tokens(i).Split("=".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    lonV = Double.Parse(lonS(1).Replace(",", "").Replace("'", ""))
                    lng.Text = lonV
                End If
                If tokens(i).StartsWith("boundingbox=") Then
                    bbS = tokens(i).Split("=".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    ' The box arrives as min lat, max lat, min lon, max lon and is reordered to
                    ' min lon, min lat, max lon, max lat for the embed URL. For example,
                    ' "44,46,8,10" becomes "8%2C44%2C10%2C46".
                    bbox = bbS(1).Replace(Chr(34), "")
                    Dim bb2() As String = bbox.Split(",".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                    bbox = bb2(2) & "%2C" & bb2(0) & "%2C" & bb2(3) & "%2C" & bb2(1)

                End If
            Next

        Catch ex As Exception

        End Try
        ' Runs whether or not the request succeeded, shifting whatever latV and lonV hold at that
        ' point.
        Try
            Dim ris As PointF = convertiWGS84toED50(lonV, latV)
            latV = ris.Y
            lonV = ris.X

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Both coordinates are given, so the place name is not used.
    ''' An empty or non-numeric box leaves the map as it was.
    ''' </summary>
    Private Sub vaiCoords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles vaiCoords.Click
        Try
            ' The text boxes are converted to Double as they bind to the optional parameters, so
            ' the caught InvalidCastException comes from that conversion, not from cambiaInd.
            cambiaInd(brow.Width, brow.Height, "Milano", lat.Text, lng.Text)
        Catch ex As InvalidCastException
        End Try
    End Sub

    ''' <summary>
    ''' Returns distance in km, typed as Object. Example: two points on one meridian 1° apart give
    ''' dLat = 0.017453 and a = sin²(0.0087266) ≈ 7.615e-5, so c ≈ 0.017453 and d ≈ 111.2 km.
    ''' </summary>
    Function getDistance(ByVal latitude1 As Double, ByVal longitude1 As Double, ByVal latitude2 As Double, ByVal longitude2 As Double)
        ' Haversine formula
        Dim R As Double = 6371 ' Earth's mean radius in km
        Dim a, c, d As Double
        Dim dLat, dLon As Double
        Dim rLat1, rLat2 As Double
        Dim DEG_TO_RAD As Double = Math.PI / 180

        dLat = DEG_TO_RAD * (latitude2 - latitude1)
        dLon = DEG_TO_RAD * (longitude2 - longitude1)
        rLat1 = DEG_TO_RAD * latitude1
        rLat2 = DEG_TO_RAD * latitude2

        a = Math.Sin(dLat / 2) * Math.Sin(dLat / 2) + Math.Cos(rLat1) * Math.Cos(rLat2) * Math.Sin(dLon / 2) * Math.Sin(dLon / 2)
        c = 2 * Math.Asin(Math.Sqrt(a))
        d = R * c

        Return d
    End Function

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        ' Copies the current site into point 1 of the distance tool.
        lat1.Text = lat.Text
        lon1.Text = lng.Text
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        ' Copies the current site into point 2.
        lat2.Text = lat.Text
        lon2.Text = lng.Text
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        If lat1.Text <> "" And lat2.Text <> "" And lon1.Text <> "" And lon2.Text <> "" Then
            ' Runs only when all four boxes are filled; the result is in km.
            dist.Text = getDistance(Double.Parse(lat1.Text), Double.Parse(lon1.Text), Double.Parse(lat2.Text), Double.Parse(lon2.Text))
        End If
    End Sub

    ''' <summary>
    ''' Builds the D.M. 2008 spectra for the selected limit state. It gets ag, F0 and TC* from grid
    ''' interpolation or manual input, derives the soil factor and corner periods, fills lista and
    ''' lista2 for T = 0…4 s, stores TcAll and qAll, and plots one list.
    ''' </summary>
    Private Sub calc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calc.Click

        Dim tr2 As Integer = 0
        Dim col2 As Integer = 0
        ' Each limit state sets the period shown as Tr and col2, the first of three grid columns
        ' read as ag, F0 and TC*. SLD and SLO also force q to 1.
        If slsel.Text = "SLV" Then
            tr2 = 475
            col2 = 21
        End If
        If slsel.Text = "SLC" Then
            tr2 = 975
            col2 = 24
        End If
        If slsel.Text = "SLD" Then
            tr2 = 50
            col2 = 6
            fattq.Value = 1
        End If
        If slsel.Text = "SLO" Then
            tr2 = 30
            col2 = 3
            fattq.Value = 1
        End If

        'other variables
        Dim ag, F0 As Double
        'Calculation
        Dim ss, S, etaSmorz, TB, TCstar, TD As Double

        ' Without coordinates there is no grid lookup. ag comes from a prompt, shown once and
        ' cached in agin, while F0 = 2.5 and TC* = 0.6 are fixed; a non-numeric answer gives ag =
        ' 0.1.
        If lat.Text = "" Or lng.Text = "" Then
            If agin = "" Then
                agin = InputBox("Desired ag in [g]?", "Input ag", agin)
            End If
            Try
                ' Any earlier "ag" row is dropped before the new one is added; the Try absorbs any
                ' error raised by the removal loop.
                For Each r In dinput.Rows
                    If r.Item(0) = "ag" Then dinput.Rows.Remove(r)
                Next
            Catch ex As Exception
            End Try
            dinput.Rows.Add("ag", agin)
            input.DataSource = dinput

            Try
                ag = CDbl(agin)
            Catch ex As Exception
                ag = 0.1
            End Try
            F0 = 2.5
            TCstar = 0.6
        Else
            'search better column
            Dim dist As New SortedList(Of Double, Integer)
            ' Rows 0 to 10750 are scanned, so lettura must hold that many nodes.
            For i = 0 To 10750
                dist.Add(getDistance(lettura(i, 2), lettura(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text)), lettura(i, 0))
            Next
            Dim d1, d2, d3, d4 As Double
            Dim ag1, ag2, ag3, ag4 As Double
            Dim TC1, TC2, TC3, TC4 As Double
            Dim F01, F02, F03, F04 As Double
            ' A second pass finds the rows of those four IDs and reads their distances and values.
            ' IDpts ends up showing the ID matched last in file order.
            For i = 0 To 10750
                If dist.Values(0) = lettura(i, 0) Then
                    d1 = getDistance(lettura(i, 2), lettura(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                    ag1 = lettura(i, col2)
                    F01 = lettura(i, col2 + 1)
                    TC1 = lettura(i, col2 + 2)
                    IDpts.Text = "ID: " & lettura(i, 0)
                End If
                If dist.Values(1) = lettura(i, 0) Then
                    d2 = getDistance(lettura(i, 2), lettura(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                    ag2 = lettura(i, col2)
                    F02 = lettura(i, col2 + 1)
                    TC2 = lettura(i, col2 + 2)
                    IDpts.Text = "ID: " & lettura(i, 0)
                End If
                If dist.Values(2) = lettura(i, 0) Then
                    d3 = getDistance(lettura(i, 2), lettura(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                    ag3 = lettura(i, col2)
                    F03 = lettura(i, col2 + 1)
                    TC3 = lettura(i, col2 + 2)
                    IDpts.Text = "ID: " & lettura(i, 0)
                End If
                If dist.Values(3) = lettura(i, 0) Then
                    d4 = getDistance(lettura(i, 2), lettura(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                    ag4 = lettura(i, col2)
                    F04 = lettura(i, col2 + 1)
                    TC4 = lettura(i, col2 + 2)
                    IDpts.Text = "ID: " & lettura(i, 0)
                End If
            Next

            'calculate
            TCstar = interpLin(TC1, TC2, TC3, TC4, d1, d2, d3, d4)
            ag = interpLin(ag1, ag2, ag3, ag4, d1, d2, d3, d4) / g
            F0 = interpLin(F01, F02, F03, F04, d1, d2, d3, d4)

        End If

        ' The soil factor is 1 for A and any text other than B–E; for the others it is a linear
        ' function of F0·ag clamped to a range per soil. For soil B with F0 = 2.5: ag = 0.2 gives
        ' 1.4 − 0.2 = 1.2 (the cap), and ag = 0.4 gives 1.0 (the floor).
        ss = 1
        If suolo.SelectedItem = "B" Then
            ss = 1.4 - 0.4 * F0 * ag
            If ss < 1 Then
                ss = 1
            End If
            If ss > 1.2 Then
                ss = 1.2
            End If
        End If

        If suolo.SelectedItem = "C" Then
            ss = 1.7 - 0.6 * F0 * ag
            If ss < 1 Then
                ss = 1
            End If
            If ss > 1.5 Then
                ss = 1.5
            End If
        End If

        If suolo.SelectedItem = "D" Then
            ss = 2.4 - 1.5 * F0 * ag
            If ss < 0.9 Then
                ss = 0.9
            End If
            If ss > 1.8 Then
                ss = 1.8
            End If
        End If

        If suolo.SelectedItem = "E" Then
            ss = 2 - 1.1 * F0 * ag
            If ss < 1 Then
                ss = 1
            End If
            If ss > 1.6 Then
                ss = 1.6
            End If
        End If

        'Update
        input.Rows(0).Cells(1).Value = ss

        'write out
        Dim dout As New DataTable
        dout.Columns.Add()
        dout.Columns.Add()

        ' Output table: ag in g, F0 and TC* rounded to 4 decimals, plus Tr.
        dout.Rows.Add("a/g", Math.Round(ag, 4))
        dout.Rows.Add("F0", Math.Round(F0, 4))
        dout.Rows.Add("TC*", Math.Round(TCstar, 4))
        dout.Rows.Add("Tr", tr2)
        param.DataSource = dout

        'calculate amplification
        Dim eta As Double
        ' eta scales TC* into Tc and stays 1 for soil A. For soil B with TC* = 0.3: 1.1·0.3^−0.2 ≈
        ' 1.1·1.272 ≈ 1.40, so Tc ≈ 0.42 s.
        eta = 1.0
        If suolo.SelectedItem = "B" Then
            eta = 1.1 * Math.Pow(TCstar, -0.2)
        End If
        If suolo.SelectedItem = "C" Then
            eta = 1.05 * Math.Pow(TCstar, -0.33)
        End If
        If suolo.SelectedItem = "D" Then
            eta = 1.25 * Math.Pow(TCstar, -0.5)
        End If
        If suolo.SelectedItem = "E" Then
            eta = 1.15 * Math.Pow(TCstar, -0.4)
        End If

        'CALCULATE SPECTRUM
        Dim Tc As Double
        ' TB = Tc/3 and TD = 4·ag + 1.6. With Tc = 0.42 and ag = 0.2, TB = 0.14 s and TD = 2.4 s.
        Tc = TCstar * eta
        TB = Tc / 3
        TD = 4 * ag + 1.6

        ' S = Ss·St is read back from the grid, so it uses the ss written just above and whatever
        ' St the user typed.
        S = input.Rows(0).Cells(1).Value * input.Rows(1).Cells(1).Value

        ' Damping correction from row 3: 0.05 gives √(10/10) = 1, and 0.10 gives √(10/15) ≈ 0.816.
        etaSmorz = Math.Sqrt(10 / (5 + 100 * input.Rows(3).Cells(1).Value))

        'fill List
        lista.Clear()

        ' Floor ratio, applied only to the design curve.
        Dim c As Double = 0.2
        ' 401 samples at T = 0, 0.01 … 4.00 s. The curve rises linearly from ag·S at T = 0 to the
        ' plateau ag·S·η·F0 at TB, stays flat to Tc, decays as 1/T to TD and as 1/T² beyond. With
        ' ag 0.2, S 1.2, η 1 and F0 2.5, the plateau is 0.6 g.
        For i = 0 To 400
            Dim La1 As Double = 0
            Dim t As Double = i * 0.01
            If t < TB Then
                La1 = ag * S * etaSmorz * F0 * (t / TB + (1 / (etaSmorz * F0)) * (1 - t / TB))
            ElseIf (t >= TB And t < Tc) Then
                La1 = ag * S * etaSmorz * F0
            ElseIf (t >= Tc And t < TD) Then
                La1 = ag * S * etaSmorz * F0 * (Tc / t)
            Else
                La1 = ag * S * etaSmorz * F0 * (Tc * TD / (t ^ 2))
            End If
            lista.Add(t, La1)
        Next

        lista2.Clear()
        ' Same shape with η replaced by 1/q, so q = 4 lowers that plateau to 0.15 g; the curve
        ' still starts at ag·S at T = 0.
        etaSmorz = 1 / fattq.Value
        For i = 0 To 400
            Dim La1 As Double = 0
            Dim t As Double = i * 0.01

            If t < TB Then
                La1 = ag * S * etaSmorz * F0 * (t / TB + (1 / (etaSmorz * F0)) * (1 - t / TB))
            ElseIf (t >= TB And t < Tc) Then
                La1 = ag * S * etaSmorz * F0
            ElseIf (t >= Tc And t < TD) Then
                La1 = ag * S * etaSmorz * F0 * (Tc / t)
            Else
                La1 = ag * S * etaSmorz * F0 * (Tc * TD / (t ^ 2))
            End If
            ' No design ordinate goes below 0.2·ag.
            If La1 < (c * ag) Then
                La1 = c * ag
            End If
            lista2.Add(t, La1)
        Next
        ' Kept for adrs_Click, which reads them after this method returns.
        TcAll = Tc
        qAll = fattq.Value

        ' Both lists are always filled; spNTC only picks which one is drawn.
        If spNTC.SelectedItem = "elastic" Then
            CreateGraph(lista, "Elastic spectrum D.M. 2008", "T [s]", "Sa [g]", Color.Red)
        Else
            CreateGraph(lista2, "Design spectrum for " & slsel.Text, "T [s]", "Sa [g]", Color.Red)
        End If
    End Sub

    ''' <summary>
    ''' Weights each value by 1/d and normalises by the sum of weights. Example: p = 0.2, 0.3, 0.4,
    ''' 0.5 at d = 1, 2, 2, 4 gives 0.675 / 2.25 = 0.3. A site on a grid node (d1 = 0) takes p1.
    ''' </summary>
    Function interpLin(ByVal p1, ByVal p2, ByVal p3, ByVal p4, ByVal d1, ByVal d2, ByVal d3, ByVal d4) As Double
        ' Callers pass the nearest node first, so only d1 can be zero. A zero d2 would need two
        ' nodes at equal distance, which the SortedList rejects first.
        If d1 = 0 Then Return p1
        Return (p1 / d1 + p2 / d2 + p3 / d3 + p4 / d4) / (1 / d1 + 1 / d2 + 1 / d3 + 1 / d4)
    End Function

    Private Sub slsel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles slsel.SelectedIndexChanged
        ' Both branches select spNTC index 1; for SLD and SLO, calc_Click also forces fattq to 1.
        If (slsel.Text = "SLV" Or slsel.Text = "SLC") Then
            fattq.Enabled = True
            spNTC.SelectedIndex = 1
        Else
            fattq.Enabled = False
            spNTC.SelectedIndex = 1
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click


        ' Runs the calculator for the active tab and then adrs_Click, which runs it again, so
        ' lista, lista2 and lista3 come from one set of inputs and all hold 401 points.
        If tb1.SelectedIndex = 1 Then
            calcEC8_Click(Me, System.EventArgs.Empty)
        Else
            calc_Click(Me, System.EventArgs.Empty)
        End If

        adrs_Click(Me, System.EventArgs.Empty)

        ' Filter 2 is preselected and writes ';' separators; choosing any other filter writes
        ' tabs.
        salvasp.FilterIndex = 2
        If salvasp.ShowDialog() <> DialogResult.OK Then Exit Sub

        If salvasp.FileName <> "" Then
            Dim out As New StreamWriter(salvasp.FileName, False)
            Dim s As String

            Dim vad As Double
            Dim Se As Double
            Dim T As Double
            out.WriteLine("T [s];Sd_el;Sa_el;Sa_code;Sd_q;Sa_q;")
            ' The loop bound comes from lista2 but lista and lista3 are indexed too, which relies
            ' on the equal lengths above.
            For i = 0 To lista2.Count - 1
                'elastic
                T = lista(i).X
                ' Sd = Se·g·(T/2π)². Example: Se = 0.5 g, T = 1 s gives 4.905·0.0253 ≈
                ' 0.124.
                Se = lista(i).Y
                ' Same T = 0 substitution as adrs_Click.
                If T = 0 Then
                    T = 0.001
                End If
                vad = Se * g * (T / (2 * Math.PI)) ^ 2

                s = ";"
                If salvasp.FilterIndex <> 2 Then s = vbTab
                ' Columns: T, unrounded Sd, elastic Sa, design Sa, then the ADRS Sd and Sa rounded
                ' to 4 decimals.
                out.WriteLine(Math.Round(lista(i).X, 2) & s & vad & s & Math.Round(lista(i).Y, 2) & s & Math.Round(lista2(i).Y, 2) _
                    & s & Math.Round(lista3(i).X, 4) & s & Math.Round(lista3(i).Y, 4))
            Next

            out.Close()
        End If

    End Sub

    ''Function called from outside
    Public Function spettroEC8(ByVal smorz As Double, ByVal soilType As String, ByVal ag As Double, ByVal type1 As Boolean,
                                    ByVal q As Double, ls As String, Optional ByVal elastic As Boolean = False) As PointPairList
        ' Builds an EC8 spectrum for callers outside the form. The elastic result has 400 points
        ' at T = 0.01…4.00 s; otherwise the list is cleared and refilled with 401 design points
        ' from T = 0.
        Dim ris As New PointPairList

        Dim etaSmorz, S, a As Double
        Dim TB, TC, TD As Double
        ' 0.05 damping gives η = 1.
        etaSmorz = Math.Sqrt(10 / (5 + smorz * 100))

        ' Type 1 and type 2 tables give S, TB, TC and TD per soil; a soil text other than A–E
        ' leaves all four at 0.
        If type1 Then
            If soilType = "A" Then
                S = 1.0
                TB = 0.15
                TC = 0.4
                TD = 2.0
            ElseIf soilType = "B" Then
                S = 1.2
                TB = 0.15
                TC = 0.5
                TD = 2.0
            ElseIf soilType = "C" Then
                S = 1.15
                TB = 0.2
                TC = 0.6
                TD = 2.0
            ElseIf soilType = "D" Then
                S = 1.35
                TB = 0.2
                TC = 0.8
                TD = 2.0
            ElseIf soilType = "E" Then
                S = 1.4
                TB = 0.15
                TC = 0.5
                TD = 2.0
            End If
        Else
            If soilType = "A" Then
                S = 1.0
                TB = 0.05
                TC = 0.25
                TD = 1.2
            ElseIf soilType = "B" Then
                S = 1.35
                TB = 0.05
                TC = 0.25
                TD = 1.2
            ElseIf soilType = "C" Then
                S = 1.5
                TB = 0.1
                TC = 0.25
                TD = 1.2
            ElseIf soilType = "D" Then
                S = 1.8
                TB = 0.1
                TC = 0.3
                TD = 1.2
            ElseIf soilType = "E" Then
                S = 1.6
                TB = 0.05
                TC = 0.25
                TD = 1.2
            End If
        End If

        a = ag
        For i = 0 To 399
            Dim La1 As Double = 0
            Dim t As Double = i * 0.01 + 0.01
            If t < TB Then
                ' Rises from a·S at T = 0 to a·S·2.5η at TB.
                La1 = a * S * (1 + t / TB * (etaSmorz * 2.5 - 1))
            ElseIf (t >= TB And t < TC) Then
                La1 = a * S * etaSmorz * 2.5
            ElseIf (t >= TC And t < TD) Then
                La1 = a * S * etaSmorz * 2.5 * (TC / t)
            Else
                La1 = a * S * etaSmorz * 2.5 * (TC * TD / (t ^ 2))
            End If
            ris.Add(t, La1)
        Next

        'Return if elastic selected
        If elastic Then
            Return ris
        End If

        'OTHERWISE
        ris.Clear()

        Dim c As Double = 0.2
        ' "DLS" matches in any case but "OLS" only in upper case. ag is divided by 2.5 and a
        ' message box appears, even for outside callers.
        If ls.ToUpper = "DLS" Or ls = "OLS" Then
            a = a / 2.5
            MsgBox("Sa=" & a & " is considered.", vbInformation)
            For i = 0 To 400
                Dim La1 As Double = 0
                Dim t As Double = i * 0.01
                ' Starts at 2/3·a·S and keeps the damping η. In this branch the 0.2·a floor
                ' applies only between TC and TD.
                If t < TB Then
                    La1 = a * S * (2 / 3 + t / TB * (etaSmorz * 2.5 - 2 / 3))
                ElseIf (t >= TB And t < TC) Then
                    La1 = a * S * etaSmorz * 2.5
                ElseIf (t >= TC And t < TD) Then
                    La1 = a * S * etaSmorz * 2.5 * (TC / t)
                    If La1 < (c * a) Then
                        La1 = c * a
                    End If
                Else
                    La1 = a * S * etaSmorz * 2.5 * (TC * TD / (t ^ 2))
                End If
                ris.Add(t, La1)
            Next
        Else
            ' η becomes 1/q and every point is floored. Soil B type 1, a = 0.25, q = 4: plateau
            ' 0.25·1.2·2.5/4 = 0.1875; at T = 2.5 s, 0.1875·(0.5·2/6.25) = 0.03, raised to 0.05.
            etaSmorz = 1 / q
            For i = 0 To 400
                Dim La1 As Double = 0
                Dim t As Double = i * 0.01
                If t < TB Then
                    La1 = a * S * (2 / 3 + t / TB * (etaSmorz * 2.5 - 2 / 3))
                ElseIf (t >= TB And t < TC) Then
                    La1 = a * S * etaSmorz * 2.5
                ElseIf (t >= TC And t < TD) Then
                    La1 = a * S * etaSmorz * 2.5 * (TC / t)
                Else
                    La1 = a * S * etaSmorz * 2.5 * (TC * TD / (t ^ 2))
                End If
                If La1 < (c * a) Then
                    La1 = c * a
                End If
                ris.Add(t, La1)
            Next
        End If
        Return ris
    End Function

    ''' <summary>
    ''' Same EC8 tables and formulas as spettroEC8, read from the form controls. Here lista also
    ''' starts at T = 0 with 401 points, matching lista2 for the export.
    ''' </summary>
    Private Sub calcEC8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles calcEC8.Click
        Dim etaSmorz, S, a As Double
        Dim TB, TC, TD As Double
        etaSmorz = Math.Sqrt(10 / (5 + ec8smorz.Value * 100))
        If tp1.Checked Then
            If ec8soil.Text = "A" Then
                S = 1.0
                TB = 0.15
                TC = 0.4
                TD = 2.0
            ElseIf ec8soil.Text = "B" Then
                S = 1.2
                TB = 0.15
                TC = 0.5
                TD = 2.0
            ElseIf ec8soil.Text = "C" Then
                S = 1.15
                TB = 0.2
                TC = 0.6
                TD = 2.0
            ElseIf ec8soil.Text = "D" Then
                S = 1.35
                TB = 0.2
                TC = 0.8
                TD = 2.0
            ElseIf ec8soil.Text = "E" Then
                S = 1.4
                TB = 0.15
                TC = 0.5
                TD = 2.0
            End If
        Else
            If ec8soil.Text = "A" Then
                S = 1.0
                TB = 0.05
                TC = 0.25
                TD = 1.2
            ElseIf ec8soil.Text = "B" Then
                S = 1.35
                TB = 0.05
                TC = 0.25
                TD = 1.2
            ElseIf ec8soil.Text = "C" Then
                S = 1.5
                TB = 0.1
                TC = 0.25
                TD = 1.2
            ElseIf ec8soil.Text = "D" Then
                S = 1.8
                TB = 0.1
                TC = 0.3
                TD = 1.2
            ElseIf ec8soil.Text = "E" Then
                S = 1.6
                TB = 0.05
                TC = 0.25
                TD = 1.2
            End If
        End If
        ' ec8ag must hold a number; CDbl throws otherwise and nothing here catches it.
        a = CDbl(ec8ag.Text)

        lista.Clear()

        Dim c As Double = 0.2
        For i = 0 To 400
            Dim La1 As Double = 0
            Dim t As Double = i * 0.01
            If t < TB Then
                La1 = a * S * (1 + t / TB * (etaSmorz * 2.5 - 1))
            ElseIf (t >= TB And t < TC) Then
                La1 = a * S * etaSmorz * 2.5
            ElseIf (t >= TC And t < TD) Then
                La1 = a * S * etaSmorz * 2.5 * (TC / t)
            Else
                La1 = a * S * etaSmorz * 2.5 * (TC * TD / (t ^ 2))
            End If
            lista.Add(t, La1)
        Next

        lista2.Clear()

        ' SLD and SLO are compared exactly, and the reduced ag is announced in a message box.
        If limStEC8.SelectedItem = "SLD" Or limStEC8.SelectedItem = "SLO" Then
            a = a / 2.5
            MsgBox("Sa=" & a & " is considered.", vbInformation)
            For i = 0 To 400
                Dim La1 As Double = 0
                Dim t As Double = i * 0.01
                If t < TB Then
                    La1 = a * S * (2 / 3 + t / TB * (etaSmorz * 2.5 - 2 / 3))
                ElseIf (t >= TB And t < TC) Then
                    La1 = a * S * etaSmorz * 2.5
                ElseIf (t >= TC And t < TD) Then
                    La1 = a * S * etaSmorz * 2.5 * (TC / t)
                    If La1 < (c * a) Then
                        La1 = c * a
                    End If
                Else
                    La1 = a * S * etaSmorz * 2.5 * (TC * TD / (t ^ 2))
                End If
                lista2.Add(t, La1)
            Next
        Else
            etaSmorz = 1 / Ec8fattq.Value
            For i = 0 To 400
                Dim La1 As Double = 0
                Dim t As Double = i * 0.01
                If t < TB Then
                    La1 = a * S * (2 / 3 + t / TB * (etaSmorz * 2.5 - 2 / 3))
                ElseIf (t >= TB And t < TC) Then
                    La1 = a * S * etaSmorz * 2.5
                ElseIf (t >= TC And t < TD) Then
                    La1 = a * S * etaSmorz * 2.5 * (TC / t)
                Else
                    La1 = a * S * etaSmorz * 2.5 * (TC * TD / (t ^ 2))
                End If
                If La1 < (c * a) Then
                    La1 = c * a
                End If
                lista2.Add(t, La1)
            Next

        End If
        ' The table's TC is stored as the corner period for adrs_Click.
        TcAll = TC
        qAll = Ec8fattq.Value

        ' Both lists are filled; sptype only picks which one is plotted.
        If sptype.SelectedItem = "elastic" Then
            CreateGraph(lista, "EC8 elastic spectrum", "T [s]", "Sa", Color.Red)
        Else
            CreateGraph(lista2, "EC8 design spectrum", "T [s]", "Sa", Color.Red)
        End If

    End Sub

    Private Sub adrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles adrs.Click
        'Fill ADRS
        adrsPlot = True
        If tb1.SelectedIndex = 1 Then
            calcEC8_Click(Me, System.EventArgs.Empty)
        Else
            calc_Click(Me, System.EventArgs.Empty)
        End If

        lista3.Clear()
        Dim T, Se, vad As Double
        If lista.Count > 0 Then
            For i = 0 To lista.Count - 1
                T = lista(i).X
                Se = lista(i).Y
                ' Replacing T = 0 with 0.001 keeps TcAll/T finite.
                If T = 0 Then
                    T = 0.001
                End If
                ' Sd = Se·g·(T/2π)²; with Se in g, Sd comes out in metres.
                vad = Se * g * (T / (2 * Math.PI)) ^ 2
                ' Below Tc the displacement is scaled by (1+(q−1)·Tc/T)/q and Sa is divided by
                ' 1+(q−1)·T/Tc; from Tc on, Sd is kept and Sa is divided by q. For q = 2, Tc = 0.5
                ' and T = 0.25, both factors are 1.5; with q = 1 both are 1.
                If T < TcAll Then
                    lista3.Add(vad * (1 + (qAll - 1) * TcAll / T) / qAll, Se * g / (1 + (qAll - 1) * T / TcAll))
                Else
                    lista3.Add(vad, Se * g / qAll)
                End If
            Next
            'Code to plot
            CreateGraph(lista3, "ADRS spectrum " & slsel.Text, "Sd", "Sa", Color.Red)
        End If
    End Sub

    Private Sub showEl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles showEl.Click
        'Show elastic spectrum
        If adrsPlot = True Then
            ' After an ADRS plot the axes are Sd–Sa, so the calculator replots T–Sa before the
            ' overlay.
            If tb1.SelectedIndex = 1 Then
                calcEC8_Click(Me, System.EventArgs.Empty)
            Else
                calc_Click(Me, System.EventArgs.Empty)
            End If
            adrsPlot = False
        End If
        listaEl = New PointPairList(lista)
        ' add = True keeps the current curve and draws the elastic one over it in green.
        CreateGraph(listaEl, "", "T [s]", "Sa [g]", Color.Green, True)
    End Sub

    Private Sub spNTC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spNTC.SelectedIndexChanged
        ' Index 0 is the elastic choice: q is fixed at 1 and locked.
        If spNTC.SelectedIndex = 0 Then
            fattq.Value = 1
            fattq.Enabled = False
        Else
            fattq.Enabled = True
        End If
    End Sub

    Private Sub sptype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sptype.SelectedIndexChanged
        ' Same rule for the EC8 factor.
        If sptype.SelectedIndex = 0 Then
            Ec8fattq.Value = 1
            Ec8fattq.Enabled = False
        Else
            Ec8fattq.Enabled = True
        End If
    End Sub

    Private Sub addr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addr.TextChanged
        ' Clearing the address also clears the coordinates, which sends calc_Click to the manual
        ' ag path.
        If addr.Text = "" Then
            lat.Text = ""
            lng.Text = ""
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Only the address is checked, although the lookup below parses the lat and lng boxes.
        If addr.Text = "" Then
            MsgBox("Sepcificare una posizione in mappa!", vbCritical)
            Exit Sub
        End If

        Dim alpha As Double
        Dim aStar, aStar2, aStar3, aStar4 As Double
        Dim cont As Integer
        Dim d1, d2, d3, d4 As Double
        Dim distA As SortedList(Of Double, Integer)
        Dim k As Double
        Dim k1, k2, k3, k4 As Double
        Dim mappaA(10751, 14) As Double

        'load file
        Dim mappa As New StreamReader(My.Application.Info.DirectoryPath & "\mappaAlpha.csv")
        'Header
        mappa.ReadLine()
        ' One header line is skipped; each row needs at least 14 non-empty ';' fields, with ID,
        ' lon and lat in columns 0–2, k in column 3 and alpha in column 4.
        cont = 0
        Dim ff() As String
        Dim j As Integer
        Do While mappa.Peek() <> -1
            ff = mappa.ReadLine.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            For j = 0 To 13
                mappaA(cont, j) = Double.Parse(ff(j))
            Next
            cont += 1
        Loop
        mappa.Close()

        'search nearest points
        distA = New SortedList(Of Double, Integer)
        For i = 0 To cont - 1
            ' Same nearest-node search as calc_Click: ascending distance keys, so Values(0) to
            ' Values(3) are the four nearest IDs, and equal distances make Add throw.
            distA.Add(getDistance(mappaA(i, 2), mappaA(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text)), CInt(mappaA(i, 0)))
        Next
        For i = 0 To 10750
            If distA.Values(0) = mappaA(i, 0) Then
                d1 = getDistance(mappaA(i, 2), mappaA(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                aStar = mappaA(i, 4)
                k1 = mappaA(i, 3)
            End If
            If distA.Values(1) = mappaA(i, 0) Then
                d2 = getDistance(mappaA(i, 2), mappaA(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                aStar2 = mappaA(i, 4)
                k2 = mappaA(i, 3)
            End If
            If distA.Values(2) = mappaA(i, 0) Then
                d3 = getDistance(mappaA(i, 2), mappaA(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                aStar3 = mappaA(i, 4)
                k3 = mappaA(i, 3)
            End If
            If distA.Values(3) = mappaA(i, 0) Then
                d4 = getDistance(mappaA(i, 2), mappaA(i, 1), Double.Parse(lat.Text), Double.Parse(lng.Text))
                aStar4 = mappaA(i, 4)
                k4 = mappaA(i, 3)
            End If
        Next

        'calculate
        alpha = interpLin(aStar, aStar2, aStar3, aStar4, d1, d2, d3, d4)
        k = interpLin(k1, k2, k3, k4, d1, d2, d3, d4)
        alBox.Text = alpha
        kBox.Text = k
    End Sub

    ''' <summary>
    ''' Shifts a point between datums using fixed deltas (dX, dY, dZ, da, dfl) in closed-form
    ''' latitude and longitude corrections. It returns the shifted longitude as X and latitude as Y,
    ''' in single precision.
    ''' </summary>
    Public Function convertiWGS84toED50(ByVal Lon As Double, ByVal Lat As Double) As PointF
        Dim semiA As Double
        Dim bAx As Double
        Dim ris As PointF
        Dim da, dfl, dPhi, dLam, dX, dY, dZ, fl, est, etaG, phi, fE, fuso, arc, nu, t1, t2, t3, e1, e2, k0 As Double
        Dim lam As Double = Lon * Math.PI * (1 / 180)
        phi = Lat * Math.PI * (1 / 180)
        semiA = 6378137.0
        bAx = 6356752.519915
        da = -251.297
        dfl = -0.000014192702
        dX = -87
        dY = -98
        dZ = -121
        fl = (semiA - bAx) / semiA
        Dim ecc As Double = semiA ^ (-1) * (semiA ^ 2 - bAx ^ 2) ^ 0.5
        Dim lim12, mc, nord As Double
        ' rho is the meridian radius of curvature and nu the prime-vertical radius at phi.
        Dim rho As Double = semiA * (1 - ecc ^ 2) / (1 - ecc ^ 2 * Math.Sin(phi) ^ 2) ^ 1.5
        nu = semiA / (1 - ecc ^ 2 * Math.Sin(phi) ^ 2) ^ 0.5
        ' Dividing by rho·sin(1″) gives dPhi and dLam in arc-seconds; they are then turned into
        ' radians and subtracted.
        dPhi = (-dX * Math.Sin(phi) * Math.Cos(lam) - dY * Math.Sin(phi) * Math.Sin(lam) + dZ * Math.Cos(phi) + (semiA * dfl + fl * da) * Math.Sin(2 * phi)) / (rho * Math.Sin(Math.PI / 180 / 3600))
        dLam = (-dX * Math.Sin(lam) + dY * Math.Cos(lam)) / (nu * Math.Cos(phi) * Math.Sin(Math.PI / 180 / 3600))
        phi -= dPhi / 3600 * Math.PI / 180
        lam -= dLam / 3600 * Math.PI / 180
        Dim tphi As Double
        Dim lonD As Double = lam * 180 / Math.PI
        Dim latD As Double = phi * 180 / Math.PI
        ' The return value is fixed here from the shifted degrees.
        ris = New PointF(CSng(lonD), CSng(latD))
        lam = lonD * Math.PI / 180
        phi = latD * Math.PI / 180
        ' Transverse Mercator step: a zone is picked from the longitude, and its central meridian
        ' is 9°, 15° or 21°.
        lim12 = 12 * (Math.PI / 180)
        If lam - lim12 < 0 Then
            fuso = 32
        ElseIf lam - lim12 > 0 & lam <= 18 * (Math.PI / 180) Then
            fuso = 33
        ElseIf lam > 18 * (Math.PI / 180) Then
            fuso = 34
        End If
        fE = 500000
        If fuso = 32 Then
            mc = 9
        ElseIf fuso = 33 Then
            mc = 15
        ElseIf fuso = 34 Then
            mc = 21
        End If
        ' lam becomes the offset from the central meridian, the variable of the series below.
        lam -= mc * Math.PI * (1 / 180)
        tphi = Math.Tan(phi)
        k0 = 0.9996
        etaG = (ecc ^ 2 / (1 - ecc ^ 2)) ^ 0.5 * Math.Cos(phi)
        ' Meridian arc length from the equator to phi, found by integrating rho with
        ' SimpsonIntegrator.
        arc = SimpsonIntegrator.Integrate(New Func(Of Double, Double)(Function(xi As Double) semiA * (1 - ecc ^ 2) / (1 - ecc ^ 2 * Math.Sin(xi) ^ 2) ^ 1.5), 0, phi, 0.001)
        t1 = arc + nu * 0.5 * Math.Sin(phi) * Math.Cos(phi) * lam ^ 2
        t2 = 1 / 24 * nu * Math.Sin(phi) * Math.Cos(phi) ^ 3 * (5 - tphi ^ 2 + 9 * etaG ^ 2 + 4 * etaG ^ 4) * lam ^ 4
        t3 = 1 / 720 * nu * Math.Sin(phi) * Math.Cos(phi) ^ 5 * (61 - 58 * tphi ^ 2 + tphi ^ 4 + 270 * etaG ^ 2 - 330 * etaG ^ 2 * tphi ^ 2) * lam ^ 6
        ' Northing series in lam², lam⁴ and lam⁶, scaled by 0.9996.
        nord = (t1 + t2 + t3) * k0
        e1 = nu * Math.Cos(phi) * lam + 1 / 6 * nu * Math.Cos(phi) ^ 3 * (1 - tphi ^ 2 + etaG ^ 2) * lam ^ 3
        e2 = 1 / 120 * nu * Math.Cos(phi) ^ 5 * (5 - 18 * tphi ^ 2 + tphi ^ 4 + 14 * etaG ^ 2 - 58 * etaG ^ 2 * tphi ^ 2) * lam ^ 5
        ' Easting series in lam, lam³ and lam⁵, scaled by 0.9996 plus a 500000 false easting.
        est = (e1 + e2) * k0 + fE
        Return ris
    End Function

    Private Sub limStEC8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles limStEC8.SelectedIndexChanged
        ' SLV and SLC switch to the design spectrum. Other states switch to elastic, whose handler
        ' sets Ec8fattq to 1.
        If limStEC8.SelectedItem = "SLV" Or limStEC8.SelectedItem = "SLC" Then
            sptype.SelectedIndex = 1
        Else
            sptype.SelectedIndex = 0
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("https://www.openstreetmap.org/copyright")
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono's shell execute can't open a web address; the desktop's opener (xdg-open) can.
            Process.Start("xdg-open", "https://www.openstreetmap.org/copyright")
        End Try
    End Sub

End Class
