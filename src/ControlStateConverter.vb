' Lets ControlState be written as, and read back from, text of three comma-separated parts:
' splitter distance, normal splitter distance and the minimised flag.
Imports System.ComponentModel
Imports System.Globalization

Public Class ControlStateConverter
  Inherits TypeConverter

  Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
    If sourceType Is GetType(String) Then
      Return True
    End If
    Return MyBase.CanConvertFrom(context, sourceType)
  End Function

  Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
    Dim Text As String

    ' Parts are taken by position; Integer.Parse and Boolean.Parse ignore the space ConvertTo
    ' writes after each comma, so "120, 200, False" reads back, while fewer than three parts or a
    ' non-numeric part throws.
    If TypeOf value Is String Then
      Text = CType(value, String)
      Dim Parts() As String
      Parts = Text.Split(","c)
      Dim State As New ControlState(Integer.Parse(Parts(0)), Integer.Parse(Parts(1)), Boolean.Parse(Parts(2)))
      Return State
    End If
    Return MyBase.ConvertFrom(context, culture, value)
  End Function

  Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
    Dim State As ControlState

    If destinationType Is GetType(String) Then
      ' The cast throws for any value that is not a ControlState.
      State = CType(value, ControlState)
      Return State.SplitterDistance.ToString & ", " & State.SplitterDistanceNormal.ToString & ", " & State.SplitterMinimised.ToString
    End If
    Return MyBase.ConvertTo(context, culture, value, destinationType)
  End Function

End Class
