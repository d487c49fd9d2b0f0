Imports System.IO
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Npgsql
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports Xunit

' Runs against the site and database that ./start.sh starts.
Public Class PendingShiftRequestsTests

    ''' <summary>
    ''' The PORT environment variable picks the site's port; without it the tests use 8080.
    ''' </summary>
    Private Shared ReadOnly Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080") & "/"

    ' Replaces the requests of the hospitals that the rows name; a row is ReqNo, HoCode, OutletCode, Pending, PT_NO, PATNAME.
    Private Shared Sub Store(ParamArray rows As String()())
        ' The test database listens on 5433, a different port from the site.
        Using con As New NpgsqlConnection("Host=127.0.0.1;Port=5433;Username=postgres")
            con.Open()
            ' Deletes every request of each hospital named in the rows, so a rerun starts from
            ' exactly the given rows while other hospitals are left alone.
            Dim del As New NpgsqlCommand("DELETE FROM bed_shift_request WHERE HoCode = ANY(@HoCodes)", con)
            del.Parameters.AddWithValue("HoCodes", rows.Select(Function(r) r(1)).ToArray())
            del.ExecuteNonQuery()
            For Each r In rows
                ' IP_NO is derived as IP plus PT_NO and BSC_REMARKS as Remarks plus ReqNo; for
                ' example TR2 with TP2 gives IPTP2 and Remarks TR2, which J1 checks.
                Dim cmd As New NpgsqlCommand("INSERT INTO bed_shift_request (ReqNo, HoCode, OutletCode, Pending, PT_NO, IP_NO, PATNAME, RequestDate, " &
                    "AssetStatus, IpStatus, ShiftStatus, BSC_REMARKS) VALUES (@p0, @p1, @p2, @p3, @p4, 'IP' || @p4, @p5, '2026-03-05', 'P', 'C', 'P', 'Remarks ' || @p0)", con)
                ' Parameters p0 to p5 take the six row fields in their listed order.
                For i = 0 To 5
                    cmd.Parameters.AddWithValue("p" & i, r(i))
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Blocks until the page at the path under the site root is read; each call uses a new client,
    ''' so no cookies carry over between calls.
    ''' </summary>
    Private Shared Function Open(path As String) As String
        Using client As New HttpClient()
            Return client.GetStringAsync(Site & path).Result
        End Using
    End Function

    <Fact>
    Public Sub J1_ListsThePendingRequestsOfTheSignedInHospitalAndOutlet()
        ' Only TR1 and TR2 match TH1, TO1 and Y; TR3 differs by outlet, TR4 by hospital and TR5 by
        ' pending flag.
        Store({"TR1", "TH1", "TO1", "Y", "TP1", "Asha Rao"}, {"TR2", "TH1", "TO1", "Y", "TP2", "Ravi Kumar"}, {"TR3", "TH1", "TO2", "Y", "TP3", "Other Outlet"},
              {"TR4", "TH2", "TO1", "Y", "TP4", "Other Hospital"}, {"TR5", "TH1", "TO1", "N", "TP5", "Not Pending"})
        Dim rows = Regex.Matches(Open("SignIn.aspx?HoCode=TH1&OutletCode=TO1"), "<tr onclick[\s\S]*?</tr>").Select(Function(m) m.Value).ToList()
        ' Tags become spaces and whitespace runs collapse, leaving one line of cell text per row.
        Dim texts = rows.Select(Function(r) Regex.Replace(Regex.Replace(r, "<[^>]*>", " "), "\s+", " ").Trim()).ToList()
        Assert.Equal({"1 TP1 IPTP1 Asha Rao 05/03/2026 Pending Confirmed Pending", "2 TP2 IPTP2 Ravi Kumar 05/03/2026 Pending Confirmed Pending"}, texts)
        ' The second row, TR2, carries its remarks in a hidden field.
        Assert.Matches("id=""[^""]*hidRemarks[^""]*"" type=""hidden"" value=""Remarks TR2""", rows(1))
    End Sub

    <Fact>
    Public Sub J2_WithoutSignInRendersNoRowsAndLogsTheFailure()
        ' Climbs from the test output directory to the site's log file.
        Dim log = Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data/app.log")
        ' Lines present before the request are skipped later, so only new log lines count.
        Dim before = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        Dim html = Open("NS/PendingShiftRequests.aspx")
        Assert.Contains("Div_Table_Detl", html)
        Assert.DoesNotContain("<tr onclick", html)
        ' Without a signed-in session FillRepeater throws, and its log line names the method and
        ' the page URL.
        Assert.Contains(File.ReadAllLines(log).Skip(before), Function(l) l.Contains("Method : FillRepeater") AndAlso l.Contains("/NS/PendingShiftRequests.aspx"))
    End Sub

    <Fact>
    Public Sub J3_ClickOnARowOpensThatRequestInTheFrame()
        ' Hospital TH3 keeps these rows apart from those of J1.
        Store({"TR6", "TH3", "TO1", "Y", "TP6", "Asha Rao"}, {"TR7", "TH3", "TO1", "Y", "TP7", "Ravi Kumar"})
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        ' A fresh temporary profile directory keeps runs from sharing browser state.
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run", "--disable-background-networking",
                             "--disable-component-update", "--disable-sync", "--user-data-dir=" & Directory.CreateTempSubdirectory().FullName)
        Using driver As New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
            driver.Manage().Timeouts().ImplicitWait = TimeSpan.FromSeconds(30)
            driver.Navigate().GoToUrl(Site & "SignIn.aspx?HoCode=TH3&OutletCode=TO1")
            ' The second row is TR7, as rows come in ReqNo order.
            driver.FindElements(By.CssSelector("tr[onclick]"))(1).Click()
            Dim frame = driver.FindElement(By.Id("LoadChild"))
            Assert.Matches("PatCode=TP7&.*ReqNo=TR7&", frame.GetAttribute("src"))
            Assert.True(driver.FindElement(By.Id("Div_Table_Detl")).Displayed)
            driver.SwitchTo().Frame(frame)
            Assert.NotNull(driver.FindElement(By.XPath("//td[text()='Ravi Kumar']")))
        End Using
    End Sub

End Class
