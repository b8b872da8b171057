Imports System.IO
Imports System.Net
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'drives Form1 as a user does: the tests write the input files, set the options, click, and answer the dialogs
Public Module Driver

  'the stand-in for the author's site listens here while a test serves a version
  Public Const iUpdatePort As Integer = 18471

  'a shown Form1 whose update check asks the stand-in site, not the real one
  Public Function ShowForm() As Form1
    WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & iUpdatePort)
    Dim oForm As New Form1
    oForm.Show()
    Return oForm
  End Function

  'an input file in a folder of its own; each row is "date HH:mm,kWh", written in the SCE or PGE layout
  Public Function UsageFile(ByVal bPGE As Boolean, ByVal ParamArray sRows() As String) As String
    Dim sFile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "usage.csv")
    Directory.CreateDirectory(Path.GetDirectoryName(sFile))
    Dim sLines As New List(Of String) From {"Usage export", "Date,Time,Usage"}
    For Each sRow As String In sRows
      Dim sField() As String = sRow.Split(" "c, ","c)
      If bPGE Then
        sLines.Add("Electric usage," & sField(0) & "," & sField(1) & "," & sField(1) & "," & sField(2) & ",kWh")
      Else
        sLines.Add(sField(0) & " " & sField(1) & ":00 to " & sField(0) & " " & sField(1) & ":59," & sField(2))
      End If
    Next
    File.WriteAllLines(sFile, sLines)
    Return sFile
  End Function

  'reads sFile with the Refresh button and the options set on the form
  Public Sub RefreshFile(ByVal oForm As Form1, ByVal sFile As String)
    oForm.txtFileName.Text = sFile
    oForm.btnRefresh.Enabled = True
    oForm.btnRefresh.PerformClick()
  End Sub

  'runs oAction and answers each dialog that it opens: sText goes into the dialog's empty text box, then sButton is
  'clicked; returns "title: message" for each dialog
  Public Function Answer(ByVal sButton As String, ByVal sText As String, ByVal oAction As Action) As List(Of String)
    Dim sSeen As New List(Of String)
    Dim oTimer As New Timer With {.Interval = 100}
    AddHandler oTimer.Tick,
      Sub()
        For Each oDialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is Form1).ToList()
          Dim oMessage As FieldInfo = oDialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
          sSeen.Add(oDialog.Text & ": " & If(oMessage Is Nothing, "", oMessage.GetValue(oDialog)))
          Dim oBox As Control = oDialog.Controls.Cast(Of Control)().FirstOrDefault(Function(c) (TypeOf c Is TextBox Or TypeOf c Is ComboBox) And c.Text = "")
          If oBox IsNot Nothing Then oBox.Text = sText
          oDialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = sButton).PerformClick()
        Next
      End Sub
    oTimer.Start()
    Try
      oAction()
    Finally
      oTimer.Stop()
    End Try
    Return sSeen
  End Function

  'the rows of the file that the export writes when the input box is answered with sName
  Public Function Export(ByVal oForm As Form1, ByVal sFile As String, ByVal sName As String) As String()()
    oForm.chkExport.Checked = True
    Answer("OK", sName, Sub() RefreshFile(oForm, sFile))
    Return File.ReadAllLines(Path.Combine(Path.GetDirectoryName(sFile), sName & ".txt")).Select(Function(s) s.Split(ControlChars.Tab)).ToArray()
  End Function

  'the text of each cell in a row of the results grid
  Public Function GridRow(ByVal oForm As Form1, ByVal iRow As Integer) As String()
    Return oForm.gridResults.Rows(iRow).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()
  End Function

  'the amounts as the grid shows them
  Public Function Money(ByVal ParamArray dAmounts() As Double) As String()
    Return dAmounts.Select(Function(d) FormatCurrency(d, 2)).ToArray()
  End Function

  'the values of a chart series, rounded to 4 places
  Public Function Points(ByVal oSeries As DataVisualization.Charting.Series) As Double()
    Return oSeries.Points.Select(Function(p) Math.Round(p.YValues(0), 4)).ToArray()
  End Function

End Module
