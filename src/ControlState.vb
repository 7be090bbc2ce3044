' Holds a splitter's current distance, its normal distance and a minimised flag as a value type,
' with a TypeConverter attribute linking it to ControlStateConverter, and a ToString that prints
' all three fields.
Imports System
Imports System.ComponentModel

<TypeConverter(GetType(ControlStateConverter))> _
Public Structure ControlState
	Public SplitterDistance As Integer		' Current setting
	Public SplitterDistanceNormal As Integer		' When maximised, it is the setting for the visible one
	Public SplitterMinimised As Boolean

	''' <summary>
	''' The arguments are assigned in a different order from their declaration, but each one goes to
	''' the field with the same name.
	''' </summary>
	Public Sub New(ByVal SplitterDistance As Integer, ByVal SplitterDistanceNormal As Integer, ByVal SplitterMinimised As Boolean)
		Me.SplitterDistance = SplitterDistance
		Me.SplitterMinimised = SplitterMinimised
		Me.SplitterDistanceNormal = SplitterDistanceNormal
	End Sub

	Public Overrides Function ToString() As String
		Return "Distance: " & SplitterDistance.ToString() & " Normal Distance: " & SplitterDistanceNormal.ToString() & " State: " & SplitterMinimised.ToString()
	End Function

End Structure
