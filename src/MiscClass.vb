''' <summary>
''' Appends status lines to a Windows Forms TextBox and scrolls to the end; it sets Text, so callers
''' must be on the UI thread.
''' </summary>
Public Class MiscClass
    ''' <summary>
    ''' Values 1 to 5 add a named "Starting" message, and any other value adds only the line break.
    ''' </summary>
    Public Sub updatestatusmode(ByVal operatemode As Integer, ByVal updatecontrol As System.Windows.Forms.TextBox)

        Select Case operatemode
            Case 1
                updatecontrol.Text = updatecontrol.Text & ("Starting - " & "Search URL")
            Case 2
                updatecontrol.Text = updatecontrol.Text & ("Starting - " & "Search URL List")
            Case 3
                updatecontrol.Text = updatecontrol.Text & ("Starting - " & "Search Web")
            Case 4
                updatecontrol.Text = updatecontrol.Text & ("Starting - " & "Continuous Search")
            Case 5
                updatecontrol.Text = updatecontrol.Text & ("Starting - " & "Extract Emails From File")
        End Select


        ' The line break is added before the caret moves to the end, as setting Text puts the caret at the start.
        updatecontrol.Text = updatecontrol.Text & vbCrLf
        updatecontrol.SelectionStart = updatecontrol.Text.Length
        updatecontrol.ScrollToCaret()


    End Sub


    Public Sub updatestatus(ByVal statustext As String, ByVal updatecontrol As System.Windows.Forms.TextBox)

        updatecontrol.Text = updatecontrol.Text & (statustext & vbCrLf)

        updatecontrol.SelectionStart = updatecontrol.Text.Length
        updatecontrol.ScrollToCaret()


    End Sub


End Class
