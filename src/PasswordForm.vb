' A PIN prompt in which the shared password value picks one of thirteen areas whose stored PIN,
' read from pinSetup0, the typed text must match. Each time the form's visibility changes, the
' handler reloads setup, chooses the PIN and hides the dialog at once when no PIN applies. On a
' match password is left as it was; a wrong PIN, Cancel or an unknown area sets it to 0. The
' shared pinUnlocked flag lets area 12 skip the prompt later.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Public Class PasswordForm
    Dim pin As String
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        PasswordBox.Select()
        ' Both sides are trimmed, so typing " 42 " matches a stored "42".
        If Trim(PasswordBox.Text) = pin Then
            ' Keep unlocked is offered for area 12 only, so only its PIN sets it.
            If unlockck.Checked = True And password = 12 Then
                pinUnlocked = 1
            End If
            Me.Hide()
        Else
            ' A wrong PIN also clears keep-unlocked, so a failed try ends any earlier unlock.
            password = 0
            Me.Hide()
            pinUnlocked = 0
            unlockck.Checked = False
        End If
    End Sub
    Private Sub Exit_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Exit_Button.Click
        PasswordBox.Focus()
        ' Cancel zeroes password but leaves pinUnlocked as it was.
        password = 0
        unlockck.Checked = False
        Me.Hide()
    End Sub
    Private Sub PasswordBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PasswordBox.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter and Escape reuse the button handlers, which never read their arguments, so
            ' Nothing is safe to pass.
            OK_Button_Click(OK_Button, Nothing)
        End If

        If e.KeyCode = Keys.Escape Then
            Exit_Button_Click(Exit_Button, Nothing)
        End If
        If e.KeyData = Keys.Down Then
            Me.SelectNextControl(DirectCast(sender, Control), True, True, True, True)
            ' Stops the arrow key from also reaching the text box.
            e.SuppressKeyPress = True
        End If
        If e.KeyData = Keys.Up Then
            Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
            e.SuppressKeyPress = True
        End If

    End Sub
    Private Sub PasswordForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Hiding the dialog ends it; its result says so too, without which Mono leaves the other
        ' windows disabled.
        If Not Visible And Modal Then DialogResult = DialogResult.Cancel
        PasswordBox.Select()

        ' Kept unlocked opens area 12 alone; every other area asks for its own PIN.
        If pinUnlocked = 1 And password = 12 Then Me.Hide()
        ' The handler runs on hiding as well as showing, so this reload and PIN choice happen both
        ' times.
        loadone("InvSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        unlockck.Visible = False

        PasswordBox.Select()
        Select Case password
            Case 1
                pin = Trim(pinSetup0.pinMaster0)
                ' Val gives 0 for a blank or non-numeric PIN, so "" becomes "0", meaning no PIN;
                ' "007" stays "007" and must be typed in full.
                If Val(pin) = 0 Then pin = "0"
            Case 2
                pin = Trim(pinSetup0.pinBackup0)
                If Val(pin) = 0 Then pin = "0"
            Case 3
                pin = Trim(pinSetup0.pinUNins0)
                If Val(pin) = 0 Then pin = "0"
            Case 4
                pin = Trim(pinSetup0.pinPhone0)
                If Val(pin) = 0 Then pin = "0"
            Case 5
                pin = Trim(pinSetup0.pinDiary0)
                If Val(pin) = 0 Then pin = "0"
            Case 6
                pin = Trim(pinSetup0.pinPrice0)
                If Val(pin) = 0 Then pin = "0"
            Case 7
                pin = Trim(pinSetup0.pinOrder0)
                If Val(pin) = 0 Then pin = "0"
            Case 8
                pin = Trim(pinSetup0.pinCredit0)
                If Val(pin) = 0 Then pin = "0"
            Case 9
                pin = Trim(pinSetup0.pinPoint0)
                If Val(pin) = 0 Then pin = "0"
            Case 10
                pin = Trim(pinSetup0.pinLedger0)
                If Val(pin) = 0 Then pin = "0"
            Case 11
                pin = Trim(pinSetup0.pinInvoice0)
                If Val(pin) = 0 Then pin = "0"
            Case 12
                pin = Trim(pinSetup0.pinChangeiv0)
                If Val(pin) = 0 Then pin = "0" Else unlockck.Visible = True
            Case 13
                pin = Trim(pinSetup0.pinRemote0)
                If Val(pin) = 0 Then pin = "0"
            Case Else
                ' Any area number outside 1 to 13 is refused outright.
                password = 0
                Me.Hide()

        End Select
        ' A "0" PIN means the area is open, so the dialog closes without asking.
        If pin = "0" Then Me.Hide()
        PasswordBox.Text = ""
    End Sub
    Private Sub unlockck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles unlockck.CheckedChanged
        ' Focus goes back to the PIN box after the checkbox is clicked.
        PasswordBox.Select()
    End Sub
    Private Sub Panel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseEnter
        PasswordBox.Select()
    End Sub
    Private Sub PasswordForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        PasswordBox.Select()
    End Sub
End Class
