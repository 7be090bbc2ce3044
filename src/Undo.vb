Namespace Undo

    ''' <summary>
    ''' Undo buffer of one study: item 0 is the base state, item i the state after step i, and
    ''' Position the item the study currently shows. BufferSize is the number of steps kept (-1 keeps all).
    ''' </summary>
    Public Class Undo
        Private ReadOnly _owner As Data.Hazop
        Private ReadOnly _items As New List(Of HazopSnapshot)
        Private _position As Integer = -1

        Public BufferSize As Integer = -1

        Public Event Update(ByVal sender As Object, ByVal e As UndoUpdateEventArgs)

        Public Sub New(ByVal owner As Data.Hazop)
            _owner = owner
        End Sub

        Public ReadOnly Property Position As Integer
            Get
                Return _position
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Friend ReadOnly Property Item(ByVal index As Integer) As HazopSnapshot
            Get
                Return _items(index)
            End Get
        End Property

        ''' <summary>
        ''' Records the study's present state as a new step, dropping any steps that could be redone.
        ''' </summary>
        Public Sub AddStep(ByVal label As String)
            If _position < _items.Count - 1 Then _items.RemoveRange(_position + 1, _items.Count - _position - 1)
            _items.Add(New HazopSnapshot(_owner, label))
            Do While BufferSize >= 0 AndAlso _items.Count > BufferSize + 1
                _items.RemoveAt(0)
            Loop
            _position = _items.Count - 1
            OnUpdate()
        End Sub

        ''' <summary>
        ''' Makes the study's present state the base of an empty buffer.
        ''' </summary>
        Public Sub RestoreCurrent()
            _items.Clear()
            _items.Add(New HazopSnapshot(_owner, ""))
            _position = 0
            OnUpdate()
        End Sub

        Public Sub Undo()
            If _position > 0 Then RestorePosition(_position - 1)
        End Sub

        Public Sub Redo()
            If _position < _items.Count - 1 Then RestorePosition(_position + 1)
        End Sub

        Public Sub RestorePosition(ByVal index As Integer)
            If index < 0 OrElse index >= _items.Count Then Return
            _owner.Copy(_items(index).Snapshot)
            _position = index
            OnUpdate()
        End Sub

        Private Sub OnUpdate()
            RaiseEvent Update(Me, New UndoUpdateEventArgs(_position > 0, _position < _items.Count - 1))
        End Sub
    End Class

End Namespace
