' Stand-in for the Service module of the maker's report library Calbezo.Reporting: text
' translation, form and combo-box helpers, value validation and help topics.
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Windows.Forms

Namespace Calbezo.Reporting

    Public Module Service

        Private ReadOnly _translations As New Dictionary(Of String, String)

        ''' <summary>
        ''' Loads the translations for the culture from Languages/&lt;culture&gt;.txt beside the program
        ''' (one "text&lt;TAB&gt;translation" pair a line). Without a file, texts stay as they are.
        ''' </summary>
        Public Sub LoadLanguageFile(ByVal culture As CultureInfo)
            _translations.Clear()
            Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Languages", culture.Name & ".txt")
            If Not System.IO.File.Exists(file) Then Return
            For Each line As String In System.IO.File.ReadAllLines(file)
                Dim parts() As String = line.Split(ControlChars.Tab)
                If parts.Length = 2 Then _translations(parts(0)) = parts(1)
            Next
        End Sub

        Public Function ST(ByVal text As String) As String
            Dim translated As String = Nothing
            If text IsNot Nothing AndAlso _translations.TryGetValue(text, translated) Then Return translated
            Return text
        End Function

        Public Sub SetFormLanguage(ByVal form As Form, Optional ByVal recursive As Boolean = True)
            form.Text = ST(form.Text)
            SetControlsLanguage(form.Controls, True)
        End Sub

        Public Sub SetControlsLanguage(ByVal controls As Control.ControlCollection, ByVal recursive As Boolean)
            For Each control As Control In controls
                If TypeOf control Is Label OrElse TypeOf control Is ButtonBase OrElse TypeOf control Is GroupBox OrElse TypeOf control Is TabPage Then
                    control.Text = ST(control.Text)
                End If
                If recursive Then SetControlsLanguage(control.Controls, True)
            Next
        End Sub

        ''' <summary>Selects the list item whose value equals value, else the item at defaultIndex.</summary>
        Public Sub ComboBoxSelectByValue(ByVal comboBox As ComboBox, ByVal value As Object, ByVal defaultIndex As Integer)
            For i As Integer = 0 To comboBox.Items.Count - 1
                Dim item As ListItem = TryCast(comboBox.Items(i), ListItem)
                If item IsNot Nothing AndAlso ListItem.ValuesEqual(item.Value, value) Then
                    comboBox.SelectedIndex = i
                    Return
                End If
            Next
            If defaultIndex < comboBox.Items.Count Then comboBox.SelectedIndex = defaultIndex
        End Sub

        Public Function ComboBoxGetListItemValue(ByVal comboBox As ComboBox) As Object
            Dim item As ListItem = TryCast(comboBox.SelectedItem, ListItem)
            If item Is Nothing Then Return Nothing
            Return item.Value
        End Function

        Public Sub ComboBoxLoad(ByVal comboBox As ComboBox, ByVal items As ListItems, ByVal selectedIndex As Integer)
            comboBox.Items.Clear()
            For Each item As ListItem In items
                comboBox.Items.Add(item)
            Next
            If selectedIndex < comboBox.Items.Count Then comboBox.SelectedIndex = selectedIndex
        End Sub

        ''' <summary>Shows the colour in the picture box and keeps it in the Tag.</summary>
        Public Sub SetPictureBoxColor(ByVal pictureBox As PictureBox, ByVal color As Color)
            pictureBox.Tag = color
            pictureBox.BackColor = color.ToColor()
        End Sub

        Public Function ValidateIntegerValue(ByVal text As String, ByVal minimum As Integer, ByVal maximum As Integer, ByVal label As String,
                                             ByRef message As String, ByRef value As Integer) As Boolean
            Dim result As Integer
            If Integer.TryParse(text, result) AndAlso result >= minimum AndAlso result <= maximum Then
                value = result
                message = ""
                Return True
            End If
            message = String.Format(ST("{0} must be a whole number from {1} to {2}."), label, minimum, maximum)
            Return False
        End Function

        ''' <summary>Places a form of the given size against the parent control's screen rectangle, kept on the screen.</summary>
        Public Function FormDesktopPosition(ByVal parent As Control, ByVal size As Size, ByVal horizontal As TextAlignment.HorizontalAlignment,
                                            ByVal vertical As TextAlignment.VerticalAlignment) As Point
            Dim area As Rectangle = If(parent Is Nothing, Screen.PrimaryScreen.WorkingArea, parent.RectangleToScreen(parent.ClientRectangle))
            Dim x As Integer = area.Left
            Dim y As Integer = area.Bottom
            Select Case horizontal
                Case TextAlignment.HorizontalAlignment.Center : x = area.Left + (area.Width - size.Width) \ 2
                Case TextAlignment.HorizontalAlignment.Right : x = area.Right - size.Width
            End Select
            Select Case vertical
                Case TextAlignment.VerticalAlignment.Top : y = area.Top - size.Height
                Case TextAlignment.VerticalAlignment.Middle : y = area.Top + (area.Height - size.Height) \ 2
            End Select
            Dim screenArea As Rectangle = Screen.FromRectangle(area).WorkingArea
            x = Math.Max(screenArea.Left, Math.Min(x, screenArea.Right - size.Width))
            y = Math.Max(screenArea.Top, Math.Min(y, screenArea.Bottom - size.Height))
            Return New Point(x, y)
        End Function

        ''' <summary>Calls the visitor for the control and each control below it until one returns a control.</summary>
        Public Function TraverseControl(ByVal control As Control, ByVal visitor As Func(Of Control, Object, Control), ByVal state As Object) As Control
            Dim found As Control = visitor(control, state)
            If found IsNot Nothing Then Return found
            For Each child As Control In control.Controls
                found = TraverseControl(child, visitor, state)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        ''' <summary>Shortens a path to at most maxLength characters, keeping its root and file name.</summary>
        Public Function RecentFilename(ByVal fileName As String, ByVal maxLength As Integer) As String
            If fileName Is Nothing OrElse fileName.Length <= maxLength Then Return fileName
            Dim name As String = Path.GetFileName(fileName)
            Dim root As String = Path.GetPathRoot(fileName)
            Dim shortened As String = root & "..." & Path.DirectorySeparatorChar & name
            If shortened.Length > maxLength Then Return "..." & name.Substring(Math.Max(0, name.Length - maxLength + 3))
            Return shortened
        End Function

        ''' <summary>Opens a topic of the help set, installed as Help/&lt;helpName&gt;/ beside the program.</summary>
        Public Sub ShowHelp(ByVal owner As Control, ByVal helpName As String, ByVal topic As String)
            Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help", helpName, topic.Split("#"c)(0))
            If System.IO.File.Exists(file) Then
                ' The topic is a web page: the system's viewer for it opens it.
                Try
                    System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(file) With {.UseShellExecute = True})
                Catch ex As System.ComponentModel.Win32Exception
                    MessageBox.Show(owner, ST("No program is set up to show the help topic:") & " " & file, helpName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            Else
                MessageBox.Show(owner, ST("The help topic is not installed:") & " " & topic, helpName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub

        Public Sub ShowHelp(ByVal owner As Control, ByVal helpName As String, ByVal navigator As HelpNavigator)
            ShowHelp(owner, helpName, "index.htm")
        End Sub

    End Module

End Namespace
