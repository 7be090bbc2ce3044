' Pairs a GUID with an optional tag object and keeps the pairs in a typed collection that can be
' compared as a set of IDs.
Option Strict Off
Imports System
Imports System.Xml.Serialization

Namespace Data
Public Class GuidEx
	Public ID As Guid
	Public Tag As Object

	Public Sub New(ByVal ID As Guid)
		Me.ID = ID
		Tag = Nothing
	End Sub

	Public Sub New(ByVal ID As Guid, ByVal Tag As Object)
		Me.ID = ID
		Me.Tag = Tag
	End Sub
End Class

Public Class GuidExs
	Inherits System.Collections.CollectionBase

	Default Public Property Item(ByVal index As Integer) As GuidEx
		Get
			Item = CType(List(index), GuidEx)
		End Get
		Set(ByVal Value As GuidEx)
			List(index) = Value
		End Set
	End Property

	Public Function Add(ByVal value As GuidEx) As Integer
		Add = List.Add(value)
	End Function

	Public Function Add(ByVal value As Guid) As Integer
		Add = List.Add(New GuidEx(value))
	End Function

	Public Function IndexOf(ByVal value As GuidEx) As Integer
		IndexOf = List.IndexOf(value)
	End Function

	Public Sub Insert(ByVal index As Integer, ByVal value As GuidEx)
		List.Insert(index, value)
	End Sub

	Public Sub Remove(ByVal value As GuidEx)
		List.Remove(value)
	End Sub

	''' <summary>
	''' Returns the first entry with that ID, or Nothing if none matches.
	''' </summary>
	Public Function FindByID(ByVal ID As Guid) As GuidEx
		Dim GuidEx As GuidEx
		For Each GuidEx In Me
			If GuidEx.ID = ID Then Return GuidEx
		Next
		Return Nothing
	End Function

	''' <summary>
	''' Compares IDs only, ignoring order and tags. {A,B} equals {B,A}, and {A,A} differs from {A,B}
	''' because B is missing from the first. Yet {A,A,B} equals {A,B,B}, since the counts match and
	''' each ID appears on both sides.
	''' </summary>
	Public Shared Operator =(ByVal Value1 As GuidExs, ByVal Value2 As GuidExs) As Boolean
		If Value1.Count <> Value2.Count Then Return False
		For Each Value As GuidEx In Value1
			If Value2.FindByID(Value.ID) Is Nothing Then Return False
		Next
		For Each Value As GuidEx In Value2
			If Value1.FindByID(Value.ID) Is Nothing Then Return False
		Next
		Return True
	End Operator

	Public Shared Operator <>(ByVal Value1 As GuidExs, ByVal Value2 As GuidExs) As Boolean
		Return Not (Value1 = Value2)
	End Operator
End Class
End Namespace
