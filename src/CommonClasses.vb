' Classes here hold the settings for a sequence of steps. Steps keeps an ordered, one-based
' Collection of StepInfo objects and can copy one step's settings onto another. Each StepInfo
' combines a description, a reference step number, end conditions (StepControls), per-step actions
' (Others), and lists of manipulated variables and interactions that are created on first read.
' VarInfo carries a value with its path, units and unit conversion fields, and is reused for ramp
' time, step time, monitored variable and dependency variable. Each constructor calls its
' Class_Initialize_Renamed routine to set the defaults.
Option Strict Off
Option Explicit On

''' <summary>
''' Holds an enable flag and the VarInfo of the variable a change depends on.
''' </summary>
Friend Class ChangeDepends
	Inherits Object
	Private mvarEnabled As Boolean
	Public Property Enabled() As Boolean
		Get
			Enabled = mvarEnabled
		End Get
		Set(ByVal value As Boolean)
			mvarEnabled = value
		End Set
	End Property
	Private mvarDependVar As VarInfo
	Public Property DependVar() As VarInfo
		Get
			DependVar = mvarDependVar
		End Get
		Set(ByVal value As VarInfo)
			mvarDependVar = value
		End Set
	End Property
	''' <summary>
	''' DependVar is created here, so callers such as StepReplicate can set DependVar.VarPath
	''' directly without checking for Nothing.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		mvarDependVar = New VarInfo
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
End Class
Friend Class CycleControls
	Inherits Object
End Class
''' <summary>
''' Per-step actions: a snapshot flag and an optional script.
''' </summary>
Friend Class Others
	Inherits Object
	Private mvarTakeSnapshot As Boolean
	Public Property TakeSnapshot() As Boolean
		Get
			TakeSnapshot = mvarTakeSnapshot
		End Get
		Set(ByVal value As Boolean)
			mvarTakeSnapshot = value
		End Set
	End Property
	Private mvarExecuteScript As Boolean
	Public Property ExecuteScript() As Boolean
		Get
			ExecuteScript = mvarExecuteScript
		End Get
		Set(ByVal value As Boolean)
			mvarExecuteScript = value
		End Set
	End Property
	Private mvarScriptName As String
	Public Property ScriptName() As String
		Get
			ScriptName = mvarScriptName
		End Get
		Set(ByVal value As String)
			mvarScriptName = value
		End Set
	End Property
	''' <summary>
	''' "[Undefined]" is the placeholder script name; StepReplicate writes the same three defaults
	''' when it resets a target step.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		mvarExecuteScript = False
		mvarScriptName = "[Undefined]"
		mvarTakeSnapshot = False
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
End Class
''' <summary>
''' For StepInfo.Ramps and GtRampTime, RampType 0 means no ramp and any nonzero value counts as a
''' ramp.
''' </summary>
Friend Class RampControls
	Inherits Object
	Private mvarRampType As Integer
	Public Property RampType() As Integer
		Get
			RampType = mvarRampType
		End Get
		Set(ByVal value As Integer)
			mvarRampType = value
		End Set
	End Property
	Private mvarTargetValue As Double
	Public Property TargetValue() As Double
		Get
			TargetValue = mvarTargetValue
		End Get
		Set(ByVal value As Double)
			mvarTargetValue = value
		End Set
	End Property
	Private mvarRampTime As VarInfo
	Public Property RampTime() As VarInfo
		Get
			RampTime = mvarRampTime
		End Get
		Set(ByVal value As VarInfo)
			mvarRampTime = value
		End Set
	End Property
	''' <summary>
	''' RampTime must be created before its Value and Units are set, or those two assignments would
	''' fail on Nothing.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		mvarRampTime = New VarInfo
		mvarRampType = 0
		mvarRampTime.Value = 0
		mvarRampTime.Units = "s"
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	Private Sub Class_Terminate_Renamed()
		mvarRampTime = Nothing
	End Sub
End Class
''' <summary>
''' End conditions for a step: a monitored variable with a comparator and compared value, an
''' expression, a dependent step number and a step time.
''' </summary>
Friend Class StepControls
	Inherits Object
	Private mvarMonitoredVar As VarInfo
	Public Property MonitoredVar() As VarInfo
		Get
			MonitoredVar = mvarMonitoredVar
		End Get
		Set(ByVal value As VarInfo)
			mvarMonitoredVar = value
		End Set
	End Property
	Private mvarStepTime As VarInfo
	Public Property StepTime() As VarInfo
		Get
			StepTime = mvarStepTime
		End Get
		Set(ByVal value As VarInfo)
			mvarStepTime = value
		End Set
	End Property
	Private mvarStepTimeNodes As Integer
	Public Property StepTimeNodes() As Integer
		Get
			StepTimeNodes = mvarStepTimeNodes
		End Get
		Set(ByVal value As Integer)
			mvarStepTimeNodes = value
		End Set
	End Property
	Private mvarControlled As Integer
	Public Property Controlled() As Integer
		Get
			Controlled = mvarControlled
		End Get
		Set(ByVal value As Integer)
			mvarControlled = value
		End Set
	End Property
	Private mvarComparator As String
	Public Property Comparator() As String
		Get
			Comparator = mvarComparator
		End Get
		Set(ByVal value As String)
			mvarComparator = value
		End Set
	End Property
	Private mvarComparedVar As String
	Public Property ComparedVar() As String
		Get
			ComparedVar = mvarComparedVar
		End Get
		Set(ByVal value As String)
			mvarComparedVar = value
		End Set
	End Property
	Private mvarExpression As String
	Public Property Expression() As String
		Get
			Expression = mvarExpression
		End Get
		Set(ByVal value As String)
			mvarExpression = value
		End Set
	End Property
	Private mvarDependentStep As Integer
	Public Property DependentStep() As Integer
		Get
			DependentStep = mvarDependentStep
		End Get
		Set(ByVal value As Integer)
			mvarDependentStep = value
		End Set
	End Property
	
	''' <summary>
	''' Defaults are a 1 s step time, 5 time nodes, comparator "&gt;=" and "[Undefined]"
	''' placeholders; both VarInfo objects are created before their fields are set.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		mvarMonitoredVar = New VarInfo
		mvarStepTime = New VarInfo
		mvarStepTimeNodes = 5
		mvarControlled = 0
		mvarComparator = ">="
		mvarExpression = "[Undefined]"
		mvarMonitoredVar.VarPath = "[Undefined]"
		mvarComparedVar = "[Undefined]"
		mvarStepTime.Value = 1
		mvarStepTime.Units = "s"
		mvarDependentStep = 0
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	Private Sub Class_Terminate_Renamed()
		mvarMonitoredVar = Nothing
		mvarStepTime = Nothing
	End Sub
