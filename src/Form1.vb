Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Net

Public Class Form1

  Private Enum TimeOfDayUse
    OnPeak            'Peak
    OffPeak           'Non-Peak
    SuperOffPeak      'Super Off Peak, available for Schedule-TOU rate
  End Enum

  Private Enum TimeOfYearRate
    Winter          'Oct-May
    Summer          'June-Sept
  End Enum

  Private Enum ScheduleName
    ScheduleD             'Schedule-D is for Domestic customers with a tier rate per kWh
    ScheduleTOU           'Schedule-TEV is for Domestic customers with Time-of-Use rate
  End Enum

  Private Enum ChargeType
    Generation                      'commonly referred to an energy costs
    Delivery                        'distribution costs
  End Enum

  Private Enum CarrierName    'PGE or SCE
    SCE
    PGE
  End Enum

  Private Sub ParseTextFile(ByVal sFileName As String, ByVal eCarrier As CarrierName)
    Dim iColWidth As Integer        'main container width
    Dim oTextFile As FileIO.TextFieldParser    'used to read the contents of text file in tabular form where fields are delimited by comma
    Dim sData(,) As String       'main container holding data to be displayed on screen or in file
    Dim sLine() As String

    Dim cCostD, cCostTOU, cCumCostD, cCumCostTOU As Decimal
    Dim dMonthKwh As Double

    Dim iPrevMMM As Integer   'holds last month from previous time interval so that we know when it has changed
    Dim iTierD, iTierTOU As Integer
    Dim dDateTime As Date
    Dim dKwh As Double
    Dim sViewStr As String
    Dim i As Integer

    Try
      'clean up any existing data in the chart
      Me.Chart1.Series(0).Points.Clear()        'energy use
      Me.Chart2.Series(0).Points.Clear()        'schedule-d
      Me.Chart2.Series(1).Points.Clear()        'schedule-tev

      Me.gridResults.ColumnCount = 1
      'Calculate default column width in the grid
      iColWidth = (Me.Width - Me.gridResults.Location.X - Me.gridResults.RowHeadersWidth) / 13

      If iColWidth < 50 Then
        iColWidth = 50
      End If

      oTextFile = New FileIO.TextFieldParser(sFileName, System.Text.Encoding.UTF8)

      With oTextFile
        'read from file per line in tabular form with delimiters
        .TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
        ' Both comma and tab are accepted so either export layout can be read.
        .Delimiters = New String() {",", vbTab}

        dDateTime = Now
        dKwh = 0
        sViewStr = ""
        iPrevMMM = 0
        cCostD = 0
        cCostTOU = 0
        iTierD = 0
        iTierTOU = 0
        dMonthKwh = 0
        ReDim sData(2, 0)         'dimension a default array of 1 column (index starting at 0) and 3 rows (result sets)
        cCumCostD = 0
        cCumCostTOU = 0

        'set column header names which will be the first row of data table display
        sViewStr = "DateTime" & vbTab & "kWh" & vbTab & "Cost-D" & vbTab & "Tier-D" & vbTab & "Cost-TOU" & vbTab & "Tier-TOU" & vbTab & "TimeOfDay" & vbTab & "Season" & vbTab & vbCrLf

        While Not .EndOfData
          Try
            Cursor = Cursors.WaitCursor
            ' Values are reset on every row so a rejected line cannot reuse the previous row's
            ' date or usage.
            dDateTime = Nothing
            dKwh = 0

            'pare data from file, make sure line is not empty
            sLine = .ReadFields()
            If sLine.Length > 1 Then
              'DateTime must be the first field (mdy hh:mm), kWh use must be second
              If eCarrier = CarrierName.PGE Then
                ' A PGE row needs at least five fields. A shorter row throws an indexing error,
                ' not a MalformedLineException, so the outer handler ends the whole parse.
                If sLine(1).Length >= 8 And sLine(2).Length >= 4 Then
                  'use PGE fields: DateTime is 1/1/2014, kWh is 00:00, Use is in field[4]
                  dDateTime = sLine(1) & " " & sLine(2)
                  ' The trimmed usage text must be at least 4 characters, so "0.45" is read but
                  ' "0.5" is ignored.
                  If Len(Trim(sLine(4))) >= 4 Then
                    If IsNumeric(sLine(4)) Then
                      dKwh = sLine(4)
                    End If
                  End If
                End If
              Else
                'use SCE fields: DateTime is 1/1/2014 00:00:00, Use is in field[1]
                If sLine(0).Length > 7 Then
                  ' A date with '-' at positions 4 and 7 needs at least 19 characters. A
                  ' shorter field throws and ends the parse through the outer handler.
                  If sLine(0).Substring(4, 1) = "-" And sLine(0).Substring(7, 1) = "-" Then
                    dDateTime = sLine(0).Substring(0, 19)
                  ElseIf IsDate(Split(sLine(0), " to ")(0)) Then
                    'slash format: the date and time before " to "
                    dDateTime = Split(sLine(0), " to ")(0)
                  End If
                  If Len(Trim(sLine(1))) >= 5 Then
                    ' Only the first five characters are used. Example: "12.345" becomes 12.34,
                    ' and a value shorter than five characters is ignored.
                    If IsNumeric(sLine(1).Substring(0, 5)) Then
                      'use only number values up to first 5 digits and truncate any text following
                      dKwh = sLine(1).Substring(0, 5)
                    End If
                  End If
                End If
              End If
            End If
            ' Rows with no usable usage leave dKwh at 0 and are skipped here, which also drops
            ' header lines. Because this gate runs before the EV and solar adjustments, a
            ' zero-usage interval never gets EV kWh added.
            If dKwh > 0 Then
              'check if user opted to add EV kWh usage and if such time period is super off-peak
              If chkAddEV.Checked = True Then
                If Len(Trim(txtEVkwh.Text)) > 0 Then
                  If IsNumeric(Trim(txtEVkwh.Text)) = True Then
                    ' The full EV amount is added to every interval row that falls in the
                    ' carrier's super off-peak hours, not spread across the night.
                    If GetTimeOfDayUse(dDateTime, eCarrier) = TimeOfDayUse.SuperOffPeak Then
                      dKwh = dKwh + txtEVkwh.Text
                    End If
                  End If
                End If
              End If
              'check if user opted to add Solar kWh usage
              If chkSolar.Checked = True Then
                If Len(Trim(txtSolarKwh.Text)) > 0 Then
                  If IsNumeric(Trim(txtSolarKwh.Text)) = True Then
                    ' Solar can push dKwh below zero. That gives a negative cost and lowers the
                    ' monthly running total, which can move later intervals back into a lower
                    ' tier.
                    dKwh = dKwh - GetSolarKwh(Me.txtSolarKwh.Text, dDateTime.Hour, GetSeason(dDateTime))
                  End If
                End If
              End If

              'check if month has changed, reset cumm cost to zero
              If dDateTime.Month <> iPrevMMM Then
                dMonthKwh = 0
                cCumCostD = 0
                cCumCostTOU = 0
                iTierD = 1 'initialize first tier indicator
                iTierTOU = 1
                ' ReDim Preserve can only grow the last dimension, so months are columns and the
                ' three result rows stay fixed. Column 0 is never filled, and month data starts at
                ' index 1.
                ReDim Preserve sData(2, UBound(sData, 2) + 1)         'add a new list column to the existing list (of data records)
                'start month label here in row 0
                sData(0, UBound(sData, 2)) = dDateTime.ToString("MMM") & "-" & dDateTime.Year.ToString
                'reset details rows for current column
                sData(1, UBound(sData, 2)) = "0"      'schedule-d cumm cost ($)
                sData(2, UBound(sData, 2)) = "0"      'schedule-tev cumm cost ($)
              End If

              dMonthKwh = dMonthKwh + dKwh
              'determine which tier is current based on cumm usage within current month
              'for billing purpose, it does not reset until month boundary is crossed
              If dMonthKwh <= 397 Then
                iTierTOU = 1
              Else
                iTierTOU = 2
              End If
              'based on Schedule-D
              If dMonthKwh <= 305 Then
                iTierD = 1        'in baseline tier
              ElseIf dMonthKwh <= 397 Then
                iTierD = 2        'over baseline tier, in 101-130% of baseline use
              ElseIf dMonthKwh <= 611 Then
                iTierD = 3        'in 131-200% of baseline use
              ElseIf dMonthKwh <= 745 Then
                iTierD = 4        'over 200% of baseline use
              Else
                iTierD = 5        'over 200% of baseline use and over 130% of baseline use
              End If

              'calculate costs based on Schedule-D
              cCostD = GetCostAtTier(dKwh, iTierD, GetTimeOfDayUse(dDateTime, eCarrier), GetSeason(dDateTime), ScheduleName.ScheduleD, eCarrier)
              cCumCostD = cCumCostD + cCostD
              'for chart graph points
              If chkScheduleD.Checked = True Then
                ' If this schedule is unchecked, the month's cell keeps the "0" set when the month
                ' opened, and the chart and grid show zero for it.
                sData(1, UBound(sData, 2)) = cCumCostD
              End If

              'based on Schedule-TEV
              cCostTOU = GetCostAtTier(dKwh, iTierTOU, GetTimeOfDayUse(dDateTime, eCarrier), GetSeason(dDateTime), ScheduleName.ScheduleTOU, eCarrier)
              cCumCostTOU = cCumCostTOU + cCostTOU
              'for chart graph points
              If chkScheduleTEV.Checked = True Then
                sData(2, UBound(sData, 2)) = cCumCostTOU
              End If

              'add value to datachart object, value index 0 because only one data series is plotted
              Me.Chart1.Series(0).Points.AddXY(dDateTime.ToString("MM/dd/yyyy"), dKwh)

              'build a display string that includes all details, prepare display string to be exported in a file using tab delimiter
              sViewStr = sViewStr & dDateTime.ToString() & vbTab & dKwh.ToString & vbTab & cCostD & vbTab & iTierD & vbTab & cCostTOU & vbTab & iTierTOU & vbTab & GetTimeOfDayUse(dDateTime, eCarrier).ToString & vbTab & GetSeason(dDateTime).ToString & vbTab & vbCrLf
              iPrevMMM = dDateTime.Month            'remember the latest month/year of the last encountered time data read from file
            End If
          Catch ex As FileIO.MalformedLineException
            Cursor = Cursors.Default
            MsgBox("Line " & ex.Message & " is invalid.  Skipping")
            'ask user if they want to continue
            If MessageBox.Show("Line " & ex.Message & " is invalid.  Do you wish to continue parsing the file?", "File Parsing Error", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
              Exit Sub
            End If
          End Try
        End While

        'update grid contents
        ' This fixed 16 is added only to each month's TOU total, after all intervals are read. It
        ' never affects tiers or the running cost, and it still applies when TOU is unchecked.
        For i = 1 To UBound(sData, 2)
          sData(2, i) = CDbl(sData(2, i)) + 16        'CPAU monthly customer charge
        Next

        If UBound(sData, 2) > 0 Then
          'we need at least one column of data to present our results
          'sData contains 3 rows - 0:Date, 1:Cost-D, 2:Cost-TOU
          Me.gridResults.ColumnCount = UBound(sData, 2) + 2             'last column is total and result column
          Dim j As Integer
          Dim cTotCost As Double
          Dim cTotCostTOU As Double

          cTotCost = 0
          cTotCostTOU = 0

          For j = 1 To UBound(sData, 2)
            Me.Chart2.Series(0).Points.AddXY(sData(0, j), sData(1, j))        'add points to Schedule-D series
            Me.Chart2.Series(1).Points.AddXY(sData(0, j), sData(2, j))        'add points to Schedule-TOU series
            'add respective details to grid display, col index must start at zero
            'date (period)
            Me.gridResults.Columns(j - 1).Width = iColWidth
            Me.gridResults.Rows(0).Cells(j - 1).Value = sData(0, j)
            Me.gridResults.Rows(0).Cells(j - 1).Style.BackColor = Color.Gainsboro
            'cost-D
            Me.gridResults.Rows(1).Cells(j - 1).Value = FormatCurrency(sData(1, j), 2)
            'cost-TOU
            Me.gridResults.Rows(2).Cells(j - 1).Value = FormatCurrency(sData(2, j), 2)
            'tou-vs-d diff (benefit of TOU if value is negative (-), else disadvantage if value is positive (+))
            Me.gridResults.Rows(3).Cells(j - 1).Value = FormatCurrency(CDbl(sData(2, j)) - CDbl(sData(1, j)), 2)
            If Me.gridResults.Rows(3).Cells(j - 1).Value < 0 Then
              Me.gridResults.Rows(3).Cells(j - 1).Style.BackColor = Color.Green
            Else
              Me.gridResults.Rows(3).Cells(j - 1).Style.BackColor = Color.Red
            End If

            cTotCost = cTotCost + sData(1, j)
            cTotCostTOU = cTotCostTOU + sData(2, j)
          Next


          'display total cost at the last column
          'col 0 index
          Me.gridResults.Columns(Me.gridResults.ColumnCount - 2).Width = iColWidth
          Me.gridResults.Rows(0).Cells(Me.gridResults.ColumnCount - 2).Value = "Total"
          Me.gridResults.Rows(0).Cells(Me.gridResults.ColumnCount - 2).Style.BackColor = Color.SteelBlue
          'sum of costs for schedd
          Me.gridResults.Rows(1).Cells(Me.gridResults.ColumnCount - 2).Value = FormatCurrency(cTotCost, 2)
          'sum of costs for scheduletou
          Me.gridResults.Rows(2).Cells(Me.gridResults.ColumnCount - 2).Value = FormatCurrency(cTotCostTOU, 2)
          'diff in costs for scheduletou vs schedd (+$ if lost, -$ if saved)
          Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 2).Value = FormatCurrency(cTotCostTOU - cTotCost, 2)
          If Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 2).Value < 0 Then
            'benefit of TOU, show in green
            Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 2).Style.BackColor = Color.Green
          Else
            'disadvantage of TOU, show in red
            Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 2).Style.BackColor = Color.Red
          End If

          'display averages at the last column
          Me.gridResults.Columns(Me.gridResults.ColumnCount - 1).Width = iColWidth
          Me.gridResults.Rows(0).Cells(Me.gridResults.ColumnCount - 1).Value = "Average"
          Me.gridResults.Rows(0).Cells(Me.gridResults.ColumnCount - 1).Style.BackColor = Color.SteelBlue
          'sum of costs for schedd
          Me.gridResults.Rows(1).Cells(Me.gridResults.ColumnCount - 1).Value = FormatCurrency(cTotCost / (Me.gridResults.ColumnCount - 2), 2)
          'sum of costs for scheduletou
          Me.gridResults.Rows(2).Cells(Me.gridResults.ColumnCount - 1).Value = FormatCurrency(cTotCostTOU / (Me.gridResults.ColumnCount - 2), 2)
          'diff in costs for scheduletou vs schedd (+$ if lost, -$ if saved)
          Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 1).Value = FormatCurrency((cTotCostTOU - cTotCost) / (Me.gridResults.ColumnCount - 2), 2)
          If Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 1).Value < 0 Then
            'benefit of TOU, show in green
            Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 1).Style.BackColor = Color.Green
          Else
            'disadvantage of TOU, show in red
            Me.gridResults.Rows(3).Cells(Me.gridResults.ColumnCount - 1).Style.BackColor = Color.Red
          End If
        End If

        Cursor = Cursors.Default

        'export data to file
        If chkExport.Checked = True Then
          Dim answer As String
          answer = InputBox("Please specify the file name:", "Export Data")
          If Len(Trim(answer)) > 0 Then
            If Len(Trim(sViewStr)) > 0 Then
              ' The export goes next to the input file with ".txt" appended. WriteAllText replaces
              ' any existing file, and a blank name or Cancel skips the export.
              answer = Path.GetDirectoryName(sFileName) & "\" & answer & ".txt"
              IO.File.WriteAllText(answer, sViewStr)
            Else
              MsgBox("Warning! The build file is empty or contains no data. Nothing to do.", MsgBoxStyle.Exclamation)
              Exit Sub
            End If
          End If
        End If
      End With
    Catch ex As Exception
      Cursor = Cursors.Default
      ' The message names the carrier currently selected in the option buttons, not the one passed
      ' in.
      MessageBox.Show("Error parsing data file. This is not a valid " & IIf(optCarrier_PGE.Checked = True, optCarrier_PGE.Text, optCarrier_SCE.Text) & " format.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
    Finally
      If Not oTextFile Is Nothing Then
        ' This also runs on the Exit Sub paths, so the parser is always released.
        oTextFile.Dispose()
      End If
    End Try
  End Sub

  Private Sub btnBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowse.Click

    Dim oDia As OpenFileDialog

    oDia = New OpenFileDialog
    oDia.Title = "Choose Data File"
    oDia.Filter = "Data Files (*.txt;*.csv)|*.txt;*.csv"
    If DialogResult.Cancel <> oDia.ShowDialog Then
      Me.txtFileName.Text = oDia.FileName
      ' IIf returns Object, which is converted back to CarrierName for the call.
      ParseTextFile(oDia.FileName, IIf(optCarrier_PGE.Checked = True, CarrierName.PGE, CarrierName.SCE))
      Me.btnRefresh.Enabled = True
    End If
  End Sub

  'adjust form size and controls relative to form width and height after resize event
  Private Sub Form1_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
    Dim iWidth As Integer
    Dim iHeight As Integer

    iWidth = Me.Width - Me.panLeft.Width
    iHeight = Me.Height - Me.panTop.Height

    'auto adjust chart sizes to 1/2 of form width
    Me.Chart1.Left = Me.panLeft.Width + 5
    Me.Chart1.Top = Me.panTop.Height + 5
    ' Each chart takes half the space to the right of the left panel, less margins.
    Me.Chart1.Width = (iWidth / 2) - 15
    Me.Chart1.Height = iHeight * 0.75

    Me.Chart2.Left = Me.Chart1.Left + Me.Chart1.Width + 5
    Me.Chart2.Top = Me.Chart1.Top
    Me.Chart2.Width = Me.Chart1.Width
    Me.Chart2.Height = Me.Chart1.Height

    'adjust grid size
    Me.gridResults.Left = Me.Chart1.Left
    Me.gridResults.Top = Me.Chart1.Top + Me.Chart1.Height + 5
    Me.gridResults.Width = Me.Chart1.Width + 5 + Me.Chart2.Width
    ' The grid fills the height below the charts, leaving 40 pixels at the bottom.
    Me.gridResults.Height = Me.Height - Me.gridResults.Top - 40

    'adjust logo and link position at the left container
    Me.linkSupport.Top = Me.panLeft.Height - Me.linkSupport.Height - 30
    Me.picLogo.Top = Me.linkSupport.Top - Me.picLogo.Height - 7
  End Sub

  Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    'initialize the contents of the result grid
    Me.gridResults.ColumnCount = 0            'stretch out later as needed, this will be automatically updated anyways
    Me.gridResults.RowCount = 5               'header, details,total and average rows
    Me.gridResults.ColumnHeadersVisible = False
    Me.gridResults.RowHeadersWidth = 100
    'setup the grid properties
    Me.gridResults.Rows(0).HeaderCell.Value = "Date"        'row header name
    Me.gridResults.Rows(1).HeaderCell.Value = "Cost-D"
    Me.gridResults.Rows(2).HeaderCell.Value = "Cost-TOU"
    Me.gridResults.Rows(3).HeaderCell.Value = "TOU-vs-D"
    Me.gridResults.RowHeadersVisible = True
    Me.gridResults.AllowUserToAddRows = False
    Me.gridResults.AllowUserToDeleteRows = False
    Me.gridResults.RowHeadersWidth = 90

    'set some defaults like default window size
    Me.Width = 1000
    Me.Height = 620

    'next, check if an updated version is available on web site
    If rbCheckForUpdate() = True Then
      'close and quit if there is update is available
      Application.Exit()
      Exit Sub
    End If
  End Sub

  Private Function isSummer(ByVal xDate As Date) As Boolean
    'return true if given date is between June through Sept
    If xDate.Month >= 6 And xDate.Month <= 9 Then
      isSummer = True
    Else
      isSummer = False
    End If
  End Function

  Private Function isSuperOffPeak(ByVal xTime As Date, ByVal eCarrier As CarrierName) As Boolean
    'super off-peak, PGE is 11pm-7am, SCE is 10pm-8am
    If eCarrier = CarrierName.PGE Then
      'super off-peak, PGE is 11pm-7am
      If xTime.Hour >= 23 Or xTime.Hour < 7 Then
        isSuperOffPeak = True
      Else
        isSuperOffPeak = False
      End If
    Else
      'super off-peak, SCE is 10pm-8am
      If xTime.Hour >= 22 Or xTime.Hour < 8 Then
        isSuperOffPeak = True
      Else
        isSuperOffPeak = False
      End If
    End If
  End Function

  Private Function isOnPeak(ByVal xTime As Date, ByVal eCarrier As CarrierName) As Boolean
    If xTime.DayOfWeek = DayOfWeek.Saturday Or xTime.DayOfWeek = DayOfWeek.Sunday Then
      'on weekends, both PGE and SCE are off-peak rates, except PGE defines weekend on-peak hours
      'on PGE Sat-Sun is 3PM-7PM
      If eCarrier = CarrierName.PGE Then
        If xTime.Hour >= 15 And xTime.Hour < 19 Then
          isOnPeak = True
        Else
          isOnPeak = False
        End If
      Else
        isOnPeak = False        'on weekend, SCE is always off-peak
      End If
    Else
      If eCarrier = CarrierName.PGE Then
        ' Hour ranges are half-open, so hour 21 is already off-peak.
        If xTime.Hour >= 14 And xTime.Hour < 21 Then          'PGE is 2pm-9pm (14-21)
          isOnPeak = True
        Else
          isOnPeak = False
        End If
      Else
        If xTime.Hour >= 14 And xTime.Hour < 20 Then          'SCE is 2pm-8pm
          isOnPeak = True
        Else
          isOnPeak = False
        End If
      End If
    End If
  End Function

  Private Function GetTimeOfDayUse(ByVal xDate As Date, ByVal eCarrier As CarrierName) As TimeOfDayUse
    ' Super off-peak is tested first, so it wins wherever its hours overlap the other periods.
    If isSuperOffPeak(xDate, eCarrier) = True Then
      GetTimeOfDayUse = TimeOfDayUse.SuperOffPeak
    ElseIf isOnPeak(xDate, eCarrier) = True Then
      GetTimeOfDayUse = TimeOfDayUse.OnPeak
    Else
      GetTimeOfDayUse = TimeOfDayUse.OffPeak
    End If
  End Function

  Private Function GetSeason(ByVal xDate As Date) As TimeOfYearRate
    If isSummer(xDate) = True Then
      GetSeason = TimeOfYearRate.Summer
    Else
      GetSeason = TimeOfYearRate.Winter
    End If
  End Function

  'get a selected schedule name based on what checkbox is selected
  Private Function GetScheduleName() As ScheduleName
    ' When both boxes are checked, TOU is returned.
    If Me.chkScheduleTEV.Checked = True Then
      GetScheduleName = ScheduleName.ScheduleTOU
    Else
      GetScheduleName = ScheduleName.ScheduleD
    End If
  End Function

  'get cost based on tier, time of day and time of year defined
  Private Function GetCostAtTier(ByVal dKwh As Double, ByVal iTier As Integer, ByVal eTimeOfUse As TimeOfDayUse, ByVal eTimeOfYear As TimeOfYearRate, ByVal eSchedule As ScheduleName, ByVal eCarrier As CarrierName) As Double
    Dim dCost As Double
    dCost = 0

    If eSchedule = ScheduleName.ScheduleD Then
      'the rates below are sourced from PGE on (7/31/14) and source from SCE on (9/11/14)
      If eCarrier = CarrierName.PGE Then
        'PGE rates do not change with time-of-day use
        Select Case iTier
          Case 1
            dCost = dKwh * 0.16
          Case 2
            dCost = dKwh * 0.19
          Case 3
            dCost = dKwh * 0.28
          Case 4
            dCost = dKwh * 0.34
          Case Else
            dCost = dKwh * 0.34
        End Select
      Else
        'SCE rates do not change with time-of-day use
        Select Case iTier
          Case 1
            dCost = dKwh * 0.15
          Case 2
            dCost = dKwh * 0.19
          Case 3
            dCost = dKwh * 0.25
          Case Else
            dCost = dKwh * 0.31
        End Select
      End If
    ElseIf eSchedule = ScheduleName.ScheduleTOU Then
      If eCarrier = CarrierName.PGE Then
        Select Case eTimeOfUse
          Case TimeOfDayUse.SuperOffPeak
            If eTimeOfYear = TimeOfYearRate.Summer Then
              dCost = dKwh * 0.1
            Else
              dCost = dKwh * 0.1
            End If
          Case TimeOfDayUse.OnPeak
            If eTimeOfYear = TimeOfYearRate.Summer Then
              dCost = dKwh * 0.43
            Else
              dCost = dKwh * 0.29
            End If
          Case Else                              'off-peak rates
            If eTimeOfYear = TimeOfYearRate.Summer Then
              dCost = dKwh * 0.23
            Else
              dCost = dKwh * 0.17
            End If
        End Select
      Else
        Select Case eTimeOfUse
          Case TimeOfDayUse.SuperOffPeak
            If eTimeOfYear = TimeOfYearRate.Summer Then
              dCost = dKwh * 0.11
            Else
              dCost = dKwh * 0.11
            End If
          Case TimeOfDayUse.OnPeak
            If eTimeOfYear = TimeOfYearRate.Summer Then
              dCost = dKwh * 0.35
            Else
              dCost = dKwh * 0.25
            End If
          Case Else             'off-peak rates
            If eTimeOfYear = TimeOfYearRate.Summer Then
              dCost = dKwh * 0.18
            Else
              dCost = dKwh * 0.14
            End If
        End Select
      End If
    End If

    Return dCost
  End Function

  'returns a percentage of output given a watts input, time of day (hour), and time of year (season) to account for solar output that may fluctuate
  Private Function GetSolarKwh(ByVal dSolarKwh As Double, ByVal iHourOfDay As Integer, ByVal eTimeOfYear As TimeOfYearRate) As Double
    Dim dShare, dRate, dInc As Double

    dShare = 0
    dRate = 0.2
    dInc = 0.125

    'assume ramp up is ~1/5 of max output while ramp down is ~1/8 of max output
    If eTimeOfYear = TimeOfYearRate.Summer Then
      dRate = 0.2
      dInc = 0.125        'this is adjusted for capacity output
    Else
      dRate = 0.125
      dInc = 0.006
    End If

    If iHourOfDay >= 6 And iHourOfDay <= 11 Then
      dShare = (iHourOfDay - 5) * dRate
    ElseIf iHourOfDay >= 12 And iHourOfDay <= 20 Then
      dShare = (20 - iHourOfDay) * dInc
    End If

    If dShare > 1 Then
      'do not produce more than 100% of max output
      dShare = 1
    End If

    GetSolarKwh = dSolarKwh * dShare
  End Function

  Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
    're-read the date file and refresh results
    'text file may have been updated since last parse
    If Len(Trim(Me.txtFileName.Text)) > 0 Then
      If IO.File.Exists(Trim(Me.txtFileName.Text)) = True Then
        ParseTextFile(Me.txtFileName.Text, IIf(optCarrier_PGE.Checked = True, CarrierName.PGE, CarrierName.SCE))
      Else
        MessageBox.Show("File does not exist, please use the Browse button.", "Refresh Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ' The button is disabled until Browse supplies a file again.
        Me.btnRefresh.Enabled = False
      End If
    Else
      MessageBox.Show("File location not specified, please use the Browse button.", "Refresh Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Me.btnRefresh.Enabled = False
    End If
  End Sub

  Private Sub linkSupport_Click(sender As System.Object, e As System.EventArgs) Handles linkSupport.Click
    ' launch the author's company website so user can get more information such as technical support
    rbLaunchBrowser("http://www.veldeno.com")
  End Sub

  'open the given web address in the user's browser
  Private Sub rbLaunchBrowser(ByVal sUrl As String)
    Try
      Process.Start(sUrl)
    Catch
    End Try
  End Sub

  'launch the author web site and check if there is a newer version of this program, checked upon this form loading
  Private Function rbCheckForUpdate() As Boolean
    Dim sWebVer As String
    Dim oCurVer As System.Version
    Dim oWebVer As System.Version

    Try
      Using oWebReq As New WebClient
        sWebVer = oWebReq.DownloadString("http://www.veldeno.com/ver/ver_evcalc.html")
      End Using
      sWebVer = sWebVer.Trim()

      'compare version from web site against executing assembly, i.e. local program shortcut icon
      oWebVer = New System.Version(sWebVer)
      oCurVer = System.Reflection.Assembly.GetExecutingAssembly.GetName().Version

      ' A negative result means the running assembly is older than the published version.
      If oCurVer.CompareTo(oWebVer) < 0 Then
        Dim sMsg As String = "A new version of the " + Application.ProductName + " is available for download." + ControlChars.CrLf + _
          "Do you wish to close the program and update your software?" + ControlChars.CrLf + _
          "The program will open your browser to the author website."
        Dim sTitle As String = "New version available!"

        If DialogResult.Yes = MessageBox.Show(sMsg, sTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
          Process.Start("http://www.veldeno.com/products.aspx")
          ' True makes Form1_Load exit the application. Declining falls through to the default
          ' False, so the form stays open.
          Return True
        End If
      Else
        Return False
      End If
    Catch
      Return False
    End Try
  End Function
End Class
