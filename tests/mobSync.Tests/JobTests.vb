Imports System.Reflection

''' <summary>
''' One test for each job of the program, run on the sample working folder of stubs/.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' Text that the MobInv.exe module writes when it starts; finding it in a child's output shows
    ''' that mobSync ran that program.
    ''' </summary>
    Const HandOver As String = "MobInv.exe (mobile invoicing stand-in) started"

    <Fact>
    Sub Start_ReadsTheCompanyAndFillsTheWindow()
        ' Started clears the globals and form instances, builds a fresh sample folder and shows
        ' the main window, so these values come from that window's load; NetPath is left on the
        ' mobile subfolder.
        Dim main = Started()
        Assert.Equal(".\mobile\", NetPath)
        Assert.Equal("Sample Plumbing Pty Ltd", main.biznamelabel.Text)
        Assert.Equal("01 - Bob Mobile    ", main.userCombo.Items(0))
        Assert.Equal(0, main.userCombo.SelectedIndex)
        Assert.Equal("101 - Sales", main.catCombo.Items(0))
        Assert.Equal("01 - Cheque Account", main.bankCombo.Items(0))
        Assert.Equal(" Do Sync From Book M01-A", main.syncBut.Text)
        Assert.Equal("Jones Building", Trim(custaray0(2).name0))
    End Sub

    <Fact>
    Sub SyncPin_TheRightPinGoesOn()
        Sample()
        SetPins("1111", "1234")
        ' The main window's start shows the PIN dialog, and the timer inside Answering types 1234
        ' into it; exactly one answer is expected.
        Assert.Equal(1, Answering(Sub()
                                      Forms.mainForm.Show()
                                      Application.DoEvents()
                                  End Sub, pin:="1234"))
        ' A right PIN leaves password at 13, and pinUnlocked stays 0 because the unlock box was
        ' never ticked.
        Assert.Equal(13, password)
        Assert.Equal(0, pinUnlocked)
        Assert.True(Forms.mainForm.Visible)
    End Sub

    <Fact>
    Sub DefaultUser_IsSelectedAtTheNextStart()
        Dim main = Started()
        main.userCombo.SelectedIndex = 1
        main.dfUserBut.PerformClick()
        ' Setting a default form instance to Nothing disposes it, so the next use builds a new
        ' window whose load must pick the saved default user, index 1.
        Forms.mainForm = Nothing
        Forms.mainForm.Show()
        Assert.Equal(1, Forms.mainForm.userCombo.SelectedIndex)
    End Sub

    <Fact>
    Sub UserSettings_AreShownSteppedAndSaved()
        Dim main = Started()
        main.editUserBut.PerformClick()
        Assert.True(main.setupPanel.Visible)
        Assert.Equal("Bob Mobile", main.userBox.Text)
        main.emailbox.Text = "bob@office.example"
        main.pathBox.Text = ".\office\"
        main.staffservCk.Checked = True
        main.catCombo.SelectedIndex = 1
        ' bookDnBut steps the invoice prefix from B to C and qtUpBut steps the quote prefix from Q
        ' to P; both are saved to the user's record 1 in mobSync1.fil.
        main.bookDnBut.PerformClick()
        main.qtUpBut.PerformClick()
        main.saveBut.PerformClick()
        Assert.False(main.setupPanel.Visible)
        Read("mobile\mobSync1.fil", 1, 3, Syncln)
        Assert.Equal(".\office\", Trim(Syncfile0.Syncpath0))
        Assert.Equal("102", Syncfile0.catnum0)
        Assert.Equal("C", Syncfile0.invPre0)
        Assert.Equal("P", Syncfile0.QuotePre0)
        ' A ticked staffservCk is stored as "0".
        Assert.Equal("0", Syncfile0.staffserv0)
        LOADFile("UserName6.fil", 0, 4, Userln)
        ' The address comes back with the first letter of each part capitalised.
        Assert.Equal("Bob@office.Example", Trim(User0(1).userEmail0))
    End Sub

    <Fact>
    Sub Sync_PostsTheMobileWorkAndBringsTheOfficeInvoicesDown()
        Dim dir = Sample()
        ' The sync ends the program, so it runs in a child process; the checks below read the
        ' files that child left in the folder.
        Assert.Contains(HandOver, RunChild(dir, "syncBut"))
        Read("office\Anamedata.bw3", 3, 10, custln)
        Assert.Equal("5550 9999", Trim(custrec0.ph0))
        Read("office\Anamedata.bw3", 5, 10, custln)
        Assert.Equal("Brown Family", Trim(custrec0.name0))
        Read("office\Binvtop.iv3", 3, 20, IvTopLn)
        Assert.Equal("M01-A1", Trim(IvTopRec0.job0))
        Read("office\Anamedata.bw3", 2, 10, custln)
        Assert.Equal("150", Trim(custrec0.pointBAL0))
        Assert.Equal("B3", Trim(custrec0.lastinv0))
        ' The ledger file is named by the current month and year and holds the posted invoice
        ' number B0003.
        Assert.Contains("B0003", File.ReadAllText(Path.Combine(dir, "office", Format(Now, "MM-yyyy") & ".LG3")))
        Read("office\Qinvtop.iv3", 1, 20, IvTopLn)
        Assert.Equal("5", Trim(IvTopRec0.Actnum0))
        Read("mobile\Ainvtop.iv3", 1, 20, IvTopLn)
        Assert.Equal("B3", Trim(IvTopRec0.pda0))
        Assert.Equal("2", IvTopRec0.Jobclass0)
        Read("mobile\Ainvtop.iv3", 4, 20, IvTopLn)
        Assert.Equal("Office Only Pty", Trim(IvTopRec0.name0))
        Read("office\Binvtop.iv3", 1, 20, IvTopLn)
        Assert.Equal("Sent", Trim(IvTopRec0.pda0))
        ' The mobile PARTS file now shows the office stock figures, 8 in stock and 0 on back
        ' order.
        Assert.Equal("8/0", Tap("mobile"))

        ' A failed copy stops the sync before anything is posted, and it does not report done.
        dir = Sample()
        ' Without this file the sync stops before posting, so mobile invoice 1 keeps Jobclass 1
        ' and MobInv.exe is not started.
        File.Delete(Path.Combine(dir, "office", "catnames.fil"))
        Assert.DoesNotContain(HandOver, RunChild(dir, "syncBut"))
        Read("mobile\Ainvtop.iv3", 1, 20, IvTopLn)
        Assert.Equal("1", IvTopRec0.Jobclass0)
    End Sub

    <Fact>
    Sub Exit_HandsOverToMobileInvoicing()
        Dim dir = Sample()
        ' The child's working folder is dir, so the program it starts reports dir as its current
        ' folder.
        Assert.Contains(HandOver & " in " & dir, RunChild(dir, "texitbut"))
    End Sub

    <Fact>
    Sub Help_OpensThePageInTheWorkingFolder()
        Dim main = Started()
        Answering(Sub() main.helpBut.PerformClick())
        ' The help button sets Rub to the page under the current folder; Answering closes any box
        ' the click opens.
        Assert.Equal(CurDir() & "\help\lapsync.htm", Rub)
        Assert.True(File.Exists(Rub))
    End Sub

    <Fact>
    Sub Minimise_MinimisesTheWindow()
        Dim main = Started()
        main.Tminbut.PerformClick()
        Assert.Equal(FormWindowState.Minimized, main.WindowState)
    End Sub

    <Fact>
    Sub Keypad_ShowsAtStartTypesIntoTheBoxAndHides()
        Sample()
        NetPath = ".\mobile\"
        loadone("InvSetup1.fil", 0, 1, 7, compsetupln)
        ' keysOn0 set to "1" in the mobile InvSetup1.fil makes the start show the keypad.
        CompSetup0.keysOn0 = "1"
        saveone("InvSetup1.fil", 0, 1, 7, compsetupln)
        Dim main = Forms.mainForm
        main.Show()
        Assert.True(Forms.keypad.Visible)
        main.editUserBut.PerformClick()
        main.userBox.Select(main.userBox.TextLength, 0)
        ' OnClick is protected, so reflection raises the box's Click as a tap would; the caret was
        ' put at the end first so keys append.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.userBox, {EventArgs.Empty})
        ' Worked case: j is appended, Back removes it because nothing is selected, Shift turns the
        ' letter captions to capitals, so the key now captioned R types R.
        For Each key In {"j", "Back", "Shift", "R"}
            Forms.keypad.keyPanel.Controls.OfType(Of Button)().First(Function(b) b.Text = key).PerformClick()
        Next
        Assert.Equal("Bob MobileR", main.userBox.Text)
        ' keybut hides the keypad when it shows and shows it again on the next press.
        main.keybut.PerformClick()
        Assert.False(Forms.keypad.Visible)
        main.keybut.PerformClick()
        Assert.True(Forms.keypad.Visible)
    End Sub
End Class
