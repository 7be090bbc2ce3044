Public Class ToolStripSystemBorderlessRenderer
    Inherits ToolStripSystemRenderer

    ''' <summary>
    ''' Skipping the base call leaves the tool strip without its system border.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal toolStripRenderEventArgs As ToolStripRenderEventArgs)
        'Do nothing so border does not draw. Overrides base.
    End Sub

End Class
