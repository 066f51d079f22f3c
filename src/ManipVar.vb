''' <summary>
''' One manipulated variable, holding its path, value, spec and units along with its ramp and
''' dependency settings and the conversion to the base unit.
''' </summary>
Friend Class ManipVar
  Private mvarVarPath As String   'full VarPath of variable
  Private mvarValue As Double     'user-input value of variable
  Private mvarSpec As String      'can be "=", ">", or "<" to indicate if value is meant overall or before/after
  Private mvarUnits As String     'units associated with the value (this is big mass of complexity)
  Private mvarRampControls As RampControls
  Private mvarChangeDepends As ChangeDepends

  ''' <summary>
  ''' Reads "[Undefined]" until assigned, while the offset and multiplier start at 0.
  ''' </summary>
  Private mvarBaseUOM As String   'the internal processing unit of measure
  Private mvarUOMOffset As Double 'the offset for converting to processing units
  Private mvarUOMMult As Double   'the multiplier for converting to processing units

  Property BaseUOM() As String
    Get
      BaseUOM = mvarBaseUOM
    End Get
    Set(Value As String)
      mvarBaseUOM = Value            'store the new base UOM value
    End Set
  End Property

  Property UOMOffset() As Double
    Get
      UOMOffset = mvarUOMOffset   'get the stored value
    End Get
    Set(Value As Double)
      mvarUOMOffset = Value          'store the new offset
    End Set
  End Property

  Property UOMMult() As Double
    Get
      UOMMult = mvarUOMMult  'retrieve the stored value
    End Get
    Set(Value As Double)
      mvarUOMMult = Value           'store the new UOM multiplier
    End Set
  End Property

  Property ChangeDepends() As ChangeDepends
    Get
      ChangeDepends = mvarChangeDepends
    End Get
    Set(Value As ChangeDepends)
      mvarChangeDepends = Value
    End Set
  End Property

  Property RampControls() As RampControls
    Get
      RampControls = mvarRampControls
    End Get

    Set(Value As RampControls)
      mvarRampControls = Value
    End Set
  End Property
	
  Property VarPath() As String
    Get
      VarPath = mvarVarPath
    End Get
    Set(Value As String)
      mvarVarPath = Value
    End Set
  End Property
	
  Property Units() As String
    Get
      Units = mvarUnits
    End Get
    Set(Value As String)
      mvarUnits = Value
    End Set
  End Property
	
  Property Value() As Double
    Get
      Value = mvarValue
    End Get
    Set(Value As Double)
      mvarValue = Value
    End Set
  End Property
	
  Property Spec() As String
    Get
      Spec = mvarSpec
    End Get
    Set(Value As String)
      mvarSpec = Value
    End Set
  End Property
	
  ''' <summary>
  ''' Each instance creates its own RampControls and ChangeDepends; assigning either property
  ''' replaces that instance.
  ''' </summary>
  Private Sub Class_Initialize_Renamed()
    mvarRampControls = New RampControls
    mvarChangeDepends = New ChangeDepends
    mvarBaseUOM = "[Undefined]"
  End Sub
  Public Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub

  ''' <summary>
  ''' The finalizer drops the references to the owned RampControls and ChangeDepends.
  ''' </summary>
  Private Sub Class_Terminate_Renamed()
    mvarChangeDepends = Nothing
    mvarRampControls = Nothing
  End Sub
  Protected Overrides Sub Finalize()
    Class_Terminate_Renamed()
    MyBase.Finalize()
  End Sub

End Class
