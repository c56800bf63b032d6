' Attaches to a running map application, lists its pushpin data sets as origin and destination
' choices, and builds a matrix of route distance, driving time, trip time and cost for each
' origin–destination pair. The create-list handler fills four tables in the shared DataSet rst,
' using the map's active route for one pair at a time. Meanwhile a background worker shows a
' progress dialog, and the public shared counters iCount and iCalc carry the run's size and
' position. When the matrix is done, SaveData asks for a file and hands rst to CreateFile, after
' which the saved file can be opened. Load restores user settings and runs the trial or activation
' check, closing writes the settings back, and the update link compares the installed version with
' one read from an XML file on the web.
Imports System.IO
Imports System.Xml

Public Class frmCalc
    ''' <summary>
    ''' Public and shared, so it can be set without a reference to this form; the create-list loop
    ''' checks it after each origin row and stops there, and the worker's completion handler sets it
    ''' back to False.
    ''' </summary>
    Public Shared StopCalc As Boolean = False
    Public Shared DTCErrorLog As New ErrorLog
    ''' <summary>
    ''' iCount holds the number of pairs a run expects and iCalc the current position; being shared,
    ''' they can be read without a reference to this form, and both go back to zero when the worker
    ''' completes.
    ''' </summary>
    Public Shared iCount, iCalc As Integer
    ''' <summary>
    ''' Start time of the current run, set just before the worker starts.
    ''' </summary>
    Public Shared iTime As DateTime

    Private pCurrentViewPlace As System.Drawing.Point
    Private MapApp As MapPoint.Application
    Private myMap As MapPoint.Map
    Private Pushpins_Origin, Pushpins_Destination As MapPoint.DataSet
    Private objDataSets As MapPoint.DataSets
    Private objDataSet_Pushpins As MapPoint.DataSet
    Private CurrentMapStyle As MapPoint.GeoMapStyle
    Private pTotalOrigins As Integer
    Private pTotalDestinations As Integer
    Private CurrentAltitude As Double
    Private pFileName As String
    Private tNameOrigin As String
    Private tNameDestination As String
    ''' <summary>
    ''' Holds the four result tables Distance, Time, Trip and Cost built by the create-list handler;
    ''' it lives until the form closes and is what SaveData exports.
    ''' </summary>
    Private rst As New DataSet
    ''' <summary>
    ''' Path of the last export file; empty means nothing has been saved since the last run, so
    ''' SaveData proposes "origin-destination" as the name.
    ''' </summary>
    Private LastFileSaved As String = String.Empty
    ''' <summary>
    ''' Set by SaveData from CreateFile's result; the create-list handler offers to open
    ''' LastFileSaved only when this is True.
    ''' </summary>
    Private OpenDataFile As Boolean = False
    Private ReadOnly pProductVersion As String = StringCipher.Decrypt(My.Resources.AppString1)

    Private Sub frmCalc_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Saving here also persists the trial start recorded on a first run in Load, which Load
        ' does not save on that path.
        SaveUserSettings()
        rst.Clear()
        rst.Dispose()
    End Sub

    ''' <summary>
    ''' Copies each option control back into the shared settings object and saves it; Load reads the
    ''' same properties with the same meaning, so a change here must be mirrored there.
    ''' </summary>
    Public Sub SaveUserSettings()
        CalcSettings.Instance.bDist = chbExportDist.Checked
        CalcSettings.Instance.bCost = chbExportCost.Checked
        CalcSettings.Instance.bTime = chbExportTime.Checked
        CalcSettings.Instance.bTrip = chbExportTrip.Checked
        CalcSettings.Instance.bAddress = chboExportAddress.Checked
        CalcSettings.Instance.PrefOutput = CByte(cboPrefOutput.SelectedIndex)
        CalcSettings.Instance.bClose = chbClose.Checked
        CalcSettings.Instance.bSym = chbSym.Checked
        CalcSettings.Instance.bHide = chbHideMP.Checked
        CalcSettings.Instance.OpenFile = chbOpenFile.Checked
        ' Units are stored as 0 for days, 1 for hours and 2 for minutes, matching the Select Case
        ' in Load.
        If rbDay.Checked Then
            CalcSettings.Instance.iUnits = 0
        ElseIf rbHour.Checked Then
            CalcSettings.Instance.iUnits = 1
        Else
            CalcSettings.Instance.iUnits = 2
        End If
        ' Position is stored relative to the map application's window, e.g. form Left 350 with
        ' that window at 100 stores 250; Load adds the window's position back, so the form reopens
        ' beside it.
        CalcSettings.Instance.Left = Me.Left - MapApp.Left
        CalcSettings.Instance.Top = Me.Top - MapApp.Top
        CalcSettings.Instance.Height = Me.Height
        CalcSettings.Instance.Save()
    End Sub

    Private Sub frmCalc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' create the application and turn on user control
        MapApp = GetObject(, My.Resources.AppString2)
        ' The form works on whichever map is active in the running application; its data sets fill
        ' both combo boxes below.
        MapApp.UserControl = True
        myMap = MapApp.ActiveMap
        objDataSets = MapApp.ActiveMap.DataSets

        ' align the status labels
        ToolStripStatusLabel1.Alignment = ToolStripItemAlignment.Left
        ToolStripStatusLabel2.Alignment = ToolStripItemAlignment.Right
        ToolStripStatusLabel3.Alignment = ToolStripItemAlignment.Right

        'get defaults from settings
        chbExportDist.Checked = CalcSettings.Instance.bDist
        chbExportCost.Checked = CalcSettings.Instance.bCost
        chbExportTime.Checked = CalcSettings.Instance.bTime
        chbExportTrip.Checked = CalcSettings.Instance.bTrip
        chboExportAddress.Checked = CalcSettings.Instance.bAddress
        cboPrefOutput.SelectedIndex = CalcSettings.Instance.PrefOutput
        chbOpenFile.Checked = CalcSettings.Instance.OpenFile
        chbClose.Checked = CalcSettings.Instance.bClose
        chbSym.Checked = CalcSettings.Instance.bSym
        chbHideMP.Checked = CalcSettings.Instance.bHide
        Select Case CalcSettings.Instance.iUnits
            Case 0
                rbDay.Checked = True
            Case 1
                rbHour.Checked = True
            Case 2
                rbMin.Checked = True
        End Select

        ' A 13-character stored key is split at its first " - " and checked together with the
        ' stored email; a zero result marks the copy activated, and any other key length falls
        ' into the trial branch.
        If CalcSettings.Instance.ProductKey.Length = 13 Then
            If BoardGameActivation.CheckKey("DivX Pace Calculator", CalcSettings.Instance.Email, _
                CalcSettings.Instance.ProductKey.Substring(0, InStr(CalcSettings.Instance.ProductKey, " - ") - 1), _
                CalcSettings.Instance.ProductKey.Substring(InStr(CalcSettings.Instance.ProductKey, " - "), 7)) = 0 Then
                ActivateProgram()
            End If
        Else
            ' The trial clock starts from a base date moved forward by the third version part in
            ' days and the fourth part times two in seconds, e.g. x.y.100.300 adds 100 days and
            ' 600 seconds.
            Dim InfoVersion() As String = Split(Me.ProductVersion, ".", -1)
            Dim dtInitial As Date = CDate("7/3/2014")
            Dim dtTime As System.DateTime = dtInitial.AddDays(CDbl(InfoVersion(2))).AddSeconds(CDbl(InfoVersion(3)) * 2)
            Dim dtCurrent As Date = Date.Now
            ' A clock set before that moment is raised to it, so the elapsed time below is never
            ' negative.
            If dtTime > dtCurrent Then
                dtCurrent = dtTime
            End If
            ' Zero means no trial start is recorded yet: the days since the build moment plus
            ' leftover hours as a fraction of a day are stored, e.g. 12 days 6 hours gives 12.25.
            If CalcSettings.Instance.DTC = 0 Then
                CalcSettings.Instance.DTC = (dtCurrent - dtTime).Days + (dtCurrent - dtTime).Hours / 24
            Else
                ' Later runs move the build moment forward by the stored offset to get the trial
                ' start, capped at now.
                dtTime = dtTime.AddDays(CalcSettings.Instance.DTC)
                If dtTime > dtCurrent Then
                    dtTime = dtCurrent
                End If
                Dim fromActivate As New frmEnterKey
                ' Days left out of 30, e.g. an offset of 10 and a clock 35 days after the build
                ' moment leave 30 - 25 = 5; zero or less ends the trial, and the form closes
                ' unless activation succeeds.
                Dim count As Integer = 30 - (dtCurrent - dtTime).Days

                If count <= 0 Then
                    fromActivate.lblTrial.Text = ("The trial period has ended")
                    fromActivate.ShowDialog()
                    If BoardGameActivation.ActivateProduct Then
                        ActivateProgram()
                    Else
                        Me.Close()
                    End If
                Else
                    Dim strDays As String
                    If count > 1 Then
                        strDays = count.ToString & " days remain."
                    Else
                        strDays = count.ToString & " day remains."
                    End If
                    lblTrial.Text += " -- " & strDays
                    fromActivate.lblTrial.Text = "Trial period days " & strDays & vbNewLine & vbNewLine _
                     & "To obtain your product key to this application contact the " _
                     & "email at the bottom of this window."
                    fromActivate.ShowDialog()
                    If BoardGameActivation.ActivateProduct Then
                        ActivateProgram()
                    End If
                End If

                CalcSettings.Instance.Save()
            End If
        End If

        'Calculate MapPoint window size
        Me.Left = MapApp.Left + CalcSettings.Instance.Left
        Me.Top = MapApp.Top + CalcSettings.Instance.Top
        ' Only the two heights that the status bar arrow sets, the minimum and the maximum, are
        ' restored; any other stored value is reset to 154 and the form keeps its designer height.
        Select Case CalcSettings.Instance.Height
            Case Me.MinimumSize.Height, Me.MaximumSize.Height
                Me.Height = CalcSettings.Instance.Height
            Case Else
                CalcSettings.Instance.Height = 154
        End Select

        'Search datasets for collection of addresses
        If objDataSets.Count <> 0 Then 'test if it contains the datasets
            ' Reuses the objDataSet_Pushpins field as the loop variable; only pushpin and
            ' multiple-symbol data sets are listed, each in both combo boxes in the same order.
            For Each objDataSet_Pushpins In objDataSets
                'check only for the Pushpins
                If objDataSet_Pushpins.DataMapType = MapPoint.GeoDataMapType.geoDataMapTypePushpin _
                    Or objDataSet_Pushpins.DataMapType = MapPoint.GeoDataMapType.geoDataMapTypeMultipleSymbol Then
                    cboOrigin.Items.Add(objDataSet_Pushpins.Name)
                    cboDestination.Items.Add(objDataSet_Pushpins.Name)
                End If  'end pushpin test
            Next    'end search of datasets
            'sets address list for app
            If (cboOrigin.Items.Count = 0) Then
                MsgBox("Pushpins not available as active data set.", MsgBoxStyle.OkOnly, "MAP CANNOT START")
                System.Windows.Forms.Cursor.Current = Cursors.Default
                Me.Close()
            Else
                ' With two or more data sets the destination defaults to the second one, so a
                ' fresh start pairs two different lists; with one list both boxes point to it.
                If cboOrigin.Items.Count > 0 Then
                    cboOrigin.SelectedIndex = 0
                End If
                If cboOrigin.Items.Count > 1 Then
                    cboDestination.SelectedIndex = 1
                Else
                    cboDestination.SelectedIndex = 0
                End If
            End If
        Else 'dataset is empty or nothing
            MsgBox("No visable addresses to process", MsgBoxStyle.OkOnly, "MAP CANNOT START")
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.Close()
        End If
        ' The error log file is placed in the user's Documents folder.
        DTCErrorLog.FilePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\ADTC Error Log.log"
    End Sub

    ''' <summary>
    ''' Builds the full result matrix for the chosen origin and destination data sets, then saves it
    ''' through SaveData; the loop holds the UI thread, so Me.Refresh calls keep the status text
    ''' current.
    ''' </summary>
    Private Sub btnCreateList_Click() Handles ButtonCreateList.Click
        btnSaveAs.Enabled = False
        ' Clearing rows and tables and forgetting the last file makes each run start with an empty
        ' DataSet and a fresh file-name proposal.
        rst.Clear()
        rst.Tables.Clear()
        LastFileSaved = String.Empty
        OpenDataFile = False
        Dim boolResults As Boolean = False
        tNameOrigin = cboOrigin.Text
        tNameDestination = cboDestination.Text
        Pushpins_Origin = objDataSets(tNameOrigin)
        Pushpins_Destination = objDataSets(tNameDestination)
        If chbHideMP.Checked Then
            MapApp.Visible = False
        End If

        'if rbHour unit is selected
        Dim TimeDiv As Double = 24
        Dim TimeMult As Double = 1
        Dim sDisplay As String = "Hour"

        pTotalOrigins = 0
        pTotalDestinations = 0
        'Sets the time to return
        If rbDay.Checked Then
            TimeDiv = 1
            TimeMult = 1
            sDisplay = "Day"
        ElseIf rbMin.Checked Then
            TimeDiv = 24
            TimeMult = 60
            sDisplay = "Minutes"
        End If

        ' Map style and altitude are saved here and restored after the run; the altitude stays at
        ' 500 while routes are calculated.
        CurrentMapStyle = myMap.MapStyle
        CurrentAltitude = myMap.Altitude
        myMap.Altitude = 500

        'Determine the results to be returned
        Dim strUnit As String = Replace(MapApp.Units.ToString, "geoDist", String.Empty)
        Dim tName As String = String.Empty
        Dim sLocation As String = String.Empty

        Try
            'Creates new routes on the map, sets starting position as first address
            Dim objRoute As MapPoint.Route = myMap.ActiveRoute
            ' Clearing the active route means the pair calculations below start with no leftover
            ' waypoints.
            objRoute.Clear()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Loops through origins list
            Dim rsOrigin As MapPoint.Recordset
            rsOrigin = Pushpins_Origin.QueryAllRecords
            rsOrigin.MoveFirst()
            ' This first pass only counts origins; the recordset is rewound before the main loop.
            While Not rsOrigin.EOF
                'increase by 1 at each listing of an address in the recordset
                pTotalOrigins += 1
                rsOrigin.MoveNext()
            End While

            'Loops through Desination list
            Dim rsDestination As MapPoint.Recordset

            'Create table
            Dim dtDist As New DataTable("Distance")
            dtDist.Locale = System.Threading.Thread.CurrentThread.CurrentCulture
            Dim dtTime As New DataTable("Time")
            dtTime.Locale = System.Threading.Thread.CurrentThread.CurrentCulture
            Dim dtTrip As New DataTable("Trip")
            dtTrip.Locale = System.Threading.Thread.CurrentThread.CurrentCulture
            Dim dtCost As New DataTable("Cost")
            dtCost.Locale = System.Threading.Thread.CurrentThread.CurrentCulture
            ' Column 0 of each table names the origin; only Distance may get a second, address
            ' column, so destination columns start at index 1 in Time, Trip and Cost.
            dtDist.Columns.Add("Origin(" & strUnit & ")", System.Type.GetType("System.String"))
            dtTime.Columns.Add("Origin(" & sDisplay & ")", System.Type.GetType("System.String"))
            dtTrip.Columns.Add("Origin(" & sDisplay & ")", System.Type.GetType("System.String"))
            dtCost.Columns.Add("Origin", System.Type.GetType("System.String"))

            If chboExportAddress.Checked Then
                dtDist.Columns.Add("Origin/Address", System.Type.GetType("System.String"))
            End If

            rsDestination = Pushpins_Destination.QueryAllRecords
            rsDestination.MoveFirst()

            Dim tDestName As String = String.Empty
            While Not rsDestination.EOF
                'increase by 1 at each listing of an address in the recordset
                pTotalDestinations += 1
                ' A destination name already used as a column gets its 1-based position appended,
                ' e.g. a second "Depot" found fifth becomes "Depot - 5", so each destination has
                ' its own column.
                If dtDist.Columns.Contains(rsDestination.Pushpin.Name) Then
                    tDestName = rsDestination.Pushpin.Name & " - " & pTotalDestinations.ToString()
                Else
                    tDestName = rsDestination.Pushpin.Name
                End If

                ' Destination columns are typed Double so a cell holds a number or DBNull.
                dtDist.Columns.Add(tDestName, System.Type.GetType("System.Double"))
                dtTime.Columns.Add(tDestName, System.Type.GetType("System.Double"))
                dtTrip.Columns.Add(tDestName, System.Type.GetType("System.Double"))

                dtCost.Columns.Add(tDestName, System.Type.GetType("System.Double"))
                rsDestination.MoveNext()
            End While

            ' Merging adds each table's schema to rst, where the loop below finds the tables by
            ' name; the local tables are released afterwards.
            rst.Merge(dtDist)

            dtDist.Clear()
            dtDist.Dispose()

            rst.Merge(dtTime)
            dtTime.Clear()
            dtTime.Dispose()

            rst.Merge(dtTrip)
            dtTrip.Clear()
            dtTrip.Dispose()

            rst.Merge(dtCost)
            dtCost.Clear()
            dtCost.Dispose()

            ToolStripStatusLabel1.Text = pTotalOrigins.ToString() & " addresses to calculate."

            Me.Refresh()

            Dim iCurrent As Integer = 1
            iCalc = iCurrent

            'Loops through origins list
            Dim iOrigin As Integer = 1
            ' With the symmetric option and the same list on both sides, only one triangle plus
            ' the diagonal is counted, e.g. 4 origins give 4*5/2 = 10 pairs instead of 16.
            If chbSym.Checked And tNameDestination = tNameOrigin Then
                ' Calculate only half of the sets
                iCount = CInt((pTotalOrigins * (pTotalOrigins + 1)) / 2)
            Else
                ' Calculate all sets
                iCount = pTotalOrigins * pTotalDestinations
            End If
            iTime = Date.Now
            ' The worker only shows the progress dialog on its own thread; the calculation itself
            ' continues below on this thread.
            bgwCalculate.RunWorkerAsync()

            rsOrigin.MoveFirst()
            While Not rsOrigin.EOF
                ' Each origin gets one row per table, filled in parallel and added even when the
                ' origin isn't matched, which leaves its destination cells empty.
                Dim drDist As DataRow = rst.Tables("Distance").NewRow
                Dim drTime As DataRow = rst.Tables("Time").NewRow
                Dim drTrip As DataRow = rst.Tables("Trip").NewRow
                Dim drCost As DataRow = rst.Tables("Cost").NewRow
                drDist("Origin(" & strUnit & ")") = rsOrigin.Pushpin.Name
                drTime("Origin(" & sDisplay & ")") = rsOrigin.Pushpin.Name
                drTrip("Origin(" & sDisplay & ")") = rsOrigin.Pushpin.Name
                drCost("Origin") = rsOrigin.Pushpin.Name
                tName = "Origin (" & rsOrigin.Pushpin.Name & ") - Destinations"
                sLocation = String.Empty
                ' Only origins whose record is matched to a map location are routed.
                If rsOrigin.IsMatched Then

                    If chboExportAddress.Checked And rsOrigin.Pushpin.Location.StreetAddress IsNot Nothing Then
                        drDist("Origin/Address") = rsOrigin.Pushpin.Location.StreetAddress.Value
                    End If

                    Dim iSkip As Integer = 0
                    Dim iDest As Integer = 1
                    rsDestination.MoveFirst()

                    While Not rsDestination.EOF

                        sLocation = "Destination (" + rsDestination.Pushpin.Name + ")"
                        If rsDestination.IsMatched Then
                            ' In symmetric runs, the first matched destination of each origin row
                            ' jumps over the iOrigin - 1 earlier destinations and marks them
                            ' empty, so origin n starts at destination n; iSkip limits the jump to
                            ' once per row.
                            If chbSym.Checked And iSkip = 0 And tNameDestination = tNameOrigin Then
                                ' Only have loops for half of the calculations
                                For iSkipped As Integer = 1 To iOrigin - 1
                                    drDist(rsDestination.Pushpin.Name) = DBNull.Value
                                    drTime(rsDestination.Pushpin.Name) = DBNull.Value
                                    drTrip(rsDestination.Pushpin.Name) = DBNull.Value
                                    drCost(rsDestination.Pushpin.Name) = DBNull.Value
                                    iSkip = 1
                                    rsDestination.MoveNext()
                                    iDest += 1
                                Next
                            End If
                            ' Each destination fills its own column, named as the header loop named it.
                            tDestName = drCost.Table.Columns(iDest).ColumnName
                            If Not StopCalc Then
                                ToolStripStatusLabel1.Text = "Number of calculations complete: " _
                                    + iCurrent.ToString + " out of " + iCount.ToString()
                            Else
                                ToolStripStatusLabel1.Text = "Number of calculations complete: " _
                                + iCurrent.ToString + " out of " + iCount.ToString() + " -- STOPPED"
                            End If
                            Me.Refresh()
                            'checks to see if the origin and destination
                            'are the same, if not it will add the locations to the route
                            '(in one list, a repeated name at another position is another pushpin)
                            If rsOrigin.Pushpin.Name <> rsDestination.Pushpin.Name _
                                Or (tNameOrigin = tNameDestination And iOrigin <> iDest) Then
                                ' Each pair is a two-waypoint route calculated from scratch; the
                                ' route is cleared after each pair whether or not Calculate
                                ' succeeded.
                                objRoute.Waypoints.Add(rsOrigin.Pushpin.Location, String.Empty)
                                objRoute.Waypoints.Add(rsDestination.Pushpin.Location, String.Empty)
                                Try
                                    ' A failed calculation leaves the pair's four cells empty and
                                    ' is logged with the origin and destination names, and the run
                                    ' continues with the next pair.
                                    objRoute.Calculate()
                                    drDist(tDestName) = objRoute.Distance
                                    drTime(tDestName) = objRoute.DrivingTime * TimeMult * TimeDiv
                                    drTrip(tDestName) = objRoute.TripTime * TimeMult * TimeDiv
                                    drCost(tDestName) = objRoute.Cost

                                Catch ex As Exception
                                    drDist(tDestName) = DBNull.Value
                                    drTime(tDestName) = DBNull.Value
                                    drTrip(tDestName) = DBNull.Value
                                    drCost(tDestName) = DBNull.Value
                                    DTCErrorLog.WriteToErrorLog(ex.Source, ex.Message, ex.StackTrace, _
                                    "DistTimeCalc.frmCalc.btnCreateList_Click error: " & tName & sLocation)
                                End Try
                                objRoute.Clear()
                            Else
                                ' The same pushpin as origin and destination gets zeros instead of
                                ' a route.
                                drDist(tDestName) = 0
                                drTime(tDestName) = 0
                                drTrip(tDestName) = 0
                                drCost(tDestName) = 0

                            End If ' end coordinates test
                        End If
                        ' The counters advance for every destination visited, matched or not.
                        rsDestination.MoveNext()
                        iDest += 1
                        iCurrent += 1
                        iCalc = iCurrent
                    End While

                End If
                rst.Tables("Distance").Rows.Add(drDist)
                rst.Tables("Time").Rows.Add(drTime)
                rst.Tables("Trip").Rows.Add(drTrip)
                rst.Tables("Cost").Rows.Add(drCost)
                rsOrigin.MoveNext()
                iOrigin += 1
                ' A stop request takes effect only after the current origin row is complete and
                ' added.
                If StopCalc Then
                    Exit While
                End If
            End While
        Catch ex As Exception
            ' Any other failure ends the loop; rows already added remain in rst and are still
            ' offered for saving below.
            MsgBox(tName & sLocation & vbNewLine & vbNewLine & "The following error occurred when creating the table, " _
                   & "please contact the developer. " & vbNewLine & vbNewLine & Err.Description _
                   , MsgBoxStyle.Exclamation, "ROUTE ERROR")
            DTCErrorLog.WriteToErrorLog(ex.Source, ex.Message, ex.StackTrace, _
                                 "DistTimeCalc.frmCalc.btnCreateList_Click error: " & tName & sLocation _
                                 & vbNewLine & vbNewLine & "The following error occurred when creating the table, " _
                                 & "please contact the developer. " & vbNewLine & vbNewLine)
        End Try

        ' The run is over even where unmatched origins left the count short, so frmProgress closes.
        iCalc = iCount
        ' SaveData runs even after an error or a stop, so partial results can be saved.
        boolResults = SaveData()

        btnSaveAs.Enabled = True
        ToolStripStatusLabel1.Text = "Status : "
        ' The map application is brought back with its view restored, and it is shown again even
        ' if it was hidden for the run.
        MapApp.Activate()
        MapApp.ActiveMap.MapStyle = CurrentMapStyle
        MapApp.ActiveMap.Altitude = CurrentAltitude

        MapApp.Visible = True

        System.Windows.Forms.Cursor.Current = Cursors.Default

        ButtonCreateList.Enabled = True

        ' Closing here doesn't end the handler; the messages and file opening below still run.
        If chbClose.Checked Then
            Me.Close()
        End If

        Select Case pTotalOrigins
            Case 0
                'prompt the no of pushpin in the list
                MsgBox("No flagged addresses to process", MsgBoxStyle.Information, "INFO")
            Case Else
                ' The file is opened only if the user saved it and CreateFile reported success;
                ' the open-file option skips the question.
                If boolResults = True And OpenDataFile = True Then
                    If chbOpenFile.Checked Then
                        Process.Start(LastFileSaved)
                    Else
                        If MsgBox("Do you wish to open " & tNameOrigin & "-" & tNameDestination & " file at this time?", MsgBoxStyle.YesNo, "INFO") = MsgBoxResult.Yes Then
                            Process.Start(LastFileSaved)
                        End If
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Resets the stop flag and counters once the worker ends, ready for the next run.
    ''' </summary>
    Private Sub bgwCalculate_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwCalculate.RunWorkerCompleted
        System.Windows.Forms.Cursor.Current = Cursors.Default
        StopCalc = False
        iCount = 0
        iCalc = 0
    End Sub

    ''' <summary>
    ''' ShowDialog blocks this worker thread until the progress form closes, so the worker's
    ''' completion marks the end of the dialog, not of the calculation.
    ''' </summary>
    Private Sub bgwCalculate_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwCalculate.DoWork
        Dim f As frmProgress = New frmProgress()
        f.Timer1.Start()
        f.StartPosition = FormStartPosition.CenterScreen
        f.ShowDialog()
    End Sub

    Private Sub LinkActivate_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkActivate.LinkClicked
        ' activate
        Dim oKey As frmEnterKey = New frmEnterKey
        oKey.ShowDialog()
        ' After the key dialog, ActivateProduct decides whether the form switches to its activated
        ' state.
        If BoardGameActivation.ActivateProduct Then
            ActivateProgram()
        End If
    End Sub

    ''' <summary>
    ''' Shows the stored email and key, hides the trial label and activation link, and makes the
    ''' update link visible.
    ''' </summary>
    Private Sub ActivateProgram()
        lblActivated.Text = "This copy of program is activated to " & CalcSettings.Instance.Email _
            & " with the product key " & CalcSettings.Instance.ProductKey
        lblTrial.Visible = False
        LinkActivate.Visible = False
        lblActivated.Visible = True
        LinkCheckForUpdate.Visible = True
    End Sub

    ''' <summary>
    ''' Toggles the form between its maximum and minimum heights; any other height goes to the
    ''' maximum.
    ''' </summary>
    Private Sub ToolStripStatusLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel2.Click
        If Me.Height = Me.MaximumSize.Height Then
            Me.Height = Me.MinimumSize.Height
        Else
            Me.Height = Me.MaximumSize.Height
        End If
    End Sub

    Private Sub ToolStripStatusLabel3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripStatusLabel3.Click
        ' The help file must sit in the folder of the running assembly; otherwise the user is told
        ' which folder lacks it.
        Dim sPath As String = Path.GetDirectoryName( _
                       System.Reflection.Assembly.GetExecutingAssembly.Location)

        If File.Exists(sPath & "\ADTC CHM Help.chm") Then
            Help.ShowHelp(Me, sPath & "\ADTC CHM Help.chm")
        Else
            MsgBox("Help file is missing from the " & vbNewLine _
                & sPath & vbNewLine & "directory.  Please contact the developer to receive a new copy.", MsgBoxStyle.Exclamation, "Missing Help File")
        End If
    End Sub

    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        SaveData()
    End Sub

    ''' <summary>
    ''' Returns True when the user confirmed a file name, even if CreateFile then reported failure;
    ''' OpenDataFile carries that second result.
    ''' </summary>
    Private Function SaveData() As Boolean
        Try
            SaveData = False
            OpenDataFile = False

            If LastFileSaved = String.Empty Then
                LastFileSaved = tNameOrigin & "-" & tNameDestination
            Else
                ' After an earlier save the last extension is removed from the stored name: Mid is
                ' 1-based, so LastIndexOf + 1 points at the dot, e.g. "C:\out\A-B.xlsx" drops
                ' ".xlsx" and the dialog proposes "C:\out\A-B".
                If SaveFileDialog1.FileName.LastIndexOf(".") >= 0 Then
                    LastFileSaved = LastFileSaved.Replace(Mid(SaveFileDialog1.FileName, SaveFileDialog1.FileName.LastIndexOf(".") + 1, 5), String.Empty)
                Else
                    LastFileSaved = tNameOrigin & "-" & tNameDestination
                End If
            End If

            SaveFileDialog1.InitialDirectory = MapApp.Application.DefaultFilePath
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.FileName = LastFileSaved

            ' More than 254 destinations or 65534 origins leave CSV as the only format offered;
            ' otherwise the preferred-output index picks the filter, shifted by one because
            ' FilterIndex is 1-based.
            If pTotalDestinations > 254 Or pTotalOrigins > 65534 Then
                SaveFileDialog1.Filter = "Text File (*.csv)|*.csv"
            Else
                SaveFileDialog1.Filter = "Excel Worksheet (*.xlsx)|*.xlsx|Excel Worksheet 97-2003 (*.xls)|*.xls|HTML Table (*.htm)|*.htm|Text File (*.csv)|*.csv"
                SaveFileDialog1.FilterIndex = cboPrefOutput.SelectedIndex + 1
            End If

            Dim result As DialogResult = SaveFileDialog1.ShowDialog(Me)
            If result = DialogResult.OK Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                LastFileSaved = SaveFileDialog1.FileName
                ' Deleting an existing file first means nothing of the old file remains at that
                ' path when CreateFile runs.
                If File.Exists(LastFileSaved) Then
                    File.Delete(LastFileSaved)
                End If
                ' Four flags in the order the tables were merged into rst: Distance, Time, Trip,
                ' Cost.
                Dim ExportTables(3) As Boolean
                If chbExportDist.Checked = True Then
                    ExportTables(0) = True
                End If
                If chbExportTime.Checked = True Then
                    ExportTables(1) = True
                End If
                If chbExportTrip.Checked = True Then
                    ExportTables(2) = True
                End If
                If chbExportCost.Checked = True Then
                    ExportTables(3) = True
                End If
                OpenDataFile = CreateFile(LastFileSaved, rst, ExportTables)
                SaveData = True
            End If
        Catch ex As Exception
            ' Errors from the dialog or the export are shown, logged and turned into a False
            ' result.
            MsgBox(Err.Description, MsgBoxStyle.Exclamation, "ERROR")
            DTCErrorLog.WriteToErrorLog(ex.Source, ex.Message, ex.StackTrace, "DistTimeCalc.frmCalc.SaveData error: ")
            SaveData = False
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Function

    Private Sub LinkCheckForUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkCheckForUpdate.LinkClicked
        ' Only the major and minor parts of the product version are passed on.
        Dim tVersion() As String = Split(Me.ProductVersion, ".", -1)
        CheckForUpdate(tVersion(0) & "." & tVersion(1))
    End Sub

    ''' <summary>
    ''' Downloads an XML version list, builds an update message from it, and returns True only when
    ''' the version read there is newer than the installed one.
    ''' </summary>
    Public Function CheckForUpdate(ByVal ProductVersion As String) As Boolean
        Dim latestVersionAvailable As String = String.Empty
        Dim latestProductVersion As String = String.Empty
        Dim latestProductLink As String = String.Empty

        Try
            Dim nodeList As XmlNodeList
            Dim node As XmlNode

            Dim xmldocument As New XmlDocument
            Dim settings As New XmlReaderSettings
            ' A DOCTYPE in the downloaded file makes the load throw, and the catch below reports
            ' the failed check.
            settings.DtdProcessing = DtdProcessing.Prohibit
            Using reader As XmlReader = XmlReader.Create("http://www.sample-software.example/latestVersionAvailable.xml", settings)
                xmldocument.Load(reader)
            End Using

            ' Each Product node supplies its first, second and sixth child elements; with several
            ' nodes the last one wins.
            nodeList = xmldocument.SelectNodes("/ProductID/Product")

            For Each node In nodeList
                latestVersionAvailable = node.ChildNodes.Item(0).InnerText
                latestProductVersion = node.ChildNodes.Item(1).InnerText
                latestProductLink = node.ChildNodes.Item(5).InnerText
            Next

            ' The message reuses latestVersionAvailable, so from here on it holds the text shown
            ' to the user, not the value read.
            latestVersionAvailable = "A new version, " _
                & latestProductVersion & " out of " & latestVersionAvailable _
                & ", is up for download." & vbNewLine & vbNewLine _
                & "Please click [Yes] to be redirected to the web site for " _
                 & "file, " & vbNewLine & vbNewLine _
                 & latestProductLink _
                 & vbNewLine & vbNewLine & "for the latest update or click [No] to continue with the current " _
                  & "use of this program."
        Catch ex As Exception
            MsgBox("The latest version could not be checked at this time." & vbNewLine & vbNewLine _
                & Err.Description, MsgBoxStyle.Exclamation, "Check for Update")
            ' A failed download or parse shows its error and returns False.
            Return False
        End Try

        ' Versions compare part by part as numbers, so 4.10 is newer than 4.9; a version that
        ' can't be read counts as 0.0.
        Dim latestVersion As Version = Nothing
        Dim installedVersion As Version = Nothing
        Version.TryParse(latestProductVersion, latestVersion)
        Version.TryParse(pProductVersion, installedVersion)
        If If(latestVersion, New Version) > If(installedVersion, New Version) Then
            CheckForUpdate = True
            ' Choosing Yes opens the product web site; a failure to launch is reported, but the
            ' result stays True.
            If MsgBox(latestVersionAvailable, MsgBoxStyle.YesNo, "Check for Update") = MsgBoxResult.Yes Then
                Try
                    Process.Start("http://www.sample-software.example/")
                Catch ex As Exception
                    MsgBox("The website http://www.sample-software.example could not be launched." & vbNewLine & vbNewLine _
                        & "Cannot upgrade to latest version." & vbNewLine & vbNewLine _
                        & "Please contact the developer for further details.", _
                        MsgBoxStyle.Critical, "ERROR")
                End Try
            End If
        Else
            MsgBox("This is the latest available version for this program at this time." & vbNewLine & vbNewLine _
                & "Please be sure to check back often on the web site for the latest version.", MsgBoxStyle.Information, "Check for Update")
            CheckForUpdate = False
        End If
    End Function

End Class
