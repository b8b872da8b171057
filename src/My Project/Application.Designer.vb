Namespace My

  Partial Friend Class MyApplication

    'makes Form1 the main form of the application framework
    Protected Overrides Sub OnCreateMainForm()
      Me.MainForm = Global.EvPlanCalculator.Form1
    End Sub

  End Class

End Namespace
