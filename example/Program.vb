''' <summary>
''' Does a caller's part with the Variable Selector: fills it with the variable paths given as
''' arguments, shows it, and for a selection builds step 1 of a cycle from the chosen paths and
''' copies it onto step 2.
''' </summary>
Module Program
  Sub Main(args As String())
    Dim selector As New frmList
    selector.lstMain.Items.AddRange(args)
    selector.ShowDialog()
    selector.Dispose()
    Console.WriteLine("SelectionMade: " & selector.SelectionMade)
    Console.WriteLine("SelectedVariables: " & selector.SelectedVariables)
    If Not selector.SelectionMade Then Return

    Dim cycle As New CycleInfo
    cycle.Steps.Add()
    cycle.Steps.Add()
    For Each path As String In selector.SelectedVariables.Split("|"c)
      cycle.Steps(1).Manipulated.Add(path, 0, "", "=")
    Next
    cycle.Steps.StepReplicate(1, 2)
    For Each variable As ManipVar In cycle.Steps(2).Manipulated
      Console.WriteLine("Step 2: " & variable.VarPath)
    Next
  End Sub
End Module
