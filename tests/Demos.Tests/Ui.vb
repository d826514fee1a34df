' Drives the demo windows as a user does under Xvfb: finds their controls by name, presses their
' buttons, and answers the modal windows a handler opens. A message box is read and closed; a file
' dialog gets the next given path typed into its name box and is confirmed.
Public Module Ui

    Public Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    Public Function Shown(Of T As Form)(form As T) As T
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Clicks the button and returns the text of every message box it opened.</summary>
    Public Function Press(button As Button, ParamArray filesToOpen As String()) As List(Of String)
        Dim messages As New List(Of String)
        Dim files As New Queue(Of String)(filesToOpen)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub() Answer(messages, files)
            timer.Start()
            button.PerformClick()
            Application.DoEvents()
        End Using
        Return messages
    End Function

    Private Sub Answer(messages As List(Of String), files As Queue(Of String))
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim text = open.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            If text IsNot Nothing Then
                messages.Add(CStr(text.GetValue(open)))
                open.Close()
            ElseIf files.Count > 0 AndAlso open.Modal Then
                Dim all = AllControls(open)
                all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = files.Dequeue()
                all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
            End If
        Next
    End Sub

    Public Function AllControls(parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each child As Control In parent.Controls
            found.Add(child)
            found.AddRange(AllControls(child))
        Next
        Return found
    End Function

End Module
