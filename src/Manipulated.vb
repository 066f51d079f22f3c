' Keeps ManipVar records in a Collection keyed by variable path and inserts each one in path
' order. Exists matches stored paths against a Like pattern, and text comparison makes both
' ordering and matching case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class Manipulated
	Implements System.Collections.IEnumerable
	
	Private mCol As Collection
	
	Function ClearAll() As Boolean
		Do While mCol.Count > 0
			Call mCol.Remove(1)
		Loop 
	End Function
	
	Function Exists(VarPath As String) As Boolean
		Dim ManipV As ManipVar
    Dim Result As Boolean = False
		
		For Each ManipV In mCol
			If ManipV.VarPath Like VarPath Then
				Result = True
				Exit For
			End If
		Next 
		
		Exists = Result
	End Function
	
	''' <summary>
	''' Only Spec, Value, Units and VarPath are set here; BaseUOM stays "[Undefined]" and the offset
	''' and multiplier stay zero.
	''' </summary>
	Function Add(VarPath As String, Value As Double, Units As String, Spec As String) As ManipVar
    Dim NewMember As ManipVar = New ManipVar
    Dim ManipV As ManipVar
    Dim Index As Integer

		NewMember.Spec = Spec
		NewMember.Value = Value
		NewMember.Units = Units
		NewMember.VarPath = VarPath
    If mCol.Count > 0 Then
      Dim Location As Integer = 0
      For Each ManipV In mCol
        Location = Location + 1
        ' Inserts before the first member that sorts after VarPath, at that member's 1-based
        ' position; an Index left at 0 means append.
        If VarPath < ManipV.VarPath Then
          Index = Location
          Exit For
        End If
			Next 
		End If
		
		If Index = 0 Then
      ' VarPath is the key, so a duplicate path makes Collection.Add fail, and Item or Remove
      ' accept either that path or a 1-based position.
      Call mCol.Add(NewMember, VarPath)
		Else
			Call mCol.Add(NewMember, VarPath, Index)
		End If
		
		Add = NewMember  'return the object created
		NewMember = Nothing
	End Function
	
	Default Public ReadOnly Property Item(vntIndexKey As Object) As ManipVar
		Get
			Item = mCol.Item(vntIndexKey)
		End Get
	End Property
	
	Public ReadOnly Property Count() As Integer
		Get
			Count = mCol.Count
		End Get
	End Property
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		GetEnumerator = mCol.GetEnumerator
	End Function
	
	Public Sub Remove(vntIndexKey As Object)
		Call mCol.Remove(vntIndexKey)
	End Sub
	
  Private Sub Class_Initialize_Renamed()
    mCol = New Collection
  End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub
  Private Sub Class_Terminate_Renamed()
    mCol = Nothing
  End Sub
  Protected Overrides Sub Finalize()
    Class_Terminate_Renamed()
    MyBase.Finalize()
  End Sub
End Class
