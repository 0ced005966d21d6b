Imports System.Reflection

''' <summary>
''' Answers what the form shows while an action runs, as a person would: reads each message box and
''' presses OK, and in the open dialog types a path and presses Open, or presses Cancel.
''' </summary>
Module Person
    ''' <summary>
    ''' Runs the action on the calling UI thread. While modal boxes and dialogs pump messages, the
    ''' timer answers them and collects each box's text in the order shown.
    ''' </summary>
    Public Function Answer(action As Action, Optional pathToType As String = Nothing) As List(Of String)
        Dim messages As New List(Of String)
        ' This Windows Forms timer ticks on the UI thread only while messages are pumped, that is
        ' inside the modal loops the action opens.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' The forms are copied to an array first, because clicking a button closes a
                    ' form and changes OpenForms mid-loop.
                    For Each shown As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If Not shown.Visible Then Continue For
                        Dim buttons = Controls(shown).OfType(Of Button)()
                        ' The message box form keeps its text in a private field, read here by
                        ' reflection.
                        If shown.GetType().Name = "MessageBoxForm" Then
                            messages.Add(CStr(shown.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(shown)))
                            buttons.First(Function(b) b.Text = "OK").PerformClick()
                        ElseIf buttons.Any(Function(b) b.Text = "Open") Then
                            If pathToType Is Nothing Then
                                buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                            Else
                                ' The editable combo box is the file name field of the dialog.
                                Controls(shown).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pathToType
                                buttons.First(Function(b) b.Text = "Open").PerformClick()
                            End If
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return messages
    End Function

    ''' <summary>
    ''' Walks every descendant depth-first, since buttons and boxes sit inside nested panels.
    ''' </summary>
    Private Iterator Function Controls(parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each grandchild In Controls(child)
                Yield grandchild
            Next
        Next
    End Function
End Module
