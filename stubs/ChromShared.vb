' Stand-in for ChromShared, the maker's shared library, which can't be had here: only the members
' of ChromShared.General that CycOrg calls, doing the real work.

Namespace ChromShared

  Public Module General
    Private Const LB_FINDSTRING As Integer = &H18F

    ''' <summary>True when the text holds a wildcard: *, ? or ~ (which stands for *).</summary>
    Public Function HasWildcards(text As String) As Boolean
      Return text.IndexOfAny({"*"c, "?"c, "~"c}) >= 0
    End Function

    ''' <summary>
    ''' Answers LB_FINDSTRING for the list box whose handle it gets, as Windows does: the index of
    ''' the first item after wParam (-1 searches from the top, wrapping round) whose text begins with
    ''' lParam, ignoring case, else -1. Other messages answer 0.
    ''' </summary>
    Public Function SendMessage(hWnd As Integer, msg As Integer, wParam As Integer, lParam As String) As Integer
      If msg <> LB_FINDSTRING Then Return 0
      Dim list As ListBox = CType(Control.FromHandle(New IntPtr(hWnd)), ListBox)
      Dim count As Integer = list.Items.Count
      For offset As Integer = 1 To count
        Dim index As Integer = (wParam + offset) Mod count
        If list.GetItemText(list.Items(index)).StartsWith(lParam, StringComparison.OrdinalIgnoreCase) Then Return index
      Next
      Return -1
    End Function

    ''' <summary>Shows the current error's description and the procedure it was raised in.</summary>
    Public Sub DisplayError(procedureName As String)
      MessageBox.Show(Err.Description, "Error in " & procedureName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
  End Module

End Namespace
