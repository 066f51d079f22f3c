''' <summary>
''' Holds one interaction record: a block path string and a signed step number that starts at zero;
''' Interactions stores these in path order and tests the absolute values of the steps.
''' </summary>
Friend Class Interaction_Renamed
  Private mvarBlockPath As String
	Private mvarInteractingStep As Integer

  Property InteractingStep() As Integer
		Get
			InteractingStep = mvarInteractingStep
		End Get
		Set(Value As Integer)
			mvarInteractingStep = Value
		End Set
	End Property
	
	Property BlockPath() As String
		Get
			BlockPath = mvarBlockPath
		End Get
		Set(Value As String)
			mvarBlockPath = Value
		End Set
	End Property
	
	Private Sub Class_Initialize_Renamed()
		mvarInteractingStep = 0
	End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub
End Class
