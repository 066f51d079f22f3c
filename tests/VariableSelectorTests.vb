Public Class VariableSelectorTests

  ' Sorted by the list: Flow.In, level, pressure.Reactor, Tank, Temp1
  Private Shared Function ShownSelector() As frmList
    Dim selector As New frmList
    selector.lstMain.Items.AddRange({"Temp1", "pressure.Reactor", "level", "Tank", "Flow.In"})
    selector.Show()
    Return selector
  End Function

  ''' <summary>Sends a key to a control's own key handlers, as typing it would.</summary>
  Private Shared Sub Press(target As Control, handler As String, args As EventArgs)
    GetType(Control).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {args})
  End Sub

  <Fact>
  Public Sub SelectJoinsTheSelectedPathsAndNeedsASelection()
    Using selector As frmList = ShownSelector()
      selector._cmdMain_0.Enabled = True
      selector._cmdMain_0.PerformClick()
      Assert.False(selector.SelectionMade)
      Assert.True(selector.Visible)

      selector.lstMain.SetSelected(1, True)
      selector.lstMain.SetSelected(3, True)
      selector._cmdMain_0.PerformClick()
      Assert.True(selector.SelectionMade)
      Assert.Equal("level|Tank", selector.SelectedVariables)
      Assert.False(selector.Visible)
    End Using
  End Sub

  <Fact>
  Public Sub CancelAndEscReturnNothing()
    Using selector As frmList = ShownSelector()
      selector.lstMain.SetSelected(0, True)
      selector._cmdMain_1.PerformClick()
      Assert.False(selector.SelectionMade)
      Assert.Equal("", selector.SelectedVariables)
      Assert.False(selector.Visible)
    End Using
    Using selector As frmList = ShownSelector()
      selector.lstMain.SetSelected(0, True)
      Press(selector.lstMain, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
      Assert.Equal("", selector.SelectedVariables)
      Assert.False(selector.Visible)
    End Using
  End Sub

  <Fact>
  Public Sub KeysSelectAllTrimAndSelect()
    Using selector As frmList = ShownSelector()
      selector.txtMain.Text = "te"
      Assert.Equal("Temp1", selector.txtMain.Text)
      ' Backspace keeps "T", which completes to the first item that begins with it.
      Press(selector.txtMain, "OnKeyPress", New KeyPressEventArgs(ChrW(8)))
      Assert.Equal("Tank", selector.txtMain.Text)
      ' With no match, Backspace drops only the last character.
      selector.txtMain.Text = "xyz"
      selector.txtMain.SelectionStart = 3
      Press(selector.txtMain, "OnKeyPress", New KeyPressEventArgs(ChrW(8)))
      Assert.Equal("xy", selector.txtMain.Text)

      Press(selector.lstMain, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.A))
      Assert.Equal(5, selector.lstMain.SelectedItems.Count)
      Press(selector.txtMain, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
      Assert.True(selector.SelectionMade)
      Assert.Equal("Flow.In|level|pressure.Reactor|Tank|Temp1", selector.SelectedVariables)
    End Using
  End Sub

  <Fact>
  Public Sub QuickFindCompletesToTheFirstMatchIgnoringCase()
    Using selector As frmList = ShownSelector()
      selector.txtMain.Text = "PRE"
      Assert.Equal("pressure.Reactor", selector.txtMain.Text)
      Assert.Equal(3, selector.txtMain.SelectionStart)
      Assert.Equal(2, selector.lstMain.SelectedIndex)
      Assert.True(selector._cmdMain_0.Enabled)

      selector.txtMain.Text = "x"
      Assert.Equal(-1, selector.lstMain.SelectedIndex)
      Assert.False(selector._cmdMain_0.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub WildcardFiltersTheListAndAnEmptyBoxRestoresIt()
    Using selector As frmList = ShownSelector()
      selector.txtMain.Text = "t~"
      Assert.Equal({"Tank", "Temp1"}, selector.lstMain.Items.Cast(Of String)())

      selector.txtMain.Text = "t"
      selector.txtMain.Text = ""
      Assert.Equal(5, selector.lstMain.Items.Count)
      Assert.Equal(-1, selector.lstMain.SelectedIndex)
      Assert.False(selector._cmdMain_0.Enabled)
    End Using
  End Sub
End Class
