''' <summary>
''' On-screen keypad for touch screens. Each key types into the active text box of formname,
''' the form that loadkeys last showed it for.
''' </summary>
Public Class keypad
    Dim shiftOn As Boolean

    Private Sub keypad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' One row a string; the last key of each row breaks the line.
        For Each keyrow As String In New String() {"1234567890", "qwertyuiop\", "asdfghjkl:@", "zxcvbnm.-_/"}
            For Each keychar As Char In keyrow
                addkey(keychar, keychar)
            Next
            keyPanel.SetFlowBreak(keyPanel.Controls(keyPanel.Controls.Count - 1), True)
        Next
        addkey("Shift", "{SHIFT}").Width = 76
        addkey("Space", " ").Width = 196
        addkey("Back", "{BACK}").Width = 76
        shiftkeys(False)
    End Sub

    Private Function addkey(ByVal caption As String, ByVal typed As String) As Button
        Dim key As New Button
        key.Text = caption
        key.Tag = typed
        key.Size = New Size(36, 36)
        key.Margin = New Padding(2)
        key.TabStop = False
        key.BackColor = Color.White
        AddHandler key.Click, AddressOf key_Click
        keyPanel.Controls.Add(key)
        Return key
    End Function

    ''' <summary>
    ''' Letter keys show and type capitals while shift is on.
    ''' </summary>
    Private Sub shiftkeys(ByVal shifted As Boolean)
        shiftOn = shifted
        For Each key As Control In keyPanel.Controls
            If Len(key.Tag) = 1 AndAlso Char.IsLetter(key.Tag) Then
                If shiftOn Then key.Tag = UCase(key.Tag) Else key.Tag = LCase(key.Tag)
                key.Text = key.Tag
            End If
        Next
    End Sub

    Private Sub key_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If sender.Tag = "{SHIFT}" Then
            shiftkeys(Not shiftOn)
            Exit Sub
        End If
        If formname Is Nothing Then Exit Sub
        Dim box As TextBoxBase = TryCast(formname.ActiveControl, TextBoxBase)
        If box Is Nothing Then Exit Sub
        If sender.Tag = "{BACK}" Then
            ' With nothing selected, backspace takes the character before the caret.
            If box.SelectionLength = 0 And box.SelectionStart > 0 Then box.Select(box.SelectionStart - 1, 1)
            box.SelectedText = ""
        Else
            box.SelectedText = sender.Tag
        End If
    End Sub

    ''' <summary>
    ''' Puts shift back off and places the keypad toppos down beside formname: on its right, or on
    ''' its left where the screen has no room on the right.
    ''' </summary>
    Public Sub resetkeys()
        shiftkeys(False)
        If formname Is Nothing Then Exit Sub
        Me.Top = formname.Top + toppos
        Me.Left = formname.Right
        If Me.Right > Screen.PrimaryScreen.WorkingArea.Right Then Me.Left = Math.Max(0, formname.Left - Me.Width)
    End Sub
End Class
