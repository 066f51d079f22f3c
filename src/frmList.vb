' Pick-list dialog: the caller fills lstMain, the user narrows it by typing in txtMain, and OK
' puts the chosen items, joined by "|", in SelectedVariables and sets SelectionMade. Load
' snapshots the items into sList. The text handler rebuilds the list from that snapshot, either
' filtering by a wildcard pattern or jumping to the first item that starts with the typed text and
' completing it. Enter, Escape and double-click all go through cmdMain_Click, where index 0
' confirms and index 1 cancels.
Option Compare Text
Friend Class frmList
  Inherits System.Windows.Forms.Form
	
  Private sList() As String
  Public SelectionMade As Boolean
  Public SelectedVariables As String
  Private Sub cmdMain_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdMain.Click
    Dim Index As Short = cmdMain.GetIndex(eventSender)
    Dim i As Integer
		
    Select Case Index
      Case 0
        With lstMain
          ' With nothing selected, OK returns without closing the dialog.
          If .SelectedIndex >= 0 Then
            SelectedVariables = ""
            For i = 1 To .Items.Count
              If .GetSelected(i - 1) Then
                If SelectedVariables <> "" Then SelectedVariables = SelectedVariables & "|"
                SelectedVariables = SelectedVariables & Microsoft.VisualBasic.Compatibility.VB6.GetItemString(lstMain, i - 1)
              End If
            Next 
            SelectionMade = (SelectedVariables <> "")
          Else
            Exit Sub
          End If
        End With
      Case 1
        ' Cancel empties the result; SelectionMade keeps the False set in Load.
        SelectedVariables = ""
    End Select
    Me.Close()
  End Sub
	
  ''' <summary>
  ''' The caller fills lstMain before the form loads; with no items sList holds only the unused
  ''' slot 0.
  ''' </summary>
  Private Sub frmList_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
    Dim i As Integer
		
    SelectionMade = False
    With lstMain
      If .Items.Count > 0 Then
        ' UBound(sList) equals the item count, which txtMain_TextChanged compares against to tell
        ' whether the list is currently filtered.
        ReDim sList(.Items.Count)
        For i = 1 To .Items.Count
          sList(i) = Microsoft.VisualBasic.Compatibility.VB6.GetItemString(lstMain, i - 1)
        Next 
      Else
        ReDim sList(0)
      End If
    End With
  End Sub
	
  Private Sub frmList_Resize(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Resize
    'async failure to resize made the window non-modal, resize disabled
  End Sub
	
  Private Sub lstMain_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles lstMain.DoubleClick
    ' Double-click acts like pressing Enter, that is, OK.
    lstMain_KeyPress(lstMain, New System.Windows.Forms.KeyPressEventArgs(ControlChars.Cr))
  End Sub
	
  Private Sub lstMain_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstMain.KeyDown
    Dim KeyCode As Short = eventArgs.KeyCode
    ' Dividing KeyData by &H10000 leaves the modifier bits, where 2 is Ctrl. The comparison gives
    ' -1 or 0, so the test is nonzero only for Ctrl+A, which selects every item.
    Dim Shift As Short = eventArgs.KeyData \ &H10000
    Dim i As Integer

    If (Shift And 2 And KeyCode = System.Windows.Forms.Keys.A) Then
      For i = 0 To lstMain.Items.Count - 1
        lstMain.SetSelected(i, True)
      Next 
    End If
  End Sub
	
  Private Sub lstMain_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles lstMain.KeyPress
    Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
    Select Case KeyAscii
      ' Escape cancels and Enter confirms; these Keys values equal the character codes 27 and 13.
      Case System.Windows.Forms.Keys.Escape
        Call cmdMain_Click(cmdMain.Item(1), New System.EventArgs())
      Case System.Windows.Forms.Keys.Enter
        Call cmdMain_Click(cmdMain.Item(0), New System.EventArgs())
    End Select
    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then
      eventArgs.Handled = True
    End If
  End Sub
	
  Private Sub lstMain_MouseDown(eventSender As System.Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstMain.MouseDown
    ' Shows the full selected text as a tooltip only when it is wider than the list box.
    If (lstMain.SelectedItem IsNot Nothing) AndAlso (System.Windows.Forms.TextRenderer.MeasureText(lstMain.SelectedItem.ToString, lstMain.Font).Width > lstMain.Width) Then
      ToolTip1.SetToolTip(lstMain, CStr(lstMain.SelectedItem))
    Else
      ToolTip1.SetToolTip(lstMain, "")
    End If

    If Not cmdMain(0).Enabled And lstMain.SelectedIndex >= 0 Then
      cmdMain(0).Enabled = True
    End If
  End Sub
	
  Private Sub txtMain_TextChanged(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtMain.TextChanged
    Try
      Dim i As Integer
      Dim s As String

      With lstMain
        If .SelectedIndex >= 0 Then 'If matched, Deselect it
          Call .SetSelected(.SelectedIndex, False)
        End If

        s = txtMain.Text
        If Len(s) = 0 Then
          'Display all of the items in the list
          If .Items.Count <> UBound(sList) Then
            .Items.Clear()
            For i = 1 To UBound(sList)
              Call .Items.Add(sList(i))
            Next i
          End If

          txtMain.SelectionStart = 0
          txtMain.SelectionLength = Len(s)
          .SelectedIndex = -1
          If cmdMain(0).Enabled Then
            cmdMain(0).Enabled = False
          End If
        Else
          If ChromShared.General.HasWildcards(s) Then
            txtMain.SelectionStart = Len(s)
            txtMain.SelectionLength = 0

            ' After "~" becomes "*", the text is a case-insensitive Like pattern, and the list
            ' keeps only the matching snapshot items, with nothing selected.
            s = Replace(s, "~", "*")
            .Items.Clear()
            For i = 1 To UBound(sList)
              If sList(i) Like s Then .Items.Add(sList(i))
            Next i

            .SelectedIndex = -1
            If cmdMain(0).Enabled Then
              cmdMain(0).Enabled = False
            End If
          Else
            If .Items.Count <> UBound(sList) Then
              .Items.Clear()
              For i = 1 To UBound(sList)
                Call .Items.Add(sList(i))
              Next i
            End If
            'LB_FINDSTRING
            .SelectedIndex = ChromShared.General.SendMessage(.Handle.ToInt32, &H18F, -1, s)
            If .SelectedIndex >= 0 Then
              txtMain.Text = Microsoft.VisualBasic.Compatibility.VB6.GetItemString(lstMain, .SelectedIndex)

              ' Autocomplete: when s = "te" matches "temp", the text becomes "temp" with "mp"
              ' selected, so the next keystroke replaces the suggested tail.
              txtMain.SelectionStart = Len(s)
              txtMain.SelectionLength = Len(txtMain.Text) - Len(s)

              Call .SetSelected(.SelectedIndex, True)
              If Not cmdMain(0).Enabled Then
                cmdMain(0).Enabled = True
              End If
            Else
              If cmdMain(0).Enabled Then
                cmdMain(0).Enabled = False
              End If
            End If
          End If
        End If
      End With

    Catch excep As Exception
      ' Any error is reported through the shared DisplayError instead of being raised.
      Call ChromShared.General.DisplayError("txtMain_Change")
    End Try
  End Sub

  Private Sub txtMain_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMain.KeyPress
    Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

    Select Case KeyAscii
      Case System.Windows.Forms.Keys.Back
        With txtMain
          ' Backspace is handled by hand: with one character or less, or with the caret at the
          ' start, the text is cleared.
          If (Len(.Text) - 1 <= 0) Or (.SelectionStart <= 0) Then
            .Text = ""
          Else
            ' Otherwise it keeps only the text before the character left of the caret, which also
            ' drops an autocompleted tail; "temp" with the caret at 2 gives "t".
            .Text = Microsoft.VisualBasic.Left(.Text, .SelectionStart - 1)
            If .SelectionStart <= 0 Then
              .SelectionStart = Len(.Text)
            End If
          End If
          If ((.SelectionStart <= 0) Or .Text = "") And cmdMain(0).Enabled = True Then
            cmdMain(0).Enabled = False
          End If
          ' Zeroing KeyAscii sets Handled, so the default backspace does not remove a second
          ' character.
          KeyAscii = 0
        End With
      Case System.Windows.Forms.Keys.Escape, System.Windows.Forms.Keys.Enter
        ' Lets Escape and Enter typed in the text box cancel or confirm just as they do in the
        ' list.
        Call lstMain_KeyPress(lstMain, New System.Windows.Forms.KeyPressEventArgs(Chr(KeyAscii)))
        KeyAscii = 0
    End Select
    eventArgs.KeyChar = Chr(KeyAscii)
    If KeyAscii = 0 Then
      eventArgs.Handled = True
    End If
  End Sub
End Class
