''' <summary>
''' Lets a mobile unit swap invoices, customer records and settings with a main computer's data
''' folder, chosen per user. Load reads the computer number and company path, prepares the setup
''' files, fills the category, user and bank lists and loads customers; the first Paint then asks
''' for the sync PIN. Each user's mobSync file holds the sync path, category, bank and invoice and
''' quote book prefixes, edited on setupPanel by editUserBut_Click and saveBut_Click. syncBut_Click
''' copies reference files from the sync path, posts this unit's tagged invoices to the main books
''' through savetoInvoicing and saveinvToLedger, copies customer files back and pulls tagged main
''' invoices into the local book. The steps pass data through shared globals such as Syncfile0,
''' IvTopRec0, Pre, InvNumber and userIndex, so each depends on the one before having loaded them.
''' </summary>
Public Class mainForm
    
    ''' <summary>
    ''' Stays 0 until the first Paint has run the PIN check. After that it is 1, so later repaints
    ''' skip the check.
    ''' </summary>
    Public loadtest As Integer = 0

    Private Sub mainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the width is tested. A narrow screen gets a message, but loading goes on.
        Dim workArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        If workArea.Size.Width < 1000 Then
            MsgBox("Screen Size is set too Small For GarroNex!  Minimum size is 1024 x 768 Pixels", MsgBoxStyle.SystemModal Or vbInformation)
        End If
        Me.Height = 510
        Me.Width = 553

        ' Sets the line0 arrays to upper bounds 19 and 59 before the loads below use them.
        ReDim IvBot10.line0(19)
        ReDim IvBot20.line0(59)

        ' The computer number read here goes into the per-computer file names (pinSetup, InvSetup,
        ' lheadpic-). A blank or "0" value becomes "1".
        LoadNoPath("Util.fil", 0, 1, 2, utln)
        computer = Trim(Utilfile0.ComputerNum0)
        If Val(computer) < 1 Then computer = "1"

        ' tagCompany makes the company path load only once per run. CompanyNum0 1 to 5 picks one
        ' of five path and name pairs, and 0 is treated as 1. A value above 5 loads no path, and
        ' the title then shows whatever NetPath already holds.
        If tagCompany = 0 Then

            If Val(Utilfile0.CompanyNum0) = 0 Then Utilfile0.CompanyNum0 = "1"

            If Val(Utilfile0.CompanyNum0) = 1 Then
                LoadNetPath(Trim(Utilfile0.Bpath10))
                bizName = Trim(Utilfile0.Bname10)
            End If
            If Val(Utilfile0.CompanyNum0) = 2 Then
                LoadNetPath(Trim(Utilfile0.Bpath20))
                bizName = Trim(Utilfile0.Bname20)
            End If
            If Val(Utilfile0.CompanyNum0) = 3 Then
                LoadNetPath(Trim(Utilfile0.Bpath30))
                bizName = Trim(Utilfile0.Bname30)
            End If
            If Val(Utilfile0.CompanyNum0) = 4 Then
                LoadNetPath(Trim(Utilfile0.Bpath40))
                bizName = Trim(Utilfile0.Bname40)
            End If
            If Val(Utilfile0.CompanyNum0) = 5 Then
                LoadNetPath(Trim(Utilfile0.Bpath50))
                bizName = Trim(Utilfile0.Bname50)
            End If
            tagCompany = 1
        End If
        Me.Text = NetPath

        loadone("AllSetup.fil", 0, 1, 6, SUln)
        ' A serial field that is blank or starts with a null character is treated as never
        ' written. It is set to "Trial" and the record is saved back.
        If Trim(Utilfile0.serialNum0) = "" Or Mid(Utilfile0.serialNum0, 1, 1) = vbNullChar Then
            Utilfile0.serialNum0 = "Trial"
            saveone("AllSetup.fil", 0, 1, 6, SUln)
        End If

        keypad.Activate()

        LOADHEAD()
        ' catnames.fil is loaded to 150 entries, but only categories 101 to 150 are listed, so
        ' combo index 0 stands for category 101. Str(101) gives " 101", and "00 101" cut to its
        ' right 3 characters gives "101".
        LOADFile("catnames.fil", 150, 2, catln)
        For I = 101 To 150
            catCombo.Items.Add(Strings.Right("00" & Str(I), 3) & " - " & Trim(cat0(I).catnam0))
        Next
        ' Combo index i stands for User0(i + 1). The same i + 1 is used across the form as the
        ' user number and the mobSync file number.
        LoadFile("UserName6.fil", 0, 4, Userln)
        For I = 1 To 50
            userCombo.Items.Add(User0(I).userNum0 & " - " & User0(I).username0)
        Next
        ' Bank 5 is listed as "05": Str(5) gives " 5", which is trimmed, prefixed with "0" and cut
        ' to 2 characters.
        LoadFile("bank.fil", 40, 8, bkln)
        For I = 1 To 40
            bankCombo.Items.Add(Strings.Right("0" & Trim(Str(I)), 2) & " - " & Trim(bank0(I).bankname0))
        Next

        ' Must run before CompSetup0.keysOn0 and ivprefix0 are read below.
        loadsetups()

        If Val(CompSetup0.keysOn0) = 1 Then
            loadkeys(Me, 0)
        Else
            keypad.Visible = False
        End If

        ' The default user in pinSetup0 selects index user - 1. That also raises
        ' SelectedIndexChanged, which loads that user's mobSync file. The value has to lie in 1 to
        ' 50 to match the list.
        If Val(pinSetup0.user0) > 0 Then userCombo.SelectedIndex = CInt(Val(pinSetup0.user0) - 1)
        loaddate()
        ' Uses the same "M" + two-digit computer + "-" + prefix form that savetoInvoicing writes
        ' into job numbers. For example, computer 3 with prefix B gives "M03-B".
        syncBut.Text = " Do Sync From Book M" & Format(Val(computer), "00") & "-" & CompSetup0.ivprefix0

        loadcust("Anamedata.bw3", custendi, custln)
        custrecnum = 1

        mainPanel.Visible = True
        setupPanel.Visible = False

        mainPanel.Dock = DockStyle.Fill
        setupPanel.Dock = DockStyle.Fill
        ' The panels cover the whole form, so it is invalidated for its first Paint, which asks
        ' for the sync PIN.
        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' On the first Paint only, pinSetup is reloaded. If its pinInvoice value is non-zero, the
    ''' password dialog is shown with password set to 13. If password is 0 afterwards, loadprogram
    ''' is called and the process ends.
    ''' </summary>
    Private Sub mainForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        If loadtest = 0 Then

            loadone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)
            ' Set before the dialog opens, so the repaints the dialog causes do not start the
            ' check again.
            loadtest = 1
            If Val(Trim(pinSetup0.pinInvoice0)) <> 0 Then

                PasswordForm.Label2.Text = "GarroNex Sync Pin"
                password = 13

                PasswordForm.ShowDialog()
                If password = 0 Then
                    loadprogram("MobInv.exe")
                    End
                End If
            End If
            Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing step is passed over and the next one still runs. If
    ''' InvSetup&lt;computer&gt;.fil is missing, it is first created from the shared InvSetup.fil.
    ''' The prefix list falls back to ivprefix0 and then to "A".
    ''' </summary>
    Sub loadsetups()

        On Error Resume Next

        loadone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)

        Dim tempV As New IO.FileInfo(NetPath & "InvSetup" & computer & ".fil")
        If tempV.Exists = False Then
            MsgBox("Starting new settings file Please check Setups", vbSystemModal)
            loadone("InvSetup.fil", 0, 1, 7, compsetupln)
            saveone("InvSetup" & computer & ".fil", 0, 1, 7, compsetupln)
            tempV = Nothing
        End If
        loadone("InvSetup" & computer & ".fil", 0, 1, 7, compsetupln)
        If Trim(CompSetup0.ivprelist0) = "" Or Asc(CompSetup0.ivprelist0) = 0 Then CompSetup0.ivprelist0 = CompSetup0.ivprefix0
        If Trim(CompSetup0.ivprelist0) = "" Or Asc(CompSetup0.ivprelist0) = 0 Then
            CompSetup0.ivprelist0 = "A"
            CompSetup0.ivprefix0 = "A"
        End If
        ' A prefix outside character codes 48 to 90 only gives a warning. The value is still saved
        ' below.
        If Asc(UCase(CompSetup0.ivprefix0)) < 48 Or Asc(UCase(CompSetup0.ivprefix0)) > 90 Then
            MsgBox("Setup Data Not found Please Redo Setups " & Asc(UCase(CompSetup0.ivprefix0)), vbCritical Or vbQuestion Or vbSystemModal)
        End If
        saveone("InvSetup" & computer & ".fil", 0, 1, 7, compsetupln)

        loadone("AllSetup.fil", 0, 1, 6, SUln)

        ' A book size below 100, including a blank one, becomes 1000. The default labels fill any
        ' empty or unwritten field. The saveone that follows leaves these defaults stored in
        ' AllSetup.fil.
        If Val(AllSetup0.InvPerBook0) < 100 Then AllSetup0.InvPerBook0 = "1000"
        If Trim(AllSetup0.InvjobName0) = "" Or Asc(AllSetup0.InvjobName0) = 0 Then AllSetup0.InvjobName0 = "Job No."
        If Trim(AllSetup0.InvOrderName0) = "" Or Asc(AllSetup0.InvOrderName0) = 0 Then AllSetup0.InvOrderName0 = "Order No."
        If Trim(AllSetup0.InvCodeName0) = "" Or Asc(AllSetup0.InvCodeName0) = 0 Then AllSetup0.InvCodeName0 = "Code No."
        If Trim(AllSetup0.InvSpareName0) = "" Or Asc(AllSetup0.InvSpareName0) = 0 Then AllSetup0.InvSpareName0 = "Spare Field"

        saveone("AllSetup.fil", 0, 1, 6, SUln)

    End Sub

    ''' <summary>
    ''' Reloads pinSetup first so its other fields are written back unchanged. The chosen user's
    ''' number is then stored as the default, two digits wide: "7" becomes "07".
    ''' </summary>
    Private Sub dfUserBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dfUserBut.Click

        userIndex = userCombo.SelectedIndex

        loadone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)
        pinSetup0.user0 = Format(Val(User0(userIndex + 1).userNum0), "00")

        saveone("pinSetup" & computer & ".fil", 0, 1, 26, pinsetupln)

    End Sub

    ''' <summary>
    ''' Only record userIndex + 1 of UserName6.fil is written. The combo entry is refreshed so the
    ''' list shows the new name without a reload.
    ''' </summary>
    Private Sub saveBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveBut.Click

        ' userIndex comes from the last editUserBut or selection. The name is padded to 14 chars,
        ' matching userBox.MaxLength, and the email to 50 chars.
        User0(userIndex + 1).username0 = BCaseF(userBox.Text).PadRight(14)
        userCombo.Items.Item(userIndex) = User0(userIndex + 1).userNum0 & " - " & User0(userIndex + 1).username0

        User0(userIndex + 1).userEmail0 = BCaseF(emailbox.Text).PadRight(50)

        saveone("UserName6.fil", 0, userIndex + 1, 4, Userln)
        ' Combo index to stored number is the reverse of editUserBut_Click: category index 4
        ' becomes "105" and bank index 4 becomes "5".
        Syncfile0.catnum0 = (catCombo.SelectedIndex + 101).ToString
        Syncfile0.Banknum0 = (bankCombo.SelectedIndex + 1).ToString
        ' A ticked box is stored as "0" and an unticked one as "1". editUserBut_Click reads the
        ' two fields the same way.
        If upuserck.Checked Then
            Syncfile0.upuser0 = "0"
        Else
            Syncfile0.upuser0 = "1"
        End If

        If staffservCk.Checked Then
            Syncfile0.staffserv0 = "0"
        Else
            Syncfile0.staffserv0 = "1"
        End If

        ' The prefixes are stored as typed, only uppercased.
        Syncfile0.invPre0 = UCase(InvBookBox.Text)
        Syncfile0.QuotePre0 = UCase(QuoteBookBox.Text)
        ' A trailing space is added. Every other use in this form trims it or, in the Pictures
        ' copy of syncBut_Click, cuts it off.
        Syncfile0.Syncpath0 = Trim(pathBox.Text) & " "
        ' Each user has a separate mobSync<n>.fil, and the record number inside it is also n.
        saveone("mobSync" & (userIndex + 1).ToString & ".fil", 0, userIndex + 1, 3, Syncln)

        StatLabel.Text = Trim(Syncfile0.Syncpath0)

        ' Reverses what editUserBut_Click did: the main panel is usable again and the setup panel
        ' closes.
        mainPanel.Enabled = True
        setupPanel.Visible = False

    End Sub

    ''' <summary>
    ''' Also called with Nothing arguments from userCombo_Leave and syncBut_Click. It works only
    ''' from userCombo.SelectedIndex, not from sender.
    ''' </summary>
    Private Sub editUserBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles editUserBut.Click

        userIndex = userCombo.SelectedIndex
        If userIndex = -1 Then
            Beep()
            MsgBox("Select a place in the list to change First.")
            Exit Sub
        End If
      
        UserNoLabel.Text = (userIndex + 1).ToString
        userBox.Text = Trim(User0(userIndex + 1).username0)

        emailbox.Text = Trim(User0(userIndex + 1).userEmail0)

        loadone("mobSync" & (userIndex + 1).ToString & ".fil", 0, userIndex + 1, 3, Syncln)

        If Syncfile0.upuser0 = "0" Then upuserck.Checked = True Else upallck.Checked = True

        If Syncfile0.staffserv0 = "0" Then staffservCk.Checked = True Else staffservCk.Checked = False

        pathBox.Text = Trim(Syncfile0.Syncpath0)
        ' Out-of-range category and bank values are raised to 101 and 1 so the combo indexes below
        ' are at least 0. Like the blank-prefix defaults, they are only in memory until
        ' saveBut_Click saves them.
        If Val(Syncfile0.catnum0) < 101 Then Syncfile0.catnum0 = "101"
        If Val(Syncfile0.Banknum0) < 1 Then Syncfile0.Banknum0 = "1"
        catCombo.SelectedIndex = CInt(Val(Syncfile0.catnum0) - 101)
        bankCombo.SelectedIndex = CInt(Val(Syncfile0.Banknum0) - 1)

        If Trim(Syncfile0.invPre0) = "" Then Syncfile0.invPre0 = "A"
        If Trim(Syncfile0.QuotePre0) = "" Then Syncfile0.QuotePre0 = "A"

        InvBookBox.Text = Trim(Syncfile0.invPre0)
        QuoteBookBox.Text = Trim(Syncfile0.QuotePre0)

        ' The main panel stays disabled until saveBut_Click re-enables it.
        mainPanel.Enabled = False
        setupPanel.Visible = True
        userBox.Select()
        userBox.Focus()

    End Sub

    ''' <summary>
    ''' Steps the stored invoice prefix forward through 0 to 9 and then A to Z, by the first
    ''' character only. For example, "3" gives "4", "9" gives "A", "c" gives "D" and "Z" wraps to
    ''' "A". Any other character resets to "A". It starts from Syncfile0.invPre0, not from text
    ''' typed in the box.
    ''' </summary>
    Private Sub bookDnBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bookDnBut.Click

        If Asc(UCase(Syncfile0.invPre0)) > 47 And Asc(UCase(Syncfile0.invPre0)) < 57 Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) + 1)

        ElseIf Asc(UCase(Syncfile0.invPre0)) = 57 Then
            Syncfile0.invPre0 = "A"

        ElseIf Asc(UCase(Syncfile0.invPre0)) > 64 And Asc(UCase(Syncfile0.invPre0)) < 90 Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) + 1)

        ElseIf Asc(UCase(Syncfile0.invPre0)) = 90 Then
            Syncfile0.invPre0 = "A"

        Else
            Syncfile0.invPre0 = "A"
        End If
        InvBookBox.Text = Trim(Syncfile0.invPre0)

    End Sub

    ''' <summary>
    ''' Steps the stored invoice prefix backward by its first character: "5" gives "4", "C" gives
    ''' "B", and both "0" and "A" wrap to "Z". Any other character resets to "A".
    ''' </summary>
    Private Sub BookUpbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BookUpbut.Click

        If Asc(UCase(Syncfile0.invPre0)) > 48 And Asc(UCase(Syncfile0.invPre0)) < 58 Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) - 1)

        ElseIf Asc(UCase(Syncfile0.invPre0)) = 48 Then
            Syncfile0.invPre0 = "Z"

        ElseIf Asc(UCase(Syncfile0.invPre0)) > 65 And Asc(UCase(Syncfile0.invPre0)) < 91 Then
            Syncfile0.invPre0 = Chr(Asc(UCase(Syncfile0.invPre0)) - 1)

        ElseIf Asc(UCase(Syncfile0.invPre0)) = 65 Then
            Syncfile0.invPre0 = "Z"

        Else
            Syncfile0.invPre0 = "A"
        End If
        InvBookBox.Text = Trim(Syncfile0.invPre0)

    End Sub

    ''' <summary>
    ''' Same backward stepping as BookUpbut_Click, applied to the quote prefix.
    ''' </summary>
    Private Sub qtUpBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles qtUpBut.Click

        If Asc(UCase(Syncfile0.QuotePre0)) > 48 And Asc(UCase(Syncfile0.QuotePre0)) < 58 Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) - 1)

        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = 48 Then
            Syncfile0.QuotePre0 = "Z"

        ElseIf Asc(UCase(Syncfile0.QuotePre0)) > 65 And Asc(UCase(Syncfile0.QuotePre0)) < 91 Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) - 1)

        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = 65 Then
            Syncfile0.QuotePre0 = "Z"

        Else
            Syncfile0.QuotePre0 = "A"
        End If
        QuoteBookBox.Text = Trim(Syncfile0.QuotePre0)

    End Sub

    ''' <summary>
    ''' Same forward stepping as bookDnBut_Click, applied to the quote prefix.
    ''' </summary>
    Private Sub QtDnBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QtDnBut.Click

        If Asc(UCase(Syncfile0.QuotePre0)) > 47 And Asc(UCase(Syncfile0.QuotePre0)) < 57 Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) + 1)

        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = 57 Then
            Syncfile0.QuotePre0 = "A"

        ElseIf Asc(UCase(Syncfile0.QuotePre0)) > 64 And Asc(UCase(Syncfile0.QuotePre0)) < 90 Then
            Syncfile0.QuotePre0 = Chr(Asc(UCase(Syncfile0.QuotePre0)) + 1)

        ElseIf Asc(UCase(Syncfile0.QuotePre0)) = 90 Then
            Syncfile0.QuotePre0 = "A"

        Else
            Syncfile0.QuotePre0 = "A"
        End If
        QuoteBookBox.Text = Trim(Syncfile0.QuotePre0)


    End Sub

    Private Sub PdaBrowseBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PdaBrowseBut.Click

        ' The current directory is saved before the dialog opens. If the dialog is cancelled,
        ' FileName stays empty, so only the directory is restored.
        Dim CDIR As String = CurDir() & "\"
        OpenFileDialog1.InitialDirectory = "C:\"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "DAT Files (*.dat)|*.dat|All files (*.*)|*.*"
        OpenFileDialog1.ShowDialog()
        Dim filename As String = OpenFileDialog1.FileName
        If Trim(filename) <> "" Then
            ' Keeps the folder up to the last separator and ends it with a backslash, so
            ' "D:\data\x.dat" gives "D:\data\" (and "/data/x.dat" gives "/data\"). The current
            ' directory is restored because the dialog can change it.
            filename = filename.Substring(0, filename.LastIndexOf(Path.DirectorySeparatorChar)) & "\"
            pathBox.Text = Trim(filename)
            ChDir(CDIR)

        Else
            ChDir(CDIR)

        End If


    End Sub

    ''' <summary>
    ''' Cuts the chosen path to the text between the last backslash and the last dot, so
    ''' "C:\x\stock1.pbr" gives "stock1". A name with no dot makes LastIndexOf return -1 and
    ''' Substring throw.
    ''' </summary>
    Private Sub StockBrowseBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim CDIR As String = CurDir() & "\"
        OpenFileDialog1.InitialDirectory = NetPath
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Stock Files (*.pbr)|*.pbr|All files (*.*)|*.*"
        OpenFileDialog1.ShowDialog()
        Dim filename As String = OpenFileDialog1.FileName
        If Trim(filename) <> "" Then
            filename = filename.Substring(filename.LastIndexOf("\") + 1)
            filename = filename.Substring(0, filename.LastIndexOf("."))
            ChDir(CDIR)

        Else
            ChDir(CDIR)

        End If


    End Sub

    ''' <summary>
    ''' When focus leaves the list, the user's sync record is checked. The same defaults as in
    ''' editUserBut_Click are filled in. If any default was needed or the path is blank, the setup
    ''' panel opens so the user can save a full record.
    ''' </summary>
    Private Sub userCombo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles userCombo.Leave

        Dim missingSetting As Integer
        userIndex = userCombo.SelectedIndex
        If userIndex = -1 Then Exit Sub

        loadone("mobSync" & (userIndex + 1).ToString & ".fil", 0, userIndex + 1, 3, Syncln)
        If Val(Syncfile0.catnum0) < 101 Then
            Syncfile0.catnum0 = "101"
            missingSetting = 1
        End If
        If Val(Syncfile0.Banknum0) < 1 Then
            Syncfile0.Banknum0 = "1"
            missingSetting = 1
        End If
        If Trim(Syncfile0.invPre0) = "" Then
            Syncfile0.invPre0 = "A"
            missingSetting = 1
        End If
        If Trim(Syncfile0.QuotePre0) = "" Then
            Syncfile0.QuotePre0 = "A"
            missingSetting = 1
        End If
        If Trim(Syncfile0.Syncpath0) = "" Then missingSetting = 1
        StatLabel.Text = Trim(Syncfile0.Syncpath0)
        If missingSetting = 1 Then
            editUserBut_Click(Nothing, Nothing)
            missingSetting = 0
        End If

    End Sub

    Private Sub syncBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles syncBut.Click

        Dim syncFolder As String, mobPre As String
        Dim mobRecnum As Integer, missingSetting As Integer, tagIndex As Integer

        ' A user must be selected, because every file read below is numbered from the selection.
        userIndex = userCombo.SelectedIndex
        If userIndex = -1 Then
            MsgBox("No User has been Selected", MsgBoxStyle.Exclamation, "Select a User")
            Exit Sub
        Else
            usernum = (userIndex + 1)
        End If

        ' These checks repeat those in userCombo_Leave. Here a missing setting stops the sync and
        ' opens the editor instead of going on.
        loadone("mobSync" & usernum.ToString & ".fil", 0, userIndex + 1, 3, Syncln)
        If Val(Syncfile0.catnum0) < 101 Then
            Syncfile0.catnum0 = "101"
            missingSetting = 1
        End If
        If Val(Syncfile0.Banknum0) < 1 Then
            Syncfile0.Banknum0 = "1"
            missingSetting = 1
        End If
        If Trim(Syncfile0.invPre0) = "" Then
            Syncfile0.invPre0 = "A"
            missingSetting = 1
        End If
        If Trim(Syncfile0.QuotePre0) = "" Then
            Syncfile0.QuotePre0 = "A"
            missingSetting = 1
        End If
        If Trim(Syncfile0.Syncpath0) = "" Then missingSetting = 1

        StatLabel.Text = Trim(Syncfile0.Syncpath0)
        If missingSetting = 1 Then
            MsgBox("Settings must all be set up right to do the Sync and a record has not been set", MsgBoxStyle.Critical, "Setups")
            editUserBut_Click(Nothing, Nothing)
            missingSetting = 0
            Exit Sub
        End If

        MsgBox("Please connect to main computer now before you press 'OK' " & vbCr & "and Close all GarroNex Applications", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal, "Warning")

        ' From here on a failed copy or posting step stops the sync at SyncError and the user is
        ' told. Only the letterhead copies (a picture that does not exist) and the Pictures folder
        ' are skipped when they fail.
        On Error GoTo SyncError

        ' Proves the sync path holds the main data before anything is copied. This early exit
        ' keeps the program open and does not go through SyncError.
        Dim tempV As New IO.FileInfo(Trim(Syncfile0.Syncpath0) & "GarroNex.dat")
        If tempV.Exists = False Then
            MsgBox("Main Data Files were not found on the selected path!", vbSystemModal, "Please Redo")
            Exit Sub
        End If
        tempV = Nothing
        tempV = New IO.FileInfo(NetPath & "PhSetup.fil")
        If tempV.Exists = False Then
            ' Answering Yes ticks settingCk, so the settings copies below run in this sync.
            If MsgBox("Main Settings Files were not found on the Mobile Unit!" & vbCr & "Press YES to load them from the main program", vbQuestion + vbSystemModal + vbYesNo, " Copy Settings ") = MsgBoxResult.Yes Then
                settingCk.Checked = True
            End If
        End If
        tempV = Nothing

        ProgressBar.Refresh()
        Application.DoEvents()
        ProgressBar.Style = ProgressBarStyle.Continuous
        ProgressBar.Value = 2
        ProgressBar.Refresh()
        Application.DoEvents()
        ' Every CopyFile here passes True, so local files with the same name are overwritten.
        FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "bank.fil", NetPath & "bank.fil", True)
        FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "catnames.fil", NetPath & "catnames.fil", True)

        ProgressBar.Value = 5
        ProgressBar.Refresh()
        Application.DoEvents()

        If settingCk.Checked = True Then
            FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "AllSetup.fil", NetPath & "AllSetup.fil", True)
            If MsgBox("Do you wish to update the Letter Head from main program Master Letter head?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Hotkey Update") = MsgBoxResult.Yes Then
                On Error Resume Next
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "condition.fil", NetPath & "condition.fil", True)
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "lheadpic.bmp", NetPath & "lheadpic.bmp", True)
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "lheadpic.jpg", NetPath & "lheadpic.jpg", True)
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "lhead1.fil", NetPath & "lhead1.fil", True)
                ' The letterhead is also stored under computer-specific names: computer "3" gets
                ' lheadpic-3.jpg, lheadpic-3.bmp and lhead-3.fil.
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "lheadpic.jpg", NetPath & "lheadpic-" & computer & ".jpg", True)
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "lheadpic.bmp", NetPath & "lheadpic-" & computer & ".bmp", True)
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "lhead1.fil", NetPath & "lhead-" & computer & ".fil", True)
            End If
            ' Restores the SyncError handler after the letterhead block, whether or not Yes was
            ' chosen.
            On Error GoTo SyncError
            If MsgBox("Do you wish to update hotkeys from main program?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Hotkey Update") = MsgBoxResult.Yes Then
                FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "hotkeys.fil", NetPath & "hotkeys.fil", True)
            End If
            FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "UserName6.fil", NetPath & "UserName6.fil", True)
            FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "InvSetup.fil", NetPath & "InvSetup.fil", True)
            FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "PhSetup.fil", NetPath & "PhSetup.fil", True)
            ' The second copy of UserName6.fil goes to a relative path, so it lands in the current
            ' directory as well as in NetPath.
            FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "UserName6.fil", "UserName6.fil", True)
        End If
        mobLoadcust("Anamedata.bw3", 0, custln)

        ProgressBar.Value = 15
        ProgressBar.Refresh()
        Application.DoEvents()
        ' First pass (mode 1) lists tagged invoices in the mobile book. Second pass (mode 2),
        ' after the customer files are copied, lists tagged invoices in the office book.
        findInvToSync(NetPath & CompSetup0.ivprefix0 & "invtop.iv3", 0, 1, IvTopLn)

        ProgressBar.Value = 30
        ProgressBar.Refresh()
        Application.DoEvents()
        ' Each invoice found in the first pass is posted to the main books. The bar climbs 2 per
        ' invoice and stops once it reaches 50.
        For tagIndex = 1 To tagListTop
            savetoInvoicing(taglist(tagIndex))
            If ProgressBar.Value < 50 Then
                ProgressBar.Value = ProgressBar.Value + 2
                ProgressBar.Refresh()
                Application.DoEvents()
            End If
        Next

        ProgressBar.Value = 50
        ProgressBar.Refresh()
        Application.DoEvents()

        ' Copied after the posting loop so the points and last-invoice changes savetoInvoicing
        ' wrote to the main customer file come back to this unit.
        FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", NetPath & "Anamedata.bw3", True)
        FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "ANameMemo.bw1", NetPath & "ANameMemo.bw1", True)
        FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "ANamecont.bw1", NetPath & "ANamecont.bw1", True)
        If noteCheckBox.Checked = True Then FileIO.FileSystem.CopyFile(Trim(Syncfile0.Syncpath0) & "ANameNote.bw1", NetPath & "ANameNote.bw1", True)

        ' Pre switches to the user's own invoice book on the main computer. tagListTop is cleared,
        ' so the loop below does nothing when InvCk is not ticked.
        Pre = Trim(Syncfile0.invPre0)
        tagListTop = 0
        If InvCk.Checked = True Then
            findInvToSync(Trim(Syncfile0.Syncpath0) & Pre & "invtop.iv3", 0, 2, IvTopLn)
        End If
        For tagIndex = 1 To tagListTop
            loadInvoice(Trim(Syncfile0.Syncpath0), Pre, taglist(tagIndex))

            ' On the main copy, pda0 is marked "Sent", or "Done" when the status is "P", and saved
            ' back before the local copy is written.
            IvTopRec0.pda0 = "Sent"
            If IvTopRec0.Stat0 = "P" Then IvTopRec0.pda0 = "Done"
            saveNoPath(Trim(Syncfile0.Syncpath0) & Pre & "invtop.iv3", 0, taglist(tagIndex), 20, IvTopLn)

            ' this section changes mobile job numbers to invoice numbers
            IvTopRec0.job0 = LTrim(IvTopRec0.job0) & "         "

            ' The 9 spaces added above make sure positions 5 to 9 exist. For example, "M03-B17" on
            ' computer 3 gives mobPre "B" and mobRecnum 17 (Val of "17  "), so the invoice returns
            ' to its original local slot.
            If Mid(IvTopRec0.job0, 1, 3) = "M" & Format(Val(computer), "00") Then

                mobPre = Mid(IvTopRec0.job0, 5, 1)
                mobRecnum = CInt(Val(Mid(IvTopRec0.job0, 6, 4)))
                ' Records where the invoice lives on the main computer, so book "A" number 42
                ' gives "A42 ". savetoInvoicing reads this back on a later sync.
                IvTopRec0.pda0 = Pre & taglist(tagIndex).ToString & " "
                If IvTopRec0.Stat0 = "P" Then
                    IvTopRec0.Jobclass0 = "2"
                Else
                    IvTopRec0.Jobclass0 = "0"
                End If
                saveInvoice(NetPath, mobPre, mobRecnum)
            Else
                IvTopRec0.pda0 = Pre & taglist(tagIndex).ToString & " "
                IvTopRec0.Jobclass0 = "0"
                FindEmptyInvoice(NetPath & CompSetup0.ivprefix0 & "invtop.iv3", 0, InvNumber, IvTopLn)
                If InvNumber = 0 Then
                    MsgBox("Invoice max size is set to " & AllSetup0.InvPerBook0 & vbCr & "And Invoice book " & CompSetup0.ivprefix0 & " is Full!" & vbCr & "Please change Book Prefix first.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                saveInvoice(NetPath, CompSetup0.ivprefix0, InvNumber)
            End If
            If ProgressBar.Value < 70 Then
                ProgressBar.Value = ProgressBar.Value + 2
                ProgressBar.Refresh()
                Application.DoEvents()
            End If

        Next

        ProgressBar.Value = 70
        ProgressBar.Refresh()
        Application.DoEvents()

        If stockck.Checked = True Then
            Dim stockName As String
            ' Copies every file matching "*.Pb?" in the top level of the sync folder into NetPath.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(Trim(Syncfile0.Syncpath0), FileIO.SearchOption.SearchTopLevelOnly, "*.Pb?")
                ' The file name alone, whichever separator the system returns. Example: "C:\d\x.Pbr"
                ' gives "x.Pbr".
                stockName = Path.GetFileName(foundFile)
                FileIO.FileSystem.CopyFile(foundFile, NetPath & stockName, True)
            Next

        End If

        ProgressBar.Value = 90
        ProgressBar.Refresh()
        Application.DoEvents()

        If PictureCheck.Checked = True Then
            On Error Resume Next
            ' A path such as "D:\data\ " becomes "D:\data\", so the folder copied is
            ' "D:\data\Pictures".
            syncFolder = Syncfile0.Syncpath0.Substring(0, Syncfile0.Syncpath0.LastIndexOf("\") + 1)
            My.Computer.FileSystem.CopyDirectory(syncFolder & "Pictures", NetPath & "Pictures", True)

        End If

        ' On success the other program is started and the process ends. That End keeps control
        ' from falling into SyncError.
        ProgressBar.Value = 100
        ProgressBar.Refresh()
        MsgBox("  Import All Done!  ")
        loadprogram("MobInv.exe")
        Application.Exit()
        End
' Any error raised while SyncError is the active handler is shown and the process ends. Files
' copied before the error stay copied.
SyncError:
        MsgBox(Err.Description & vbCr & "The Sync Program will now close Please redo Sync when errors are fixed", MsgBoxStyle.Critical, "Close Program")
        End

    End Sub

    ''' <summary>
    ''' Posts local invoice mobRecnum to the main books. An invoice never sent before gets a free
    ''' slot in the quote or invoice book, chosen by its status. A re-sent invoice first has its old
    ''' main copy's points and stock undone, and oldinvtot keeps the ledger posting to the
    ''' difference. The local record is then saved with the main number, and its copy is written to
    ''' the main book.
    ''' </summary>
    Public Sub savetoInvoicing(ByVal mobRecnum As Integer)

        loadNoPath(NetPath & CompSetup0.ivprefix0 & "invtop.iv3", 0, mobRecnum, 20, IvTopLn)

        IvTopRec0.job0 = "M" & Format(Val(computer), "00") & "-" & CompSetup0.ivprefix0 & mobRecnum.ToString

        ' pda0 "Done" reads as "one " and Val gives 0, so it counts as not yet sent. "B17" reads
        ' as "17  " and gives 17, so it is taken as already sent to book B number 17.
        If Val(Mid(IvTopRec0.pda0 & "     ", 2, 4)) = 0 Then
            ' Statuses "Q" and "E" go to the quote book. Every other status goes to the invoice
            ' book.
            If IvTopRec0.Stat0 = "Q" Or IvTopRec0.Stat0 = "E" Then
                Pre = Syncfile0.QuotePre0
            Else
                Pre = Syncfile0.invPre0
            End If

            IvTopRec0.pda0 = "Done"
HERE:
            FindEmptyInvoice(Trim(Syncfile0.Syncpath0) & Pre & "invtop.iv3", 0, InvNumber, IvTopLn)
            If InvNumber = 0 Then
                MsgBox("Invoice max size is set to " & AllSetup0.InvPerBook0 & vbCr & "And Invoice book " & Pre & " is Full!" & vbCr & "Please change Book Prefix first.", MsgBoxStyle.Critical)
                ' When the book is full, the user types another prefix and the search for a free
                ' slot repeats. A blank entry ends the program. Syncfile0 is updated so later
                ' invoices in this run use the new book too.
                Pre = Trim(InputBox("Current Book is " & Pre & vbCr & " Enter Book Prefix to save to!", Pre))
                If Pre = "" Then
                    MsgBox("The Sync Program will now close Please redo Sync when errors are fixed", MsgBoxStyle.Critical, "Close Program")
                    End
                End If
                If IvTopRec0.Stat0 = "Q" Or IvTopRec0.Stat0 = "E" Then
                    Syncfile0.QuotePre0 = Pre
                Else
                    Syncfile0.invPre0 = Pre
                End If
                GoTo HERE
            End If
            IvTopRec0.pda0 = Pre & InvNumber.ToString
            oldinvtot = 0
        Else
            Pre = Mid(IvTopRec0.pda0, 1, 1)
            InvNumber = CInt(Val(Mid(IvTopRec0.pda0, 2, 4)))
            ' IvTopRec0 and ivlist0 now hold the main copy that is about to be replaced.
            loadInvoice(Trim(Syncfile0.Syncpath0), Pre, InvNumber)

            custrecnum = CInt(Val(IvTopRec0.Actnum0))
            ' Points apply only to customer numbers above 1, status "P" and customers with
            ' pointYN0 "1". If the record is locked, the user is warned and it is read again
            ' before being changed. Saving it clears the lock.
            If custrecnum > 1 And IvTopRec0.Stat0 = "P" Then
                loadNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)
                If custrec0.pointYN0 = "1" Then
                    If custrec0.locktag0 = "1" Then
                        MsgBox("THIS CUSTOMER IS TAGGED AS IN USE BY ANOTHER USER PLEASE CHECK" & vbCr & "THAT NO OTHER USER HAS THIS RECORD OPEN " & vbCr & "Press OK if safe.", MsgBoxStyle.Information)
                        loadNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)
                    End If

                    ' IvTopRec0 still holds the earlier office copy, so its points are taken off
                    ' here; the posted invoice's points are added below.
                    tot1 = Val(IvTopRec0.pointBAL0)
                    custrec0.pointBAL0 = Format(Val(custrec0.pointBAL0) - tot1, "0")
                    custrec0.locktag0 = "0"
                    saveNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)
                End If
            End If

            ' Reverses the stock and sales of each line of the old main copy, one call per line up
            ' to PageLen0.
            For J = 1 To CInt(Val(IvTopRec0.PageLen0))
                ' crdate0 is read as year in chars 1 to 4 and month in chars 5 to 6, the same
                ' order saveinvToLedger builds from IYear0 and IMonth0. The last argument is 1 here
                ' for the copy being replaced and 0 below for the new one.
                AdjustStockAndSales(0, ivlist0(J), IvTopRec0.Stat0, CInt(Val(Mid(Trim(IvTopRec0.crdate0), 5, 2))), CInt(Val(Mid(Trim(IvTopRec0.crdate0), 1, 4))), 1)
            Next
            ' A "P" invoice counts its full total. Any other status counts only its part payment,
            ' matching how tot is worked out below.
            If IvTopRec0.Stat0 = "P" Then
                oldinvtot = Val(IvTopRec0.invTotal0)
            Else
                oldinvtot = Val(IvTopRec0.PartPaid0)
            End If
        End If

        ' Reloading the local invoice replaces the main copy in IvTopRec0. That is why job0 set
        ' earlier is written again here.
        loadInvoice(NetPath, CompSetup0.ivprefix0, mobRecnum)
        IvTopRec0.Jobclass0 = "2"
        IvTopRec0.pda0 = Pre & InvNumber.ToString
        IvTopRec0.job0 = "M" & Format(Val(computer), "00") & "-" & CompSetup0.ivprefix0 & mobRecnum.ToString

        ' The local record is saved with Jobclass "2" and pda0 holding the main number. A later
        ' sync of the same invoice then takes the re-send branch above. "Done" is set only for the
        ' copy written to the main book at the end.
        saveone(CompSetup0.ivprefix0 & "invtop.iv3", 0, mobRecnum, 20, IvTopLn)
        IvTopRec0.pda0 = "Done"
        fullinvtot = Val(IvTopRec0.invTotal0)

        ' Only the change is posted. A first "P" send of 120 posts 120. Re-sending it at 150 with
        ' oldinvtot 120 posts 30, and a change of 0 posts nothing.
        tot = 0
        If IvTopRec0.Stat0 = "P" Then
            tot = Val(IvTopRec0.invTotal0) - oldinvtot
        Else
            tot = Val(IvTopRec0.PartPaid0) - oldinvtot
        End If
        custrecnum = CInt(Val(IvTopRec0.Actnum0))
        If tot <> 0 Then
            saveinvToLedger(datemonth0 & "-" & dateyear0, Syncfile0.catnum0, Syncfile0.Banknum0, tot, Val(IvTopRec0.invTotal0), Trim(IvTopRec0.PaymentType0))
        End If

        custrecnum = CInt(Val(IvTopRec0.Actnum0))
        If custrecnum > 1 And IvTopRec0.Stat0 = "P" Then
            loadNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)
            If custrec0.pointYN0 = "1" Then
                If custrec0.locktag0 = "1" Then
                    MsgBox(custrec0.name0 & " IS TAGGED AS IN USE BY ANOTHER USER PLEASE CHECK" & vbCr & "THAT NO OTHER USER HAS THIS RECORD OPEN " & vbCr & "Press OK if safe.", MsgBoxStyle.Information)
                    loadNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)
                End If

                ' The new invoice's points are added, balancing the old copy's points taken off
                ' above.
                tot1 = Val(IvTopRec0.pointBAL0)
                custrec0.pointBAL0 = Format(Val(custrec0.pointBAL0) + tot1, "0")
                custrec0.locktag0 = "0"
                saveNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)
            End If
        End If

        ' The customer record is read again here because the points step above may have been
        ' skipped.
        loadNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)

        ' Last invoice and last date are stamped only when CompSetup0.lastservice0 is "1". The
        ' contact date is also stamped when lastcontact0 is "1".
        If custrecnum > 1 And CompSetup0.lastservice0 = "1" Then
            If CompSetup0.lastcontact0 = "1" Then
                custrec0.credact0 = dateday0 & "-" & datemonth0 & "-" & dateyear0
            End If
            custrec0.lastinv0 = Pre & InvNumber.ToString
            custrec0.lastdate0 = dateday0 & "-" & datemonth0 & "-" & dateyear0
            saveNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", 0, custrecnum, 10, custln)
        End If

        For J = 1 To CInt(Val(IvTopRec0.PageLen0))

            ' Mode 0 applies each line of the invoice being posted.
            AdjustStockAndSales(0, ivlist0(J), IvTopRec0.Stat0, CInt(Val(Mid(Trim(IvTopRec0.crdate0), 5, 2))), CInt(Val(Mid(Trim(IvTopRec0.crdate0), 1, 4))), 0)
        Next

        ' Writes the invoice into the main book under Pre and InvNumber.
        saveInvoice(Trim(Syncfile0.Syncpath0), Pre, InvNumber)

    End Sub

    ''' <summary>
    ''' Builds one ledger record from the current IvTopRec0, Pre, InvNumber and custrecnum, so
    ''' savetoInvoicing must have set these first. filedate0 is read as a 2-character month, a
    ''' hyphen and a 4-character year. The record goes to the "&lt;filedate0&gt;.LG3" file on the
    ''' sync path with record number 0.
    ''' </summary>
    Sub saveinvToLedger(ByVal filedate0 As String, ByVal cat As String, ByVal bank As String, ByVal amount As Decimal, ByVal fulltot As Decimal, ByVal [type] As String)

        Dim taxval As Decimal = GettaxonsubF(amount, fulltot, CDec(Val(IvTopRec0.invtaxtot0)))

        ' A category outside 101 to 150 falls back to 101. A bank outside 1 to 40 falls back to 1
        ' below.
        If Val(cat) > 150 Or Val(cat) < 101 Then cat = "101"
        LEDrec0.cat0 = Trim(Format(Val(cat), "000"))
        LEDrec0.mon0 = Strings.Left(filedate0, 2)
        ' Prefix "A" and invoice 42 give "A0042 ".
        LEDrec0.inv0 = Pre & Format(InvNumber, "0000") & " "
        LEDrec0.order0 = Trim(IvTopRec0.order0) & " "
        LEDrec0.dis0 = "Mobile-" & Trim(userCombo.Text)
        LEDrec0.nam0 = BCaseF(LCase(Trim(IvTopRec0.name0))) & " "
        LEDrec0.day0 = dateday0

        If Val(bank) < 1 Or Val(bank) > 40 Then bank = "1"
        LEDrec0.BANK0 = Trim(Format(Val(bank), "00"))

        ' The payment type is padded or cut to exactly 10 characters.
        LEDrec0.chk0 = Mid([type] & Space(10), 1, 10)
        ' An amount of 30 is stored as "00000030.00", and a tax of 4.5 as "000004.50".
        LEDrec0.RecTot0 = Trim(Format(amount, "#00000000.00"))
        LEDrec0.RecPer0 = Trim(Format(0, "#00000000.00"))
        LEDrec0.tax0 = Trim(Format(taxval, "#000000.00"))
        LEDrec0.remit0 = "  "
        LEDrec0.deposit0 = "  "
        LEDrec0.bkrec0 = "0"
        LEDrec0.crdate0 = IvTopRec0.IYear0 & IvTopRec0.IMonth0
        LEDrec0.year0 = Strings.Right(filedate0, 4)

        LEDrec0.bankname0 = " " & Space(24)
        LEDrec0.branchdep0 = " " & Space(27)
        LEDrec0.accountdep0 = " " & Space(27)
        LEDrec0.araynum0 = " "
        LEDrec0.locktag0 = "0"
        LEDrec0.reconDate0 = Space(10)
        ' Customer number 12 is stored as "00012".
        LEDrec0.AcctSuppNum0 = Format(custrecnum, "00000")
        LEDrec0.ivDaydate0 = "1"
        LEDrec0.bulkdep0 = Trim(Format(0, "#00000000.00"))
        LEDrec0.spare10 = " "

        saveNoPath(Trim(Syncfile0.Syncpath0) & filedate0 & ".LG3", 0, 0, 15, RCln)

    End Sub

    ''' <summary>
    ''' Starts the other program through loadprogram and ends this one.
    ''' </summary>
    Private Sub texitbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texitbut.Click

        loadprogram("MobInv.exe")
        Application.Exit()
        End

    End Sub
    Private Sub helpBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles helpBut.Click
        loadhelp("lapsync.htm")
    End Sub

    Private Sub Tminbut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tminbut.Click

        WindowState = FormWindowState.Minimized

    End Sub

    ''' <summary>
    ''' The path is cleared before loading, so a load that leaves the field unchanged does not show
    ''' the previous user's path.
    ''' </summary>
    Private Sub userCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles userCombo.SelectedIndexChanged

        userIndex = userCombo.SelectedIndex
        If userIndex = -1 Then Exit Sub

        Syncfile0.Syncpath0 = ""
        loadone("mobSync" & (userIndex + 1).ToString & ".fil", 0, userIndex + 1, 3, Syncln)

        StatLabel.Text = Trim(Syncfile0.Syncpath0)

    End Sub

    ''' <summary>
    ''' Opens the same help page as helpBut.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        loadhelp("lapsync.htm")
    End Sub

    ''' <summary>
    ''' Toggles the on-screen keypad. Hiding it also resets its keys.
    ''' </summary>
    Private Sub keybut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keybut.Click

        If keypad.Visible = True Then
            keypad.Visible = False
            keypad.resetkeys()
        Else
            loadkeys(Me, 0)
        End If

    End Sub

    ''' <summary>
    ''' Clicking any of the five setup text boxes shows the keypad when keysOn0 or autoKeys0 is 1.
    ''' </summary>
    Private Sub userBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pathBox.Click, userBox.Click, emailbox.Click, InvBookBox.Click, QuoteBookBox.Click
        If Val(CompSetup0.keysOn0) = 1 Or Val(CompSetup0.autoKeys0) = 1 Then
            loadkeys(Me, 0)
        End If
    End Sub

End Class
