Public Class CycleModelTests

  Private Shared Function Descriptions(steps As Steps) As String
    Dim result As String = ""
    For Each stepItem As StepInfo In steps
      result &= stepItem.Description & " "
    Next
    Return result.Trim()
  End Function

  <Fact>
  Public Sub StepsAddInsertsBeforeAPositionAndAppendsPastTheEnd()
    Dim cycle As New CycleInfo
    cycle.Steps.Add(1).Description = "A"
    cycle.Steps.Add().Description = "C"
    cycle.Steps.Add(2).Description = "B"
    cycle.Steps.Add(9).Description = "D"
    Assert.Equal("A B C D", Descriptions(cycle.Steps))
    Assert.Equal("C", cycle.Steps(3).Description)

    cycle.Steps.Remove(1)
    Assert.Equal("B C D", Descriptions(cycle.Steps))
    cycle.Steps.ClearAll()
    Assert.Equal(0, cycle.Steps.Count)
  End Sub

  <Fact>
  Public Sub StepReplicateCopiesTheStepAndResetsItsOptions()
    Dim steps As New Steps
    Dim source As StepInfo = steps.Add()
    Dim target As StepInfo = steps.Add()
    source.Description = "Heat"
    source.RefStep = 3
    source.StepControls.Comparator = "<"
    source.StepControls.MonitoredVar.VarPath = "Reactor.T"
    source.StepControls.StepTime.Value = 30
    source.Others.ExecuteScript = True
    source.Others.ScriptName = "heat.bas"
    source.Others.TakeSnapshot = True
    source.Interactions.Add("Block1", 2)
    With source.Manipulated.Add("Temp", 50, "C", ">")
      .RampControls.RampType = 1
      .RampControls.RampTime.Value = 10
      .ChangeDepends.Enabled = True
      .ChangeDepends.DependVar.VarPath = "Pressure"
    End With
    target.RefStep = 5
    target.Interactions.Add("OldBlock", 1)
    target.Manipulated.Add("Old", 1, "", "=")

    Assert.True(steps.StepReplicate(1, 2))

    Assert.Equal("Heat", target.Description)
    Assert.Equal(0, target.RefStep)
    Assert.Equal("<", target.StepControls.Comparator)
    Assert.Equal("Reactor.T", target.StepControls.MonitoredVar.VarPath)
    Assert.Equal(30.0, target.StepControls.StepTime.Value)
    Assert.False(target.Others.ExecuteScript)
    Assert.Equal("[Undefined]", target.Others.ScriptName)
    Assert.False(target.Others.TakeSnapshot)
    Assert.Equal(1, target.Interactions.Count)
    Assert.Equal("Block1", target.Interactions(1).BlockPath)
    Assert.Equal(0, target.Interactions(1).InteractingStep)
    Assert.Equal(1, target.Manipulated.Count)
    With target.Manipulated("Temp")
      Assert.Equal(50.0, .Value)
      Assert.Equal("C", .Units)
      Assert.Equal(">", .Spec)
      Assert.Equal(1, .RampControls.RampType)
      Assert.Equal(10.0, .RampControls.RampTime.Value)
      Assert.True(.ChangeDepends.Enabled)
      Assert.Equal("Pressure", .ChangeDepends.DependVar.VarPath)
    End With
  End Sub

  <Fact>
  Public Sub StepReplicateRefusesEqualOrOutOfRangePositions()
    Dim steps As New Steps
    steps.Add()
    steps.Add()
    Assert.False(steps.StepReplicate(1, 1))
    Assert.False(steps.StepReplicate(1, 3))
    Assert.False(steps.StepReplicate(3, 1))
  End Sub

  <Fact>
  Public Sub ManipulatedKeepsVarPathOrderAndRefusesADuplicate()
    Dim variables As New Manipulated
    variables.Add("b.Flow", 1, "", "=")
    variables.Add("C.Level", 2, "", "=")
    variables.Add("A.Temp", 3, "", "=")
    Assert.Equal({"A.Temp", "b.Flow", "C.Level"}, From v As ManipVar In variables Select v.VarPath)
    Assert.Throws(Of ArgumentException)(Sub() variables.Add("B.FLOW", 4, "", "="))
    Assert.True(variables.Exists("B.*"))
    Assert.False(variables.Exists("D*"))

    variables.Remove("b.Flow")
    Assert.Equal(3.0, variables(1).Value)
    Assert.Equal(2.0, variables("C.Level").Value)
    variables.ClearAll()
    Assert.Equal(0, variables.Count)
  End Sub

  <Fact>
  Public Sub RampsFollowTheRampTypes()
    Dim stepItem As New StepInfo
    Assert.Equal(0, stepItem.LongestRamp())
    Assert.False(New StepInfo().Ramps())
    Assert.Equal(0.0, New StepInfo().GtRampTime())

    Dim rampTimes As Double() = {10, 4, 7}
    For i As Integer = 0 To 2
      With stepItem.Manipulated.Add("Var" & i, 0, "", "=").RampControls
        .RampType = i
        .RampTime.Value = rampTimes(i)
      End With
    Next
    Assert.True(stepItem.Ramps())
    Assert.Equal(7.0, stepItem.GtRampTime())
    Assert.Equal(1, stepItem.LongestRamp())
  End Sub

  <Fact>
  Public Sub InteractionsKeepBlockPathOrderAndAnswerTheirChecks()
    Dim links As New Interactions
    links.Add("Valve", 2)
    links.Add("pump", -1)
    links.Add("Heater")
    Assert.Equal({"Heater", "pump", "Valve"}, From i As Interaction_Renamed In links Select i.BlockPath)
    Assert.True(links.Present())
    Assert.True(links.PresentP(2))
    Assert.False(links.PresentP(1))
    Assert.True(links.PresentD(1))
    Assert.False(links.PresentD(2))
    Assert.True(links.Exists("P*"))
    Assert.False(links.Exists("Mixer"))

    Dim none As New Interactions
    none.Add("Heater")
    Assert.False(none.Present())
    Assert.False(none.PresentD(0))
  End Sub
End Class
