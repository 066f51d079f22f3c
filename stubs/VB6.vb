' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which can't be
' had here: only the members that CycOrg calls, doing the real work.

Namespace Microsoft.VisualBasic.Compatibility.VB6

  ''' <summary>
  ''' A control array of buttons: each button given to SetIndex gets its index, and a click on any
  ''' of them raises Click with that button as sender.
  ''' </summary>
  Public Class ButtonArray
    Inherits Component
    Implements ISupportInitialize

    Private ReadOnly indices As New Dictionary(Of Button, Short)

    Public Event Click As EventHandler

    Public Sub New(container As IContainer)
      container.Add(Me)
    End Sub

    Public Sub SetIndex(button As Button, index As Short)
      indices(button) = index
      AddHandler button.Click, AddressOf ButtonClick
    End Sub

    Public Function GetIndex(sender As Object) As Short
      Return indices(CType(sender, Button))
    End Function

    Default Public ReadOnly Property Item(index As Short) As Button
      Get
        Return indices.First(Function(pair) pair.Value = index).Key
      End Get
    End Property

    Private Sub ButtonClick(sender As Object, e As EventArgs)
      RaiseEvent Click(sender, e)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
  End Class

  Public Module Support
    ''' <summary>The display text of the list box item at index.</summary>
    Public Function GetItemString(list As ListBox, index As Integer) As String
      Return list.GetItemText(list.Items(index))
    End Function
  End Module

End Namespace
