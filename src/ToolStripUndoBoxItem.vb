'Derive a class from ToolStripControlHost, passing the type of control to be hosted.
Public Class ToolStripUndoBoxItem
    Inherits ToolStripControlHost

    ''' <summary>
    ''' Re-raised from the hosted undo box, passing on its sender rather than this item.
    ''' </summary>
    Public Event SelectUndo(ByVal sender As Object, ByVal e As UndoEventArgs)

    Private m_undoBox As ControlUndoBox

    Public ReadOnly Property UndoBox() As ControlUndoBox
        Get
            Return m_undoBox
        End Get
    End Property

    Public Sub New()
        'Call the base constructor passing in a ControlUndoBox instance.
        MyBase.New(New ControlUndoBox())
        ' Me.Control is the ControlUndoBox passed to the base constructor above.
        m_undoBox = DirectCast(Me.Control, ControlUndoBox)
        Me.AutoSize = True
    End Sub

    ''' <summary>
    ''' The base calls this when the control is attached, and the unsubscribe method when it is
    ''' detached. Hooking SelectUndo here keeps the handler tied to the hosted control.
    ''' </summary>
    Protected Overrides Sub OnSubscribeControlEvents(ByVal control As Control)
        'Cast the control to a Control-specific type.
        m_undoBox = DirectCast(Me.Control, ControlUndoBox)

        'Add the event.
        AddHandler UndoBox.SelectUndo, AddressOf UB_SelectUndo

        'Call the base so the base events are connected.
        MyBase.OnSubscribeControlEvents(control)
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal control As Control)
        'Cast the control to a Control-specific type.
        m_undoBox = DirectCast(Me.Control, ControlUndoBox)

        'Remove the event.
        RemoveHandler UndoBox.SelectUndo, AddressOf UB_SelectUndo

        'Call the base method so the basic events are unsubscribed.
        MyBase.OnUnsubscribeControlEvents(control)
    End Sub

    ''' <summary>
    ''' A subscriber's exception is shown in a dialog here and never reaches the undo box.
    ''' </summary>
    Private Sub UB_SelectUndo(ByVal sender As Object, ByVal e As UndoEventArgs)
        Try
            'Raise the SelectUndo event.
            RaiseEvent SelectUndo(sender, e)
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


End Class
