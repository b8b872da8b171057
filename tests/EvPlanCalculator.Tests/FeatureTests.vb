Imports System.IO
Imports System.Reflection

'each feature of the program, used through the shown Form1
Public Class FeatureTests

  <Fact>
  Public Sub Start_ShowsTheWindowWithTheResultRows()
    Using oForm As Form1 = ShowForm()
      Assert.Equal("EV cost calculator", oForm.Text)
      ' Later tests read row 1 as the D cost, row 2 as the TOU cost and row 3 as their difference.
      Assert.Equal({"Date", "Cost-D", "Cost-TOU", "TOU-vs-D"}, Enumerable.Range(0, 4).Select(Function(i) CStr(oForm.gridResults.Rows(i).HeaderCell.Value)))
    End Using
  End Sub

  <Fact>
  Public Sub LoadFile_Sce_FillsTheGridAndCharts()
    Dim sFile As String = UsageFile(False, "2014-06-02 14:00,10.000", "2014-06-02 15:00,0.5", "2014-07-01 03:00,400.00")
    Using oForm As Form1 = ShowForm()
      ' Answer types the path into the open dialog's empty box and clicks Open; the grid fills
      ' without pressing Refresh.
      Answer("Open", sFile, Sub() oForm.btnBrowse.PerformClick())
      Assert.Equal(sFile, oForm.txtFileName.Text)
      Assert.Equal({"Jun-2014", "Jul-2014", "Total", "Average"}, GridRow(oForm, 0))
      ' Average is Total over the month columns: (1.5 + 100) / 2 = 50.75.
      Assert.Equal(Money(1.5, 100, 101.5, 50.75), GridRow(oForm, 1))
      Assert.Equal(Money(19.5, 60, 79.5, 39.75), GridRow(oForm, 2))
      ' Row 3 is TOU minus D: 19.5 - 1.5 = 18 for June and 60 - 100 = -40 for July.
      Assert.Equal(Money(18, -40, -22, -11), GridRow(oForm, 3))
      ' Positive differences, where TOU costs more, are shaded red and negative ones green.
      Assert.Equal({Color.Red, Color.Green, Color.Green, Color.Green}, oForm.gridResults.Rows(3).Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Style.BackColor))
      Assert.Equal({10.0, 400.0}, Points(oForm.Chart1.Series(0)))
      Assert.Equal({1.5, 100.0}, Points(oForm.Chart2.Series(0)))
      Assert.Equal({19.5, 60.0}, Points(oForm.Chart2.Series(1)))
      Assert.True(oForm.btnRefresh.Enabled)
      ' Month/day/year dates must give the same month columns as the ISO dates above.
      RefreshFile(oForm, UsageFile(False, "6/2/2014 14:00,10.000", "7/1/2014 03:00,400.00"))
      Assert.Equal({"Jun-2014", "Jul-2014", "Total", "Average"}, GridRow(oForm, 0))
    End Using
  End Sub

  <Fact>
  Public Sub LoadFile_Pge_ReadsThePgeLayout()
    Dim sFile As String = UsageFile(True, "2014-01-04 16:00,2.00", "2014-01-06 21:00,1.00")
    Using oForm As Form1 = ShowForm()
      oForm.optCarrier_PGE.Checked = True
      Answer("Open", sFile, Sub() oForm.btnBrowse.PerformClick())
      Assert.Equal({"Jan-2014", "Total", "Average"}, GridRow(oForm, 0))
      ' The 3 kWh cost 0.48 on D, 0.16 each; TOU is 16 for the month plus 0.75 of usage.
      Assert.Equal(Money(0.48, 0.48, 0.48), GridRow(oForm, 1))
      Assert.Equal(Money(16.75, 16.75, 16.75), GridRow(oForm, 2))
      Assert.Equal({2.0, 1.0}, Points(oForm.Chart1.Series(0)))
    End Using
  End Sub

  <Fact>
  Public Sub Schedules_Unchecked_ShowZeroCost()
    Using oForm As Form1 = ShowForm()
      oForm.chkScheduleD.Checked = False
      oForm.chkScheduleTEV.Checked = False
      RefreshFile(oForm, UsageFile(False, "2014-06-02 14:00,10.000"))
      ' TOU still shows 16 with both options cleared, the same amount that lifts June's 3.5 of TOU
      ' usage in the export test to 19.5 in the grid.
      Assert.Equal(Money(0, 0, 0), GridRow(oForm, 1))
      Assert.Equal(Money(16, 16, 16), GridRow(oForm, 2))
    End Using
  End Sub

  <Fact>
  Public Sub AddEV_AddsToSuperOffPeakOnly()
    Using oForm As Form1 = ShowForm()
      oForm.chkAddEV.Checked = True
      oForm.txtEVkwh.Text = "3.52"
      RefreshFile(oForm, UsageFile(False, "2014-06-02 03:00,1.000", "2014-06-02 14:00,1.000"))
      ' Only the 03:00 row gets the 3.52 kWh: 1 + 3.52 = 4.52.
      Assert.Equal({4.52, 1.0}, Points(oForm.Chart1.Series(0)))
    End Using
  End Sub

  <Fact>
  Public Sub AddSolar_TakesOffItsShareByHourAndSeason()
    Using oForm As Form1 = ShowForm()
      oForm.chkSolar.Checked = True
      oForm.txtSolarKwh.Text = "4.0"
      RefreshFile(oForm, UsageFile(False, "2014-06-02 10:00,5.000", "2014-06-02 11:00,5.000", "2014-06-02 14:00,5.000",
                                   "2014-10-01 03:00,5.000", "2014-10-01 08:00,5.000", "2014-10-01 15:00,5.000"))
      ' With 4.0 entered, June's 10:00 and 11:00 rows lose 4 kWh each and 14:00 loses 3; on 1
      ' October 03:00 loses nothing, 08:00 loses 1.5 and 15:00 loses 0.12.
      Assert.Equal({1.0, 1.0, 2.0, 5.0, 3.5, 4.88}, Points(oForm.Chart1.Series(0)))
    End Using
  End Sub

  <Fact>
  Public Sub Export_WritesTheDetailsBesideTheInput()
    Dim sFile As String = UsageFile(False, "2014-06-02 14:00,10.000", "2014-07-01 03:00,400.00")
    Using oForm As Form1 = ShowForm()
      Dim sRows()() As String = Export(oForm, sFile, "details")
      Assert.Equal({"DateTime", "kWh", "Cost-D", "Tier-D", "Cost-TOU", "Tier-TOU", "TimeOfDay", "Season", ""}, sRows(0))
      Assert.Equal(3, sRows.Length)
      ' Column 0, the timestamp, is skipped; 10 kWh at 14:00 on a summer Monday costs 1.5 on D and
      ' 3.5 on TOU, both in tier 1.
      Assert.Equal({"10", "1.5", "1", "3.5", "1", "OnPeak", "Summer"}, sRows(1).Skip(1).Take(7))
    End Using
  End Sub

  <Fact>
  Public Sub Refresh_ReadsTheFileAgain()
    Dim sFile As String = UsageFile(False, "2014-06-02 14:00,10.000")
    Using oForm As Form1 = ShowForm()
      RefreshFile(oForm, sFile)
      Assert.Equal({"Jun-2014", "Total", "Average"}, GridRow(oForm, 0))
      File.AppendAllText(sFile, "2014-07-01 03:00:00 to 2014-07-01 03:59:00,400.00" & vbCrLf)
      oForm.btnRefresh.PerformClick()
      Assert.Equal({"Jun-2014", "Jul-2014", "Total", "Average"}, GridRow(oForm, 0))
      Assert.Equal({10.0, 400.0}, Points(oForm.Chart1.Series(0)))
    End Using
  End Sub

  <Fact>
  Public Sub WrongFile_NamesTheSelectedCarrier()
    Dim sFile As String = UsageFile(False, "2014-06-02 14:00,10.000")
    Using oForm As Form1 = ShowForm()
      oForm.optCarrier_PGE.Checked = True
      Dim sSeen As List(Of String) = Answer("OK", Nothing, Sub() RefreshFile(oForm, sFile))
      ' The SCE file fails to parse with PGE chosen, and the one dialog names PGE.
      Assert.Equal({"Error: Error parsing data file. This is not a valid PGE format."}, sSeen)
    End Using
  End Sub

  <Fact>
  Public Sub HelpAndSupport_KeepsTheProgramOpen()
    Using oForm As Form1 = ShowForm()
      ' A link label has no public click method, so the protected Control.OnClick is invoked
      ' through reflection to raise Click.
      GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oForm.linkSupport, {EventArgs.Empty})
      Assert.True(oForm.Visible)
    End Using
  End Sub

  <Fact>
  Public Sub CheckForUpdate_AsksOnlyForANewerVersion()
    Dim oForm As Form1 = Nothing
    Dim oSite As Net.HttpListener = UpdateServer.Start(iUpdatePort, "99.0")
    Try
      ' The form is shown inside Answer so the dialog raised by the check is answered No; only the
      ' title before the colon is compared.
      Assert.Equal({"New version available!"}, Answer("No", Nothing, Sub() oForm = ShowForm()).Select(Function(s) s.Split(":"c)(0)))
      Assert.True(oForm.Visible)
      oForm.Close()
    Finally
      ' Closing frees the port before the second Start reuses it.
      oSite.Close()
    End Try
    oSite = UpdateServer.Start(iUpdatePort, GetType(Form1).Assembly.GetName().Version.ToString())
    Try
      Assert.Empty(Answer("No", Nothing, Sub() oForm = ShowForm()))
      oForm.Close()
    Finally
      oSite.Close()
    End Try
  End Sub

  <Fact>
  Public Sub Resize_ShareTheWidthBetweenTheCharts()
    Using oForm As Form1 = ShowForm()
      oForm.Size = New Size(1200, 700)
      Assert.Equal(oForm.panLeft.Width + 5, oForm.Chart1.Left)
      ' Each chart gets half the width right of panLeft, less 15: with panLeft 200 wide, (1200 -
      ' 200) \ 2 - 15 = 485.
      Assert.Equal((1200 - oForm.panLeft.Width) \ 2 - 15, oForm.Chart1.Width)
      Assert.Equal(oForm.Chart1.Right + 5, oForm.Chart2.Left)
      Assert.Equal(oForm.Chart1.Width, oForm.Chart2.Width)
      Assert.Equal(oForm.Chart1.Bottom + 5, oForm.gridResults.Top)
      Assert.Equal(oForm.Chart2.Right, oForm.gridResults.Right)
      Assert.Equal(700 - 40, oForm.gridResults.Bottom)
    End Using
  End Sub

End Class
