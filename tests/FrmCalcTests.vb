Imports System.Reflection
Imports NPOI.SS.UserModel

''' <summary>
''' Each job of frmCalc, driven as a user would from the program's start.
''' </summary>
Public Class FrmCalcTests
    ''' <summary>
    ''' Three stores and two warehouses: Seattle's address holds commas and must come back whole
    ''' from the CSV, Portland has no address, and Unknown has no coordinates, so its routes stay
    ''' empty.
    ''' </summary>
    Private ReadOnly Stores() As String = {
        "Stores,Seattle,47.6062,-122.3321,""400 Pine St, Seattle, WA""",
        "Stores,Portland,45.5152,-122.6784,",
        "Stores,Unknown,,,",
        "Warehouses,Spokane,47.6588,-117.4260,",
        "Warehouses,Salem,44.9429,-123.0351,"}

    ''' <summary>
    ''' Where the tests expect a run from Stores to Warehouses to be saved, without an extension,
    ''' since each format adds its own.
    ''' </summary>
    Private ReadOnly Results As String = Path.Combine(Driver.Home, "Stores-Warehouses")

    Private Shared Function Value(ByVal row() As String, ByVal column As Integer) As Double
        Return Double.Parse(row(column))
    End Function

    <Fact>
    Public Sub StartListsThePushpinSetsWithTheSecondAsDestination()
        Driver.Map(Stores)
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  ' Data sets appear in the order of their first row in the map file; the first
                  ' becomes the origin and the second the destination.
                  Assert.Equal({"Stores", "Warehouses"}, f.cboOrigin.Items.Cast(Of String)())
                  Assert.Equal("Stores", f.cboOrigin.Text)
                  Assert.Equal("Warehouses", f.cboDestination.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub StartOnAMapWithoutDataSetsClosesTheWindow()
        ' A map with only the header has no data sets, so the start is expected to warn and leave
        ' the window hidden.
        Driver.Map()
        Dim d As New Driver
        d.Run(Sub() Assert.False(d.Start().Visible))
        Assert.Contains("MAP CANNOT START", d.Captions)
    End Sub

    <Fact>
    Public Sub CalculateSavesEveryTableComputedFromTheCoordinates()
        Driver.Map(Stores)
        Dim d As New Driver
        Dim status As String = Nothing
        d.OnSave = Sub() status = d.Form.ToolStripStatusLabel1.Text
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.rbHour.Checked = True
                  f.chbExportTime.Checked = True
                  f.chbExportTrip.Checked = True
                  f.chbExportCost.Checked = True
                  f.chboExportAddress.Checked = True
                  f.cboPrefOutput.SelectedIndex = 3
                  f.ButtonCreateList.PerformClick()
              End Sub)
        ' Three origins times two destinations make six pairs; Unknown has no coordinates, so its
        ' two pairs are counted but not calculated.
        Assert.Equal("Number of calculations complete: 4 out of 6", status)
        Assert.Contains("INFO", d.Captions)
        Dim tables = Driver.ReadCsv(Results & ".csv")
        Assert.Equal({"Distance", "Time", "Trip", "Cost"}, tables.Keys)
        ' The address column appears in the Distance table only, as the Time header below shows.
        Assert.Equal({"Origin(Miles)", "Origin/Address", "Spokane", "Salem"}, tables("Distance")(0))
        Assert.Equal({"Origin(Hour)", "Spokane", "Salem"}, tables("Time")(0))
        Dim seattle() As String = tables("Distance")(1)
        Assert.Equal({"Seattle", "400 Pine St, Seattle, WA"}, seattle.Take(2))
        Dim miles As Double = Value(seattle, 2)
        ' The great-circle distance from Seattle to Spokane spans 4.906 degrees of longitude near
        ' latitude 47.6, about 228 miles.
        Assert.InRange(miles, 225, 232)
        ' Time has no address column, so Spokane is column 1; at 50 mph the 228 miles take about
        ' 4.57 hours, Trip adds 0.5 hour, and Cost at 0.5 a mile is about 114.
        Assert.Equal(miles / MapPoint.Route.AverageSpeedMph, Value(tables("Time")(1), 1), 6)
        Assert.Equal(miles / MapPoint.Route.AverageSpeedMph + MapPoint.Route.TripAllowanceHours, Value(tables("Trip")(1), 1), 6)
        Assert.Equal(miles * MapPoint.Route.CostPerMile, Value(tables("Cost")(1), 1), 6)
        Assert.Equal({"Unknown", "", "", ""}, tables("Distance")(3))
    End Sub

    <Fact>
    Public Sub SymmetricListRoutesOnlyTheUpperTriangleInDays()
        Driver.Map(Stores.Take(2).ToArray())
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.rbDay.Checked = True
                  f.chbSym.Checked = True
                  f.chbExportTime.Checked = True
                  f.cboPrefOutput.SelectedIndex = 3
                  f.ButtonCreateList.PerformClick()
              End Sub)
        Dim time = Driver.ReadCsv(Path.Combine(Driver.Home, "Stores-Stores.csv"))("Time")
        Assert.Equal({"Origin(Day)", "Seattle", "Portland"}, time(0))
        ' Each place is 0 from itself; Seattle to Portland is about 145 miles, which is 2.9 hours
        ' at 50 mph, or 0.12 of a day.
        Assert.Equal("0", time(1)(1))
        Assert.InRange(Value(time(1), 2), 0.1, 0.2)
        ' With the symmetric option the cell below the diagonal stays empty.
        Assert.Equal({"Portland", "", "0"}, time(2))
    End Sub

    <Fact>
    Public Sub RepeatedDestinationNamesKeepTheirOwnColumns()
        ' Two of the B pushpins are named Depot: one at Portland and one at Spokane's coordinates.
        Driver.Map("A,Seattle,47.6062,-122.3321,", "B,Depot,45.5152,-122.6784,", "B,Spokane,47.6588,-117.4260,", "B,Depot,47.6588,-117.4260,")
        Dim d As New Driver
        Dim calculateAsCsv As Action = Sub()
                                           Dim f As frmCalc = d.Start()
                                           f.cboPrefOutput.SelectedIndex = 3
                                           f.ButtonCreateList.PerformClick()
                                       End Sub
        d.Run(calculateAsCsv)
        Dim distance = Driver.ReadCsv(Path.Combine(Driver.Home, "A-B.csv"))("Distance")
        ' The repeated name gets its column position appended, so the third column reads Depot - 3
        ' and the two Depot columns stay apart.
        Assert.Equal({"Origin(Miles)", "Depot", "Spokane", "Depot - 3"}, distance(0))
        Assert.InRange(Value(distance(1), 1), 140, 150)
        Assert.Equal(distance(1)(2), distance(1)(3))
        ' A fresh map resets the settings, and the rerun uses B as both origin and destination;
        ' the Depots are now Portland and Salem.
        Driver.Map("B,Depot,45.5152,-122.6784,", "B,Spokane,47.6588,-117.4260,", "B,Depot,44.9429,-123.0351,")
        d.Run(calculateAsCsv)
        distance = Driver.ReadCsv(Path.Combine(Driver.Home, "B-B.csv"))("Distance")
        Assert.Equal("0", distance(1)(1))
        ' Portland to Salem is about 43 miles, and the matrix is expected to be symmetric, so row
        ' 3 column 1 equals row 1 column 3.
        Assert.InRange(Value(distance(1), 3), 40, 50)
        Assert.Equal(distance(1)(3), distance(3)(1))
    End Sub

    <Fact>
    Public Sub StopEndsTheRunAfterTheCurrentOriginRow()
        ' 120 pushpins 0.05 degree apart along one meridian make 14400 routes, a run long enough
        ' for Stop to land partway through.
        Driver.Map(Enumerable.Range(0, 120).Select(Function(i) "Grid,P" & i & "," & (40 + i / 20) & ",-100,").ToArray())
        ' Progress windows left open by earlier tests are excluded, so the watcher clicks this
        ' run's window.
        Dim earlier() As frmProgress = Application.OpenForms.OfType(Of frmProgress)().ToArray()
        Dim watcher As New Threading.Thread(Sub()
                                                Dim p As frmProgress = Nothing
                                                While p Is Nothing OrElse Not p.IsHandleCreated
                                                    Threading.Thread.Sleep(10)
                                                    Try
                                                        ' OpenForms can change under another thread and then
                                                        ' throws InvalidOperationException, so the loop
                                                        ' simply tries again.
                                                        p = Application.OpenForms.OfType(Of frmProgress)().Except(earlier).FirstOrDefault()
                                                    Catch ex As InvalidOperationException
                                                    End Try
                                                End While
                                                p.Invoke(Sub() p.btnStop.PerformClick())
                                            End Sub)
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.cboPrefOutput.SelectedIndex = 3
                  watcher.Start()
                  f.ButtonCreateList.PerformClick()
              End Sub)
        Assert.True(watcher.Join(1000))
        Dim distance = Driver.ReadCsv(Path.Combine(Driver.Home, "Grid-Grid.csv"))("Distance")
        ' The header plus at least one origin row, and fewer than all 120 rows, shows that the
        ' stop cut the run short.
        Assert.InRange(distance.Count, 2, 120)
        ' No empty cell means each origin row is either written whole or not at all.
        Assert.All(distance.Skip(1), Sub(row) Assert.DoesNotContain("", row))
    End Sub

    <Fact>
    Public Sub SaveAsWritesTheChosenTablesInEachFormat()
        Driver.Map(Stores)
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.rbMin.Checked = True
                  f.chbExportDist.Checked = False
                  f.cboPrefOutput.SelectedIndex = 3
                  f.ButtonCreateList.PerformClick()
                  ' The click only starts the background worker, so the tables are not saved yet
                  ' right after it.
                  Assert.False(File.Exists(Results & ".csv"))
                  While f.bgwCalculate.IsBusy
                      Application.DoEvents()
                  End While
                  f.chbExportTime.Checked = True
                  f.chbExportCost.Checked = True
                  ' Formats 0, 1 and 2 are expected to give .xlsx, .xls and .htm, as the files
                  ' read below show.
                  For Each format As Integer In {0, 1, 2}
                      f.cboPrefOutput.SelectedIndex = format
                      f.btnSaveAs.PerformClick()
                  Next
              End Sub)
        For Each book As IWorkbook In {WorkbookFactory.Create(Results & ".xlsx"), WorkbookFactory.Create(Results & ".xls")}
            Assert.Equal(2, book.NumberOfSheets)
            Assert.Equal("Cost", book.GetSheetAt(1).SheetName)
            Dim time As ISheet = book.GetSheet("Time")
            Assert.Equal("Origin(Minutes)", time.GetRow(0).GetCell(0).StringCellValue)
            ' Seattle to Spokane, about 228 miles at 50 mph, takes about 274 minutes.
            Assert.InRange(time.GetRow(1).GetCell(1).NumericCellValue, 270, 280)
            ' Row 3 is Unknown, whose DBNull distances get no cell.
            Assert.Null(time.GetRow(3).GetCell(1))
        Next
        Dim html As String = File.ReadAllText(Results & ".htm")
        Assert.Contains("<h2>Time</h2>", html)
        Assert.Contains("<th>Origin(Minutes)</th>", html)
        Assert.DoesNotContain("<h2>Distance</h2>", html)
    End Sub

    <Fact>
    Public Sub MoreThan254DestinationsSaveAsCsvOnly()
        ' One origin and 255 destinations, spaced 0.01 degree of longitude apart.
        Driver.Map({"O,Here,40,-100,"}.Concat(Enumerable.Range(0, 255).Select(Function(i) "D,P" & i & ",41," & (-100 + i / 100) & ",")).ToArray())
        Dim filter As String = Nothing
        Dim d As New Driver
        d.OnSave = Sub() filter = d.Form.SaveFileDialog1.Filter
        d.Run(Sub() d.Start().ButtonCreateList.PerformClick())
        Assert.Equal("Text File (*.csv)|*.csv", filter)
        ' The header holds the origin column and all 255 destinations.
        Assert.Equal(256, Driver.ReadCsv(Path.Combine(Driver.Home, "O-D.csv"))("Distance")(0).Length)
    End Sub

    <Fact>
    Public Sub HideMapPointHidesItDuringTheRun()
        Driver.Map(Stores)
        Dim visible As New List(Of Boolean)
        Dim app As FieldInfo = GetType(frmCalc).GetField("MapApp", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim d As New Driver
        ' MapApp is private, so it is read through reflection; MapPoint is expected to be hidden
        ' while the save dialog shows and visible again afterwards.
        d.OnSave = Sub() visible.Add(CType(app.GetValue(d.Form), MapPoint.Application).Visible)
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.chbHideMP.Checked = True
                  f.ButtonCreateList.PerformClick()
                  visible.Add(CType(app.GetValue(f), MapPoint.Application).Visible)
              End Sub)
        Assert.Equal({False, True}, visible)
    End Sub

    <Fact>
    Public Sub SettingsComeBackAtTheNextStart()
        Driver.Map(Stores)
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.chbExportCost.Checked = True
                  f.chbSym.Checked = True
                  f.chbHideMP.Checked = True
                  f.rbMin.Checked = True
                  f.cboPrefOutput.SelectedIndex = 2
                  f.Close()
              End Sub)
        ' Closing the window is expected to have saved the settings file, so a fresh Load reads
        ' what was chosen; rbMin is stored as iUnits 2.
        Dim saved As CalcSettings = CalcSettings.Load()
        Assert.True(saved.bCost And saved.bSym And saved.bHide)
        Assert.Equal(2, saved.iUnits)
        Assert.Equal(CByte(2), saved.PrefOutput)
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  Assert.True(f.chbExportCost.Checked And f.chbSym.Checked And f.rbMin.Checked)
                  Assert.Equal(2, f.cboPrefOutput.SelectedIndex)
              End Sub)
    End Sub

    <Fact>
    Public Sub TrialIsRecordedCountedAndEnds()
        Driver.Map(Stores)
        ' The test expects a DTC of 0 to mean no trial yet: the first start records one and opens
        ' no key dialog.
        CalcSettings.Instance.DTC = 0
        Dim d As New Driver
        d.Run(Sub() d.Start().Close())
        Assert.Null(d.KeyDialogText)
        Assert.NotEqual(0, CalcSettings.Load().DTC)
        d.Run(Sub() Assert.Equal("Trial -- 30 days remain.", d.Start().lblTrial.Text))
        Assert.StartsWith("Trial period days 30 days remain.", d.KeyDialogText)
        ' Lowering DTC by 31 is expected to put the 30-day trial past its end, so the next start
        ' hides the window.
        CalcSettings.Instance.DTC -= 31
        d.Run(Sub() Assert.False(d.Start().Visible))
        Assert.Equal("The trial period has ended", d.KeyDialogText)
    End Sub

    <Fact>
    Public Sub ActivateRefusesTheKey()
        Driver.Map(Stores)
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  ' The key has 13 characters with " - " at position 6, so it passes the shape
                  ' check and reaches CheckKey, which refuses it.
                  d.Key = "ABCDE - 12345"
                  ' LinkLabel has no PerformClick, so its protected OnLinkClicked is called
                  ' through reflection with the first link.
                  GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance) _
                      .Invoke(f.LinkActivate, {New LinkLabelLinkClickedEventArgs(f.LinkActivate.Links(0))})
                  Assert.True(f.LinkActivate.Visible)
                  Assert.False(f.lblActivated.Visible)
              End Sub)
        Assert.Contains("ACTIVATION", d.Captions)
        Assert.Equal(String.Empty, CalcSettings.Load().ProductKey)
    End Sub

    <Fact>
    Public Sub StatusBarArrowTogglesTheHeightKeptForTheNextStart()
        Driver.Map(Stores)
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  ' Each click on the arrow switches the height between the form's maximum and
                  ' minimum.
                  f.ToolStripStatusLabel2.PerformClick()
                  Assert.Equal(f.MaximumSize.Height, f.Height)
                  f.ToolStripStatusLabel2.PerformClick()
                  Assert.Equal(f.MinimumSize.Height, f.Height)
                  f.Close()
              End Sub)
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  ' The height at close, which is the minimum after two clicks, comes back at the
                  ' next start.
                  Assert.Equal(f.MinimumSize.Height, f.Height)
              End Sub)
    End Sub

    <Fact>
    Public Sub HelpIconOpensTheHelpFileOrSaysItIsMissing()
        Driver.Map(Stores)
        Dim viewer As String = Path.Combine(Driver.Home, "viewer.sh")
        Dim opened As String = Path.Combine(Driver.Home, "opened.txt")
        ' The script writes its first argument to opened.txt, so the test can see which file the
        ' help click handed to the viewer named by MONO_HELP_VIEWER.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & opened & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Dim chm As String = Path.Combine(Path.GetDirectoryName(GetType(frmCalc).Assembly.Location), "ADTC CHM Help.chm")
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.ToolStripStatusLabel3.PerformClick()
                  ' Moving the help file away makes the second click report it missing; it is
                  ' moved back before the body ends.
                  File.Move(chm, chm & ".away")
                  f.ToolStripStatusLabel3.PerformClick()
                  File.Move(chm & ".away", chm)
              End Sub)
        Threading.Thread.Sleep(500)
        Assert.Equal(chm, File.ReadAllText(opened).Trim())
        Assert.Contains("Missing Help File", d.Captions)
    End Sub

    <Fact>
    Public Sub CheckForUpdateOffersTheServersNewVersion()
        ' Binding to port 0 lets the system pick a free port; it is released at once so that the
        ' first check finds nothing listening there.
        Dim port As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        port.Start()
        Dim address As Integer = CType(port.LocalEndpoint, Net.IPEndPoint).Port
        port.Stop()
        ' Requests go through http_proxy, so the update server started below receives them.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & address)
        Driver.Map(Stores)
        Dim offered As New List(Of Boolean)
        Dim d As New Driver
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  ' With nothing on the port, the check is expected to fail quietly and offer
                  ' nothing.
                  offered.Add(f.CheckForUpdate("1.0"))
                  Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, address)
                  server.Start()
                  Call New Threading.Thread(Sub() UpdateServer.Serve(server)) With {.IsBackground = True}.Start()
                  offered.Add(f.CheckForUpdate("1.0"))
              End Sub)
        Assert.Equal({False, True}, offered)
    End Sub

    <Fact>
    Public Sub SaveErrorIsShownAndLogged()
        Driver.Map(Stores)
        ' Files cannot be created under /proc, so the save fails.
        Dim d As New Driver With {.FileName = "/proc/results.csv"}
        d.Run(Sub()
                  Dim f As frmCalc = d.Start()
                  f.cboPrefOutput.SelectedIndex = 3
                  f.ButtonCreateList.PerformClick()
              End Sub)
        Assert.Contains("ERROR", d.Captions)
        Assert.Contains("DistTimeCalc.frmCalc.SaveData error", File.ReadAllText(Path.Combine(Driver.Home, "ADTC Error Log.log")))
    End Sub
End Class
