Imports System.IO

'the tier, time-of-use and season rules, and the export's and Refresh's error paths
Public Class RuleTests

  'tiers by usage so far in the month (D: 305/397/611/745 kWh, TOU: 397), both reset when the month changes
  <Theory>
  <InlineData(False, 161.37, 1.5)>
  <InlineData(True, 175.16, 1.6)>
  Public Sub Tiers_FollowTheMonthsUsageAndReset(ByVal bPGE As Boolean, ByVal dJune As Double, ByVal dJuly As Double)
    ' June's running totals are 305, 397, 611, 745 and 755 kWh; reaching a threshold exactly keeps
    ' the lower tier, so 397 is D tier 2 and TOU tier 1, while 755 passes 745 into D tier 5.
    Dim sFile As String = UsageFile(bPGE, "2014-06-02 03:00,305.0", "2014-06-02 04:00,92.00", "2014-06-02 05:00,214.0",
                                    "2014-06-03 03:00,134.0", "2014-06-03 04:00,10.00", "2014-07-01 03:00,10.00")
    Using oForm As Form1 = ShowForm()
      oForm.optCarrier_PGE.Checked = bPGE
      Dim sRows()() As String = Export(oForm, sFile, "tiers")
      Assert.Equal({"1", "2", "3", "4", "5", "1"}, sRows.Skip(1).Select(Function(r) r(3)))
      Assert.Equal({"1", "1", "2", "2", "2", "1"}, sRows.Skip(1).Select(Function(r) r(5)))
      ' July's single 10 kWh row is back in tier 1 and costs 1.5 on SCE's D and 1.6 on PGE's,
      ' which is 0.15 and 0.16 per kWh.
      Assert.Equal(Money(dJune, dJuly), GridRow(oForm, 1).Take(2))
    End Using
  End Sub

  'super off-peak, on-peak on weekdays and PGE's weekend hours, off-peak; summer June to September; the TOU rate of each
  <Theory>
  <InlineData(False, "S S O P O O S S O O P O O S", "0.11 0.11 0.18 0.35 0.18 0.18 0.11 0.11 0.18 0.18 0.25 0.14 0.18 0.11")>
  <InlineData(True, "S O O P P O O S P O P O O S", "0.1 0.23 0.23 0.43 0.43 0.23 0.23 0.1 0.43 0.23 0.29 0.17 0.23 0.1")>
  Public Sub TimeOfDayAndSeason_SetTheTouRate(ByVal bPGE As Boolean, ByVal sPeriods As String, ByVal sRates As String)
    'Monday 6:00 to 23:00, Saturday 15:00 and 19:00, then Friday 30 May, Tuesday 30 September and Wednesday 1 October
    Dim sFile As String = UsageFile(bPGE, "2014-06-02 06:00,1.000", "2014-06-02 07:00,1.000", "2014-06-02 08:00,1.000",
                                    "2014-06-02 14:00,1.000", "2014-06-02 20:00,1.000", "2014-06-02 21:00,1.000",
                                    "2014-06-02 22:00,1.000", "2014-06-02 23:00,1.000", "2014-06-07 15:00,1.000",
                                    "2014-06-07 19:00,1.000", "2014-05-30 14:00,1.000", "2014-05-30 12:00,1.000",
                                    "2014-09-30 12:00,1.000", "2014-10-01 03:00,1.000")
    ' Maps the one-letter codes of sPeriods to the TimeOfDay text in the export's column 6.
    Dim oPeriod As New Dictionary(Of String, String) From {{"S", "SuperOffPeak"}, {"P", "OnPeak"}, {"O", "OffPeak"}}
    Using oForm As Form1 = ShowForm()
      oForm.optCarrier_PGE.Checked = bPGE
      Dim sRows()() As String = Export(oForm, sFile, "periods").Skip(1).ToArray()
      ' The carriers differ at Monday 07:00, which is super off-peak on SCE but off-peak on PGE,
      ' and at Monday 20:00 and Saturday 15:00, which are on-peak only on PGE.
      Assert.Equal(sPeriods.Split(" "c).Select(Function(s) oPeriod(s)), sRows.Select(Function(r) r(6)))
      ' Column 4 is the row's TOU cost, which equals the rate because each row holds 1 kWh and
      ' every month stays in tier 1.
      Assert.Equal(sRates.Split(" "c), sRows.Select(Function(r) r(4)))
      Assert.Equal(Enumerable.Repeat("Summer", 10).Concat({"Winter", "Winter", "Summer", "Winter"}), sRows.Select(Function(r) r(7)))
    End Using
  End Sub

  <Fact>
  Public Sub Export_CancelOrBlankName_WritesNothing()
    Dim sFile As String = UsageFile(False, "2014-06-02 14:00,10.000")
    Using oForm As Form1 = ShowForm()
      oForm.chkExport.Checked = True
      ' The dialog is cancelled after text is typed, then answered OK with a blank name; neither
      ' writes a file, so the folder holds only the input.
      Answer("Cancel", "cancelled", Sub() RefreshFile(oForm, sFile))
      Answer("OK", " ", Sub() RefreshFile(oForm, sFile))
      Assert.Equal({sFile}, Directory.GetFiles(Path.GetDirectoryName(sFile)))
    End Using
  End Sub

  <Fact>
  Public Sub Refresh_EmptyPathOrMissingFile_WarnsAndDisablesTheButton()
    Using oForm As Form1 = ShowForm()
      ' A path of a single space counts as not given, and each warning leaves Refresh disabled.
      Assert.Equal({"Refresh Data: File location not specified, please use the Browse button."}, Answer("OK", Nothing, Sub() RefreshFile(oForm, " ")))
      Assert.False(oForm.btnRefresh.Enabled)
      Assert.Equal({"Refresh Data: File does not exist, please use the Browse button."}, Answer("OK", Nothing, Sub() RefreshFile(oForm, "/no/such/usage.csv")))
      Assert.False(oForm.btnRefresh.Enabled)
    End Using
  End Sub

End Class
