Option Strict Off
Option Explicit On
Friend Class CycleInfo
	
	Private mvarDescription As String
	Private mvarSteps As Steps
	Private mvarCycleControls As CycleControls
	Private mvarTaskControls As TaskControls
	
	
    ''' <summary>
    ''' Both flags start False and nothing in this class changes them afterwards.
    ''' </summary>
    Public bDirty As Boolean
    Public bErrors As Boolean
	
	
	Public Property TaskControls() As TaskControls
		Get
			TaskControls = mvarTaskControls
		End Get
		Set(value As TaskControls)
			mvarTaskControls = value
		End Set
	End Property
	
	
	Public Property CycleControls() As CycleControls
		Get
			CycleControls = mvarCycleControls
		End Get
		Set(value As CycleControls)
			mvarCycleControls = value
		End Set
	End Property
	
	
	Public Property Description() As String
		Get
			Description = mvarDescription
		End Get
		Set(value As String)
			mvarDescription = value
		End Set
	End Property
	
	
	Public Property Steps() As Steps
		Get
			' Steps is created on first read, so this getter never returns Nothing, even after
			' Nothing has been assigned.
			If mvarSteps Is Nothing Then
				mvarSteps = New Steps
			End If
			Steps = mvarSteps
		End Get
		Set(value As Steps)
			mvarSteps = value
		End Set
	End Property
	
	
	''' <summary>
	''' Both control sets start as new instances, while Steps stays unset until first read.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		mvarCycleControls = New CycleControls
		mvarTaskControls = New TaskControls
		mvarDescription = "Undefined Cycle Description"
		bDirty = False
        bErrors = False
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	
	
	Private Sub Class_Terminate_Renamed()
		mvarTaskControls = Nothing
		mvarCycleControls = Nothing
		mvarSteps = Nothing
	End Sub
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub
End Class