End Class
Friend Class StepInfo
	Inherits Object
	Private mvarDescription As String
	Public Property Description() As String
		Get
			Description = mvarDescription
		End Get
		Set(ByVal value As String)
			mvarDescription = value
		End Set
	End Property
	Private mvarRefStep As Integer
	Public Property RefStep() As Integer
		Get
			RefStep = mvarRefStep
		End Get
		Set(ByVal value As Integer)
			mvarRefStep = value
		End Set
	End Property
	''' <summary>
	''' Stays Nothing until the Manipulated property getter is first read.
	''' </summary>
	Private mvarManipulated As Manipulated
	''' <summary>
	''' Returns the 1-based index of the manipulated variable with the largest ramp time, or 0 if
	''' the list is empty or no ramp time is above 0. Because the comparison is strict, ties keep
	''' the earlier index: ramp times 5, 8, 8 give 2. RampType is not checked here, unlike
	''' GtRampTime.
	''' </summary>
	Public Function LongestRamp() As Integer
		Dim lLoop As Integer
		Dim tempRamp As Double
		Dim tempIndex As Integer
		tempRamp = 0
		tempIndex = 0
		' Reading through the property creates the list when needed, so an empty step gives 0
		' instead of failing.
		With Manipulated
			For lLoop = 1 To .Count
				If .Item(lLoop).RampControls.RampTime.Value > tempRamp Then
					tempRamp = .Item(lLoop).RampControls.RampTime.Value
					tempIndex = lLoop
				End If
			Next lLoop
		End With 
		LongestRamp = tempIndex
	End Function
	
	''' <summary>
	''' The getter creates the list on demand, so it only returns Nothing if the setter was given
	''' Nothing.
	''' </summary>
	Public Property Manipulated() As Manipulated
		Get
			If mvarManipulated Is Nothing Then
				mvarManipulated = New Manipulated
			End If
			Manipulated = mvarManipulated
		End Get
		Set(ByVal value As Manipulated)
			mvarManipulated = value
		End Set
	End Property
	Private mvarInteractions As Interactions
	Public Property Interactions() As Interactions
		Get
			If mvarInteractions Is Nothing Then
				mvarInteractions = New Interactions
			End If
			Interactions = mvarInteractions
		End Get
		Set(ByVal value As Interactions)
			mvarInteractions = value
		End Set
	End Property
	
	
	
	''' <summary>
	''' StepControls and Others are created in the constructor, unlike Manipulated and Interactions,
	''' which are created lazily.
	''' </summary>
	Private mvarStepControls As StepControls
	Public Property StepControls() As StepControls
		Get
			StepControls = mvarStepControls
		End Get
		Set(ByVal value As StepControls)
			mvarStepControls = value
		End Set
	End Property
	Private mvarOthers As Others
	Public Property Others() As Others
		Get
			Others = mvarOthers
		End Get
		Set(ByVal value As Others)
			mvarOthers = value
		End Set
	End Property
	
	''' <summary>
	''' Returns the largest ramp time among variables whose RampType is nonzero, and 0 when there
	''' are none. Example: types 0, 1, 2 with times 10, 4, 6 give 6, because the first variable is
	''' skipped.
	''' </summary>
	Public Function GtRampTime() As Double
		Dim tempManipVar As ManipVar
		GtRampTime = 0
		' Ramps reads through the Manipulated property and so creates the list. That is what makes
		' the loop below, which reads the field directly, safe from a Nothing collection.
		If Not Ramps() Then Exit Function
		For Each tempManipVar In mvarManipulated
			With tempManipVar
				If .RampControls.RampType <> 0 Then
					If .RampControls.RampTime.Value > GtRampTime Then GtRampTime = .RampControls.RampTime.Value
				End If
			End With 
		Next tempManipVar
	End Function
	''' <summary>
	''' Stops at the first variable with a nonzero RampType; an empty list gives False.
	''' </summary>
	Public Function Ramps() As Boolean
		Dim tempManipVar As ManipVar
		Ramps = False
		For Each tempManipVar In Manipulated
			With tempManipVar
				If .RampControls.RampType <> 0 Then
					Ramps = True
					Exit For
				End If
			End With 
		Next tempManipVar
	End Function
	''' <summary>
	''' Manipulated and Interactions are deliberately left unset here.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
		mvarDescription = "Undefined Step Description"
		mvarStepControls = New StepControls
		mvarOthers = New Others
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	Private Sub Class_Terminate_Renamed()
		mvarOthers = Nothing
		mvarStepControls = Nothing
		mvarManipulated = Nothing
		mvarInteractions = Nothing
	End Sub
End Class
''' <summary>
''' Wraps a VB Collection, so positions are 1-based and For Each returns the StepInfo objects in
''' collection order.
''' </summary>
Friend Class Steps
	Inherits Object
	Implements System.Collections.IEnumerable
	Private mCol As Collection
	
	''' <summary>
	''' Copies an existing source step onto an existing target step value by value rather than
	''' sharing objects, so later edits to one step do not affect the other. It returns True only
	''' when the indexes pass the check and no error was raised.
	''' </summary>
	Function StepReplicate(ByVal lSource As Integer, ByVal lTarget As Integer) As Boolean
		Dim tempManipVarS As ManipVar
		Dim tempManipVarT As ManipVar
		Dim tempInter As Interaction_Renamed
		' Errors are not passed to the caller. The remaining statements keep running, and an error
		' leaves Err.Number nonzero, so the result is False.
		On Error Resume Next
		Err.Clear()
		' Only upper bounds and distinct indexes are checked. With Count 2, a call with source 1
		' and target 3 copies nothing and returns False.
		If lSource <= mCol.Count And lTarget <= mCol.Count And lSource <> lTarget Then
			With mCol.Item(lSource)
				mCol.Item(lTarget).Description = .Description
				' The reference step is reset to 0 rather than copied.
				mCol.Item(lTarget).RefStep = 0
				With .StepControls
					mCol.Item(lTarget).StepControls.Comparator = .Comparator
					mCol.Item(lTarget).StepControls.MonitoredVar.VarPath = .MonitoredVar.VarPath
					mCol.Item(lTarget).StepControls.MonitoredVar.Value = .MonitoredVar.Value
					mCol.Item(lTarget).StepControls.MonitoredVar.Units = .MonitoredVar.Units
					mCol.Item(lTarget).StepControls.MonitoredVar.BaseUOM = .MonitoredVar.BaseUOM
					mCol.Item(lTarget).StepControls.MonitoredVar.UOMMult = .MonitoredVar.UOMMult
					mCol.Item(lTarget).StepControls.MonitoredVar.UOMOffset = .MonitoredVar.UOMOffset
					mCol.Item(lTarget).StepControls.ComparedVar = .ComparedVar
					mCol.Item(lTarget).StepControls.Expression = .Expression
					mCol.Item(lTarget).StepControls.DependentStep = .DependentStep
					mCol.Item(lTarget).StepControls.Controlled = .Controlled
					mCol.Item(lTarget).StepControls.StepTime.Value = .StepTime.Value
					mCol.Item(lTarget).StepControls.StepTime.Units = .StepTime.Units
					mCol.Item(lTarget).StepControls.StepTime.BaseUOM = .StepTime.BaseUOM
					mCol.Item(lTarget).StepControls.StepTime.UOMMult = .StepTime.UOMMult
					mCol.Item(lTarget).StepControls.StepTime.UOMOffset = .StepTime.UOMOffset
				End With 
				' Actions are reset to the defaults rather than copied from the source.
				mCol.Item(lTarget).Others.ExecuteScript = False
				mCol.Item(lTarget).Others.ScriptName = "[Undefined]"
				mCol.Item(lTarget).Others.TakeSnapshot = False
				
				' The target list is emptied first so the copy replaces the old entries; only each
				' BlockPath is carried over, always with 0 as the second argument.
				mCol.Item(lTarget).Interactions.ClearAll()
				For	Each tempInter in .Interactions
					mCol.Item(lTarget).Interactions.Add(tempInter.BlockPath, 0)
				Next tempInter
				
				' The list is rebuilt from scratch. Add sets path, value, units and spec, and the
				' unit fields, ramp settings and dependency (only Enabled and VarPath) are then
				' copied onto the returned ManipVar.
				mCol.Item(lTarget).Manipulated.ClearAll()
				For	Each tempManipVarS in .Manipulated
					tempManipVarT = mCol.Item(lTarget).Manipulated.Add(tempManipVarS.VarPath, tempManipVarS.Value, tempManipVarS.Units, tempManipVarS.Spec)
					tempManipVarT.BaseUOM = tempManipVarS.BaseUOM
					tempManipVarT.UOMMult = tempManipVarS.UOMMult
					tempManipVarT.UOMOffset = tempManipVarS.UOMOffset
					tempManipVarT.RampControls.RampType = tempManipVarS.RampControls.RampType
					tempManipVarT.RampControls.TargetValue = tempManipVarS.RampControls.TargetValue
					tempManipVarT.RampControls.RampTime.Value = tempManipVarS.RampControls.RampTime.Value
					tempManipVarT.RampControls.RampTime.Units = tempManipVarS.RampControls.RampTime.Units
					tempManipVarT.RampControls.RampTime.BaseUOM = tempManipVarS.RampControls.RampTime.BaseUOM
					tempManipVarT.RampControls.RampTime.UOMMult = tempManipVarS.RampControls.RampTime.UOMMult
					tempManipVarT.RampControls.RampTime.UOMOffset = tempManipVarS.RampControls.RampTime.UOMOffset
					tempManipVarT.ChangeDepends.Enabled = tempManipVarS.ChangeDepends.Enabled
					tempManipVarT.ChangeDepends.DependVar.VarPath = tempManipVarS.ChangeDepends.DependVar.VarPath
				Next tempManipVarS
			End With 
		End If 
		' Repeats the range test, so an out-of-range call reports False even though no error
		' occurred.
		StepReplicate = (Err.Number = 0 And lSource <= mCol.Count And lTarget <= mCol.Count And lSource <> lTarget)
	End Function
	
	''' <summary>
	''' Removes the first item repeatedly until the collection is empty; no return value is
	''' assigned.
	''' </summary>
	Function ClearAll() As Boolean
		Do While mCol.Count > 0
			mCol.Remove(1)
		Loop
	End Function
	
	''' <summary>
	''' A position of 0 or less appends. A position beyond Count inserts after the last item, which
	''' is also an append. Otherwise the new step goes in before that position and takes its index:
	''' with 3 steps, Add(2) puts the new step at 2 and the old step 2 moves to 3.
	''' </summary>
	Public Function Add(Optional ByVal lPosition As Integer = 0) As StepInfo
		Dim objNewMember As StepInfo
		objNewMember = New StepInfo
		If lPosition > 0 Then
			If lPosition > mCol.Count Then
				mCol.Add(objNewMember,  , , mCol.Count)
			Else
				mCol.Add(objNewMember,  , lPosition)
			End If
		Else
			mCol.Add(objNewMember)
		End If
		Add = objNewMember
		' Only clears the local variable; the caller already holds the reference through Add.
		objNewMember = Nothing
	End Function
	
	''' <summary>
	''' Accepts a 1-based index or a key; Add never stores keys, so indexes are what apply here.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As StepInfo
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
	
	''' <summary>
	''' Removing a step shifts every later step down by one index, which changes what numeric step
	''' references point to.
	''' </summary>
	Public Sub Remove(ByVal vntIndexKey As Object)
		mCol.Remove(vntIndexKey)
	End Sub
	Private Sub Class_Initialize_Renamed()
		mCol = New Collection
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
	Private Sub Class_Terminate_Renamed()
		mCol = Nothing
	End Sub
End Class
''' <summary>
''' Defaults are not activated, not generated, and the task name "Cycle".
''' </summary>
Friend Class TaskControls
	Inherits Object
	Private mvarActivated As Boolean
	Public Property Activated() As Boolean
		Get
			Activated = mvarActivated
		End Get
		Set(ByVal value As Boolean)
			mvarActivated = value
		End Set
	End Property
	Private mvarTaskName As String
	Public Property TaskName() As String
		Get
			TaskName = mvarTaskName
		End Get
		Set(ByVal value As String)
			mvarTaskName = value
		End Set
	End Property
	Private mvarGenerated As Boolean
	Public Property Generated() As Boolean
		Get
			Generated = mvarGenerated
		End Get
		Set(ByVal value As Boolean)
			mvarGenerated = value
		End Set
	End Property
	Private Sub Class_Initialize_Renamed()
		mvarActivated = False
		mvarGenerated = False
		mvarTaskName = "Cycle"
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
End Class
''' <summary>
''' A variable reference with value, path, units, base unit, multiplier and offset. Only BaseUOM
''' gets a default, "[Undefined]"; the numbers start at 0 and the other strings at Nothing.
''' </summary>
Friend Class VarInfo
	Inherits Object
	Private mvarBaseUOM As String
	Public Property BaseUOM() As String
		Get
			BaseUOM = mvarBaseUOM
		End Get
		Set(ByVal value As String)
			mvarBaseUOM = value
		End Set
	End Property
	Private mvarUOMOffset As Double
	Public Property UOMOffset() As Double
		Get
			UOMOffset = mvarUOMOffset
		End Get
		Set(ByVal value As Double)
			mvarUOMOffset = value
		End Set
	End Property
	Private mvarUOMMult As Double
	Public Property UOMMult() As Double
		Get
			UOMMult = mvarUOMMult
		End Get
		Set(ByVal value As Double)
			mvarUOMMult = value
		End Set
	End Property
	Private mvarVarPath As String
	Public Property VarPath() As String
		Get
			VarPath = mvarVarPath
		End Get
		Set(ByVal value As String)
			mvarVarPath = value
		End Set
	End Property
	Private mvarUnits As String
	Public Property Units() As String
		Get
			Units = mvarUnits
		End Get
		Set(ByVal value As String)
			mvarUnits = value
		End Set
	End Property
	Private mvarValue As Double
	Public Property Value() As Double
		Get
			Value = mvarValue
		End Get
		Set(ByVal value As Double)
			mvarValue = value
		End Set
	End Property
	
	Private mvarSpec As String
	Public Property Spec() As String
		Get
			Spec = mvarSpec
		End Get
		Set(ByVal value As String)
			mvarSpec = value
		End Set
	End Property
	
	Private Sub Class_Initialize_Renamed()
		mvarBaseUOM = "[Undefined]"
	End Sub
	Public Sub New()
		Class_Initialize_Renamed()
	End Sub
End Class
