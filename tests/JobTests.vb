Imports System.IO

''' <summary>One test for each job of the window, each through Form1 as the program shows it.</summary>
Public Class JobTests
    <Fact>
    Public Sub StartFillsTheInputsAndShowsTheDisclaimer()
        ' The constructor shows the form, so the disclaimer has already been recorded by Answer
        ' under its title before the first assertion runs.
        Using s As New Session
            ' The test expects the current culture to use a point as decimal separator; the
            ' exported figures such as "0.3" in the export test are compared as text and depend on
            ' it.
            Assert.Equal(".", Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            Assert.Contains(s.Dialogs, Function(d) d.StartsWith("Design Spectra|"))
            Dim rows = s.Form.input.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value & "=" & r.Cells(1).Value)
            Assert.Equal({"Ss=1", "St=1", "Cc=1", "Smorz.=0.05"}, rows)
            Assert.Equal("SLV", s.Form.slsel.Text)
            Assert.Equal("elastic", s.Form.spNTC.Text)
            Assert.False(s.Form.fattq.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub NtcSpectrumAtCoordinatesInterpolatesTheFourNearestNodes()
        Using s As New Session
            s.Form.calc.PerformClick()
            Dim id As Integer
            ' Column 21 is the grid column that RuleTests pairs with SLV and a return period of
            ' 475. id receives the largest node id among the four nearest nodes.
            Dim n = Session.Ntc(21, id)
            ' Param shows values rounded to four decimals. The curve is compared below against the
            ' unrounded interpolation, so the spectrum is expected to use the full values.
            Assert.Equal({Math.Round(n(0), 4), Math.Round(n(1), 4), Math.Round(n(2), 4), 475}, {s.Param(0), s.Param(1), s.Param(2), s.Param(3)})
            Assert.Equal("ID: " & id, s.Form.IDpts.Text)
            ' Soil A: S = 1, Tc = TC*; at T = 0 the ordinate is ag, at T = 1 s it is ag F0 Tc / T.
            Assert.Equal(n(0), s.Y(0), 9)
            ' Point 100 lies at T = 1 s, so ag F0 Tc / T reduces to the product of the three
            ' interpolated values.
            Assert.Equal(n(0) * n(1) * n(2), s.Y(100), 9)
        End Using
    End Sub

    <Fact>
    Public Sub NtcSpectrumWithoutCoordinatesAsksAgOnceAndFallsBackTo01()
        ' "abc" is typed into the ag prompt; since it is not a number, it is expected to give the
        ' 0.1 fallback.
        Using s As New Session("abc")
            ' Typing an address and then clearing it is expected to empty both coordinate boxes,
            ' and this is what sends calc to the ag prompt.
            s.Form.addr.Text = "x"
            s.Form.addr.Text = ""
            Assert.Equal("", s.Form.lat.Text & s.Form.lng.Text)
            s.Form.calc.PerformClick()
            s.Form.calc.PerformClick()
            ' There are two clicks but only one prompt, so the fallback is expected to be kept
            ' after the first answer.
            Assert.Equal(1, s.Dialogs.Where(Function(d) d.StartsWith("Input ag|")).Count)
            ' ag 0.1, F0 2.5, TC* 0.6: plateau 0.25 from TB = 0.2 to Tc = 0.6, then 0.25 * 0.6 / T.
            Assert.Equal({0.1, 2.5, 0.6, 475}, {s.Param(0), s.Param(1), s.Param(2), s.Param(3)})
            ' Point 40 is T = 0.4 s, on the plateau: 0.1 * 2.5 = 0.25. Point 100 gives 0.25 * 0.6
            ' / 1 = 0.15.
            Assert.Equal(0.25, s.Y(40), 9)
            Assert.Equal(0.15, s.Y(100), 9)
        End Using
    End Sub

    <Fact>
    Public Sub Ec8ElasticSpectrum()
        Using s As New Session
            s.Form.tb1.SelectedIndex = 1
            s.Form.calcEC8.PerformClick()
            ' ag 0.35, soil A type 1: S 1, TB 0.15, TC 0.4, TD 2; plateau 0.35 * 2.5 = 0.875.
            Assert.Equal("EC8 elastic spectrum", s.Form.zgc1.GraphPane.Title.Text)
            Assert.Equal(0.35, s.Y(0), 9)
            Assert.Equal(0.875, s.Y(20), 9)
            Assert.Equal(0.875 * 0.4 / 1.0, s.Y(100), 9)
            ' Point 300 is T = 3 s, past TD, where the ordinate falls as TC TD / T squared: 0.875
            ' * 0.8 / 9 ≈ 0.0778.
            Assert.Equal(0.875 * 0.4 * 2 / 9, s.Y(300), 9)
            ' Type 2, soil B: S 1.35, plateau 0.35 * 1.35 * 2.5; the SLV design branch starts at 2/3 ag S.
            s.Form.tp2.Checked = True
            s.Form.ec8soil.SelectedItem = "B"
            s.Form.calcEC8.PerformClick()
            Assert.Equal(0.35 * 1.35 * 2.5, s.Y(20), 9)
            s.Form.limStEC8.SelectedItem = "SLV"
            s.Form.Ec8fattq.Value = 2
            ' With SLV and q 2 the curve is expected to start at 2/3 ag S rather than ag S, which
            ' is 2/3 * 0.35 * 1.35 = 0.315.
            s.Form.calcEC8.PerformClick()
            Assert.Equal(2 / 3 * 0.35 * 1.35, s.Y(0), 9)
        End Using
    End Sub

    <Fact>
    Public Sub AdrsTurnsTheElasticSpectrumIntoSdSa()
        Using s As New Session
            s.Form.spNTC.SelectedIndex = 1
            s.Form.fattq.Value = 2
            ' fattq 2 is the q that divides the elastic ordinate in the Sa asserted below.
            s.Form.adrs.PerformClick()
            Dim n = Session.Ntc(21)
            ' T = 1 s lies past Tc: Se = Sa_el, Sd = Se g (T / 2 pi)^2, Sa = Se g / q.
            Dim Se = n(0) * n(1) * n(2)
            Dim p = s.Form.zgc1.GraphPane.CurveList(0).Points(100)
            Assert.Equal("ADRS spectrum SLV", s.Form.zgc1.GraphPane.Title.Text)
            ' X holds Sd: Se g (1 / 2 pi)^2 = Se g / (4 pi^2).
            Assert.Equal(Se * Session.g / (4 * Math.PI ^ 2), p.X, 9)
            ' Y holds the design acceleration multiplied by g, Se g / q with q = 2.
            Assert.Equal(Se * Session.g / 2, p.Y, 9)
        End Using
    End Sub

    <Fact>
    Public Sub ShowElasticOverlaysTheElasticCurveOnAPeriodAxis()
        ' The reply 0.2 answers the ag prompt, which appears because the longitude box is cleared
        ' on the next line.
        Using s As New Session("0.2")
            s.Form.lng.Text = ""
            s.Form.spNTC.SelectedIndex = 1
            s.Form.fattq.Value = 4
            s.Form.adrs.PerformClick()
            s.Form.showEl.PerformClick()
            Dim curves = s.Form.zgc1.GraphPane.CurveList
            Assert.Equal(2, curves.Count)
            ' The overlaid elastic curve is the second in the list and is drawn in green; the
            ' design curve stays first.
            Assert.Equal(Color.Green, CType(curves(1), ZedGraph.LineItem).Color)
            ' Design first (ag 0.2, F0 2.5, q 4: plateau 0.125), elastic on top (plateau 0.5).
            Assert.Equal(0.125, s.Y(40, 0), 9)
            Assert.Equal(0.5, s.Y(40, 1), 9)
            ' On the elastic curve, point 100 has X = 1 s, so its abscissa is the period, not Sd.
            Assert.Equal(1.0, curves(1).Points(100).X, 9)
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesCsvOrTabSeparatedText()
        ' A fresh folder under the temp path keeps the exported files apart from other runs.
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Using s As New Session("0.2")
            s.Form.lng.Text = ""
            ' Presetting the save dialog's file name lets the session's default-button press save
            ' there without any typing.
            s.Form.salvasp.FileName = Path.Combine(dir, "sp.csv")
            s.Form.spNTC.SelectedIndex = 1
            s.Form.fattq.Value = 2
            s.Form.Button3.PerformClick()
            ' ag 0.2, F0 2.5, Tc 0.6, q 2: Sa_el(1 s) = 0.3, Sd = 0.3 g / (2 pi)^2, Sa_code 0.15, Sa_q = 0.3 g / 2.
            Dim lines = File.ReadAllLines(Path.Combine(dir, "sp.csv"))
            ' There are 402 lines: the header plus one row per point, matching the 401 points
            ' spettroEC8 returns in Ec8SpectrumCalledFromOutside.
            Assert.Equal(402, lines.Length)
            Assert.Equal("T [s];Sd_el;Sa_el;Sa_code;Sd_q;Sa_q;", lines(0))
            Dim f = lines(101).Split(";"c)
            ' Row 101 is T = 1 s. Its fields are compared as written, with a point as decimal
            ' separator.
            Assert.Equal({"1", "0.3", "0.15", "0.0745"}, {f(0), f(2), f(3), f(4)})
            Assert.Equal(0.3 * Session.g / (4 * Math.PI ^ 2), CDbl(f(1)), 9)
            Assert.Equal(0.3 * Session.g / 2, CDbl(f(5)), 4)

            s.Form.salvasp.FileName = Path.Combine(dir, "sp.txt")
            ' Choose replaces typing: it selects the first entry of the combo that lists "TXT
            ' file", and Answer then presses the default button.
            s.Choose = Sub(d) Session.All(d).OfType(Of ComboBox)().First(Function(c) c.Items.Contains("TXT file")).SelectedIndex = 0
            s.Form.Button3.PerformClick()
            Dim txt = File.ReadAllText(Path.Combine(dir, "sp.txt"))
            ' Row 101 of the text file is split first by line feed and then by tab, giving six
            ' fields, one per column of the CSV header.
            Assert.Equal(6, txt.Split({vbLf}, StringSplitOptions.None)(101).Split(vbTab).Length)

            ' Cancelling the dialog writes nothing over the last file.
            s.Choose = Nothing
            ' With neither Choose nor Reply set, Answer closes the dialog without pressing its
            ' default button, so the changed q must not reach the file.
            s.Reply = Nothing
            s.Form.fattq.Value = 3
            s.Form.Button3.PerformClick()
            Assert.Equal(txt, File.ReadAllText(Path.Combine(dir, "sp.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub AlphaAndKNeedAnAddressThenInterpolateTheAlphaGrid()
        Using s As New Session
            ' Dialogs already holds the disclaimer, so the count is taken before the click.
            Dim shown = s.Dialogs.Count
            s.Form.Button4.PerformClick()
            ' Without an address the button is expected to show one message and leave alpha empty.
            Assert.Equal(shown + 1, s.Dialogs.Count)
            Assert.Equal("", s.Form.alBox.Text)
            s.Form.addr.Text = "Pescara"
            s.Form.Button4.PerformClick()
            ' The expected values are interpolated at the start coordinates, not at the named
            ' place. Column 4 of mappaAlpha.csv is compared with alBox and column 3 with kBox.
            Assert.Equal(Session.Nearest4("mappaAlpha.csv", 1, 4), CDbl(s.Form.alBox.Text), 9)
            Assert.Equal(Session.Nearest4("mappaAlpha.csv", 1, 3), CDbl(s.Form.kBox.Text), 9)
        End Using
    End Sub

    <Fact>
    Public Sub DistanceBetweenTwoSetPoints()
        Using s As New Session
            s.Form.lat.Text = "45"
            s.Form.lng.Text = "13"
            ' Label4 and Label5 take the current box values as point 1 and point 2, and Label6
            ' computes the distance between them.
            Session.Click(s.Form.Label4)
            s.Form.lat.Text = "46"
            Session.Click(s.Form.Label5)
            Session.Click(s.Form.Label6)
            Assert.Equal("45 13 46 13", String.Join(" ", s.Form.lat1.Text, s.Form.lon1.Text, s.Form.lat2.Text, s.Form.lon2.Text))
            ' One degree of a great circle on a sphere of radius 6371 km.
            Assert.Equal(6371 * Math.PI / 180, CDbl(s.Form.dist.Text), 9)
        End Using
    End Sub

    <Fact>
    Public Sub MapAtCoordinatesWritesThePageWithATinyBox()
        Dim page = Path.Combine(Path.GetTempPath(), "tempAdd.htm")
        ' Deleting the page first makes the read below fail unless vaiCoords writes it.
        File.Delete(page)
        Using s As New Session
            s.Form.vaiCoords.PerformClick()
            Dim html = File.ReadAllText(page)
            ' The box spans 0.99999 to 1.00001 times each coordinate, in the order lon, lat, lon,
            ' lat, with the commas encoded as %2C.
            Assert.Contains("embed.html?bbox=" & 0.99999 * Session.Lon0 & "%2C" & 0.99999 * Session.Lat0 & "%2C" & 1.00001 * Session.Lon0 & "%2C" & 1.00001 * Session.Lat0 & "&amp;layer=mapnik", html)
            ' The embedded map is expected to be five pixels narrower than the browser control.
            Assert.Contains("width=""" & s.Form.brow.Width - 5 & """", html)
            ' An empty box leaves the map as it was.
            s.Form.lng.Text = ""
            s.Form.vaiCoords.PerformClick()
            Assert.Equal(html, File.ReadAllText(page))
        End Using
    End Sub

    <Fact>
    Public Sub MapByAddressFillsTheCoordinatesFromTheGeocoder()
        ' Binding to port 0 lets the system pick a free port. The listener is then stopped so the
        ' geocoder process can take that port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim search = "http://127.0.0.1:" & CType(free.LocalEndpoint, Net.IPEndPoint).Port & "/search/"
        free.Stop()
        Dim stub = Process.Start("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/Geocoder/bin/Debug/net48/Geocoder.exe") & " " & search.Split(":"c, "/"c)(4))
        Environment.SetEnvironmentVariable("NOMINATIM_URL", search)
        Dim page = Path.Combine(Path.GetTempPath(), "tempAdd.htm")
        Try
            ' Polls up to 100 times at 100 ms, about ten seconds, until the geocoder answers; a
            ' refused connection throws WebException.
            For i = 1 To 100
                Try
                    Net.WebRequest.Create(search & "x").GetResponse().Close()
                    Exit For
                Catch ex As Net.WebException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Using s As New Session
                s.Form.addr.Text = "firenze"
                s.Form.vaiIndirizzo.PerformClick()
                Assert.Equal("43.7697955 11.2556404", s.Form.lat.Text & " " & s.Form.lng.Text)
                ' The page's box comes from the match's boundingbox, which the geocoder lists as
                ' lat min, lat max, lon min, lon max, reordered here to lon min, lat min, lon max,
                ' lat max.
                Assert.Contains("bbox=11.1497900%2C43.7258400%2C11.3379400%2C43.8329200&amp;", File.ReadAllText(page))
                s.Form.addr.Text = "Atlantide"
                s.Form.vaiIndirizzo.PerformClick()
                ' A name that matches no place leaves the previous coordinates in the boxes and an
                ' empty bbox in the page.
                Assert.Equal("43.7697955 11.2556404", s.Form.lat.Text & " " & s.Form.lng.Text)
                Assert.Contains("bbox=&amp;", File.ReadAllText(page))
            End Using
        Finally
            ' This cleanup runs in Finally, so even a failed assertion clears the variable and
            ' kills the geocoder process.
            Environment.SetEnvironmentVariable("NOMINATIM_URL", Nothing)
            stub.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub Ec8SpectrumCalledFromOutside()
        ' There is no Session here: spettroEC8 is called on a form that is never shown.
        Using f As New MapAPI.Form1
            ' Soil B type 1 (S 1.2, TB 0.15, TC 0.5, TD 2), q 2: starts at 2/3 * 0.3 * 1.2 = 0.24,
            ' plateau 0.3 * 1.2 * 2.5 / 2 = 0.45, never below 0.2 ag = 0.06.
            Dim design = f.spettroEC8(0.05, "B", 0.3, True, 2, "ULS")
            Assert.Equal(401, design.Count)
            ' At point 300 (T = 3 s) the value would be 0.45 * 0.5 * 2 / 9 = 0.05, which is below
            ' 0.2 ag, so the 0.06 floor applies. Point 100 gives 0.45 * 0.5 / 1 = 0.225.
            Assert.Equal({0.24, 0.45, 0.225, 0.06}, {design(0).Y, design(30).Y, design(100).Y, design(300).Y}.Select(Function(v) Math.Round(v, 9)))
            ' Type 2 soil B: S 1.35, plateau 0.3 * 1.35 * 2.5 / 2.
            Assert.Equal(0.3 * 1.35 * 2.5 / 2, f.spettroEC8(0.05, "B", 0.3, False, 2, "ULS")(20).Y, 9)
            ' The final True asks for the elastic series, which starts at T = 0.01 s. Point 99 is
            ' therefore T = 1 s, and its plateau is 0.3 * 1.2 * 2.5 = 0.9.
            Dim elastic = f.spettroEC8(0.05, "B", 0.3, True, 2, "ULS", True)
            Assert.Equal(0.01, elastic(0).X, 9)
            Assert.Equal(0.9 * 0.5 / 1.0, elastic(99).Y, 9)
        End Using
    End Sub

    <Fact>
    Public Sub LicenceLinkHandsTheAddressToTheBrowser()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim script = Path.Combine(dir, "browser.sh"), got = Path.Combine(dir, "url.txt")
        ' The script writes its first argument to a .part file and then renames it, so the poll
        ' below never reads a half-written address.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > """ & got & ".part"" && mv """ & got & ".part"" """ & got & """" & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Dim browser = Environment.GetEnvironmentVariable("BROWSER")
        ' The previous BROWSER value is kept and restored in Finally.
        Environment.SetEnvironmentVariable("BROWSER", script)
        Try
            Using s As New Session
                Session.Click(s.Form.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(s.Form.LinkLabel1.Links(0)))
                ' Waits up to about ten seconds for the browser script to run.
                For i = 1 To 100
                    If File.Exists(got) Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Assert.Equal("https://www.openstreetmap.org/copyright", File.ReadAllText(got))
            End Using
        Finally
            Environment.SetEnvironmentVariable("BROWSER", browser)
        End Try
    End Sub
End Class
