' Keeps Interaction_Renamed records in a Collection keyed by block path and sorted by path on
' insert, then answers queries about their step numbers. Add finds each record's position with a
' linear scan. The Present functions scan for a step that meets a condition, and Exists matches
' stored paths against a Like pattern. Text comparison makes both the sort order and the pattern
' matching case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class Interactions
	Implements System.Collections.IEnumerable
	
	Private mCol As Collection
	
	''' <summary>
	''' True when any record has a nonzero step; an empty collection gives False.
	''' </summary>
	Function Present() As Boolean
		Dim Inter As Interaction_Renamed
    Dim Result As Boolean = False
		
		For Each Inter In mCol
			If Inter.InteractingStep <> 0 Then
        Result = True
        Exit For
      End If
		Next 
		
		Present = Result
	End Function
	
	Function PresentP(StepIndex As Integer) As Boolean
		Dim Inter As Interaction_Renamed
    Dim Result As Boolean = False
		
		For Each Inter In mCol
			' Compares absolute values, so a step of -2 with StepIndex 3 counts, while zero steps
			' never count.
			If System.Math.Abs(Inter.InteractingStep) < StepIndex And System.Math.Abs(Inter.InteractingStep) <> 0 Then
        Result = True
        Exit For
      End If
		Next 
		
		PresentP = Result
	End Function
	
	''' <summary>
	''' True when any record's absolute step exceeds StepIndex, for example a step of -5 with
	''' StepIndex 3.
	''' </summary>
	Function PresentD(StepIndex As Integer) As Boolean
		Dim Inter As Interaction_Renamed
    Dim Result As Boolean = False
		
		For Each Inter In mCol
			If System.Math.Abs(Inter.InteractingStep) > StepIndex Then
        Result = True
        Exit For
      End If
		Next 
		
		PresentD = Result
	End Function
	
	Function Exists(BlockPath As String) As Boolean
		Dim Inter As Interaction_Renamed
    Dim Result As Boolean = False
		
		For Each Inter In mCol
			' The argument is the pattern, so wildcards in BlockPath match against the stored
			' paths.
			If Inter.BlockPath Like BlockPath Then
				Result = True
				Exit For
			End If
		Next 
		
		Exists = Result
	End Function
	
	Function ClearAll() As Boolean
		Do While mCol.Count > 0
			Call mCol.Remove(1)
		Loop 
	End Function
	
	Function Add(BlockPath As String, Optional IntStep As Integer = 0) As Interaction_Renamed
    Dim NewMember As Interaction_Renamed = New Interaction_Renamed
    Dim Inter As Interaction_Renamed
    Dim Index As Integer = 0
    Dim Location As Integer

		NewMember.BlockPath = BlockPath
		NewMember.InteractingStep = IntStep
		If mCol.Count > 0 Then
			Location = 0
			For Each Inter In mCol
				Location = Location + 1
        ' Location is the 1-based position of the first member that sorts after the new path.
        ' Adding B to A, C gives Index 2, so B goes before C. A path that sorts last leaves Index
        ' at 0 and is appended.
        If BlockPath < Inter.BlockPath Then
          Index = Location
          Exit For
        End If
			Next 

    End If
		
		If Index = 0 Then
			' The path is also the key, so adding a path already present makes Collection.Add
			' fail.
			Call mCol.Add(NewMember, BlockPath)
		Else
			Call mCol.Add(NewMember, BlockPath, Index)
		End If
		
		Add = NewMember 'return the object created
		NewMember = Nothing
	End Function
	
	Default Public ReadOnly Property Item(vntIndexKey As Object) As Interaction_Renamed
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
