''' <summary>
''' The rules, branches and error paths that the jobs rest on, on the sample working folder.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' The tagged invoice numbers, read from slots 1 to tagListTop of taglist.
    ''' </summary>
    Function Tagged() As Integer()
        Return taglist.Skip(1).Take(tagListTop).ToArray()
    End Function

    ''' <summary>
    ''' The office ledger for the current month, named with a two-digit month and four-digit year.
    ''' </summary>
    Function Ledger() As String
        Return Path.Combine(CurDir(), "office", Format(Now, "MM-yyyy") & ".LG3")
    End Function

    <Fact>
    Sub TaggedInvoices_ToSendAndSyncForTheUserAsSalesPersonOrServiceman()
        Dim dir = Sample()
        findInvToSync(dir & "\mobile\Ainvtop.iv3", 0, 1, IvTopLn)
        ' In the sample mobile A book, invoices 1 and 3 are the ones to send.
        Assert.Equal({1, 3}, Tagged())
        Dim book = dir & "\office\Xinvtop.iv3"
        ' Three office records: 1 is Sync with staff 01, 2 is Sync with serviceman 01, and 3 is
        ' Sent, which none of the cases below tags.
        Dim pdas = {"Sync", "Sync", "Sent"}, staff = {"01", "02", "01"}, service = {"02", "01", "01"}
        For n As Integer = 0 To 2
            cleanInvTop(IvTopRec0)
            IvTopRec0.pda0 = pdas(n)
            IvTopRec0.Staff0 = staff(n)
            IvTopRec0.ServiceMan0 = service(n)
            saveNoPath(book, 0, n + 1, 20, IvTopLn)
        Next
        usernum = 1
        ' With usernum 1 and upuser0 "0", staffserv0 "1" matches user 01 on Staff0 (record 1) and
        ' "0" matches on ServiceMan0 (record 2); upuser0 "1" tags both Sync records.
        Syncfile0.upuser0 = "0"
        Syncfile0.staffserv0 = "1"
        findInvToSync(book, 0, 2, IvTopLn)
        Assert.Equal({1}, Tagged())
        Syncfile0.staffserv0 = "0"
        findInvToSync(book, 0, 2, IvTopLn)
        Assert.Equal({2}, Tagged())
        Syncfile0.upuser0 = "1"
        findInvToSync(book, 0, 2, IvTopLn)
        Assert.Equal({1, 2}, Tagged())
    End Sub

    <Fact>
    Sub FreeInvoiceSlot_EmptyBookFullBookAndADeletedInvoice()
        Dim dir = Sample()
        ' With two invoices a book, the absent C book offers slot 1 and the two-record B book
        ' offers 0, meaning full.
        AllSetup0.InvPerBook0 = "2"
        cleanInvTop(IvTopRec0)
        FindEmptyInvoice(dir & "\office\Cinvtop.iv3", 0, InvNumber, IvTopLn)
        Assert.Equal(1, InvNumber)
        FindEmptyInvoice(dir & "\office\Binvtop.iv3", 0, InvNumber, IvTopLn)
        Assert.Equal(0, InvNumber)
        Read("office\Binvtop.iv3", 2, 20, IvTopLn)
        ' A record named "* Deleted *" is offered again, after one box that Answering answers Yes.
        IvTopRec0.name0 = "* Deleted *"
        saveNoPath(dir & "\office\Binvtop.iv3", 0, 2, 20, IvTopLn)
        cleanInvTop(IvTopRec0)
        Assert.Equal(1, Answering(Sub() FindEmptyInvoice(dir & "\office\Binvtop.iv3", 0, InvNumber, IvTopLn)))
        Assert.Equal(2, InvNumber)
    End Sub

    <Fact>
    Sub Posting_NewNumberLedgerPointsAndStockThenOnlyTheChangeOnARepost()
        Dim main = Started()
        ' Posting mobile invoice 1 gives it office number B3 and Jobclass 2, writes a ledger
        ' record of 110.00 with 10.00 tax for customer 00002, sets that customer's points to 150
        ' and takes stock to 8.
        main.savetoInvoicing(1)
        Read("mobile\Ainvtop.iv3", 1, 20, IvTopLn)
        Assert.Equal(("B3", "2", "M01-A1"), (Trim(IvTopRec0.pda0), IvTopRec0.Jobclass0, Trim(IvTopRec0.job0)))
        Assert.Equal(("101", "01", "B0003", "00000110.00", "000010.00", "00002"), (LEDrec0.cat0, LEDrec0.BANK0, Trim(LEDrec0.inv0), LEDrec0.RecTot0, Trim(LEDrec0.tax0), LEDrec0.AcctSuppNum0))
        Read("office\Anamedata.bw3", 2, 10, custln)
        Assert.Equal(("150", "B3"), (Trim(custrec0.pointBAL0), Trim(custrec0.lastinv0)))
        Assert.Equal("8/0", Tap("office"))

        ' Raising the total from 110 to 120 and posting again adds a ledger record of only the
        ' 10.00 difference, so the ledger holds two records, points go 150 + 10 = 160, and stock
        ' stays 8 because the lines did not change.
        loadInvoice(NetPath, "A", 1)
        IvTopRec0.invTotal0 = "120.00"
        IvTopRec0.pointBAL0 = "120"
        saveone("Ainvtop.iv3", 0, 1, 20, IvTopLn)
        main.savetoInvoicing(1)
        Assert.Equal("00000010.00", LEDrec0.RecTot0)
        Assert.Equal(2 * RCln, FileLen(Ledger()))
        Read("office\Anamedata.bw3", 2, 10, custln)
        Assert.Equal("160", Trim(custrec0.pointBAL0))
        Read("office\Binvtop.iv3", 3, 20, IvTopLn)
        Assert.Equal("120.00", Trim(IvTopRec0.invTotal0))
        Assert.Equal("8/0", Tap("office"))
    End Sub

    <Fact>
    Sub Posting_QuotesToTheQuoteBookAndLedgerFallBacks()
        Dim main = Started()
        ' Invoice 3 is a quote: it goes to the office Q book and writes no ledger.
        main.savetoInvoicing(3)
        Read("office\Qinvtop.iv3", 1, 20, IvTopLn)
        Assert.Equal("Brown Family", Trim(IvTopRec0.name0))
        Assert.False(File.Exists(Ledger()))
        ' A category and bank unknown to the office fall back to 101 and 01.
        Syncfile0.catnum0 = "999"
        Syncfile0.Banknum0 = "77"
        main.savetoInvoicing(1)
        Assert.Equal(("101", "01"), (LEDrec0.cat0, LEDrec0.BANK0))
    End Sub

    <Fact>
    Sub Posting_AFullOfficeBookTakesTheNewPrefixGiven()
        Dim main = Started()
        AllSetup0.InvPerBook0 = "2"
        ' With two invoices a book the B book is full; two boxes are answered, one of them an
        ' input box given C, so the prefix becomes C and the invoice is written as record 1 of the
        ' C book.
        Assert.Equal(2, Answering(Sub() main.savetoInvoicing(1), reply:="C"))
        Assert.Equal("C", Syncfile0.invPre0)
        Read("office\Cinvtop.iv3", 1, 20, IvTopLn)
        Assert.Equal("M01-A1", Trim(IvTopRec0.job0))
    End Sub

    <Fact>
    Sub StockAndSales_MoveBySaleStatus()
        Started()
        Dim line As New InvLine
        cleanInvline(line)
        line.recordNum0 = "2"
        line.FileName0 = "PARTS"
        line.Qty0 = "2"
        line.cost0 = "30"
        line.tax0 = "10"
        line.Sell0 = "55"
        ' Sale status P with a quantity of 2 takes stock from 10 to 8; the December 2026 sales
        ' land in PARTS2027.Pbs, month 12 holding quantity 2 and 100 ex tax, slot 0 holding 110
        ' sold and 60 cost (2 × 30).
        AdjustStockAndSales(0, line, "P", 12, 2026, 0)
        Assert.Equal("8/0", Tap("office"))
        NetPath = ".\office\"
        loadone("PARTS2027.Pbs", 0, 2, 24, saleLn)
        Assert.Equal(("2", "100", "110", "60"), (Trim(salefileRec0.salesmonth0(12).partsoldQut0), Trim(salefileRec0.salesmonth0(12).partSoldEx0), Trim(salefileRec0.salesmonth0(0).partsold0), Trim(salefileRec0.salesmonth0(0).partcost0)))
        ' Status B adds the 2 to back orders without moving stock, and Q moves nothing.
        AdjustStockAndSales(0, line, "B", 12, 2026, 0)
        Assert.Equal("8/2", Tap("office"))
        AdjustStockAndSales(0, line, "Q", 12, 2026, 0)
        Assert.Equal("8/2", Tap("office"))
        ' A last argument of 1 puts the 2 back in stock, 8 to 10.
        AdjustStockAndSales(0, line, "P", 12, 2026, 1)
        Assert.Equal("10/2", Tap("office"))
        line.linkQty0 = "3"
        ' With linkQty 3 stock falls by 2 × 3 = 6, from 10 to 4.
        AdjustStockAndSales(0, line, "P", 12, 2026, 0)
        Assert.Equal("4/2", Tap("office"))
    End Sub

    <Fact>
    Sub CustomerMerge_ChangedKeptOnYesAndNewRenumberedWithItsInvoices()
        Started()
        ' One box asks about the changed customer; Yes keeps the mobile phone, and the new mobile
        ' customer is added as 00005 with its memo and contacts.
        Assert.Equal(1, Answering(Sub() mobLoadcust("Anamedata.bw3", 0, custln)))
        Read("office\Anamedata.bw3", 3, 10, custln)
        Assert.Equal("5550 9999", Trim(custrec0.ph0))
        Read("office\Anamedata.bw3", 5, 10, custln)
        Assert.Equal(("00005", "Brown Family"), (custrec0.custnum0, Trim(custrec0.name0)))
        NetPath = ".\office\"
        loadone("ANameMemo.bw1", 0, 3, 11, 256)
        Assert.StartsWith("New mobile number", memo0.TextMemo0)
        ' The contact lines are sized to five before the read fills them.
        ReDim contactaray0.cLine0(4)
        loadone("ANamecont.bw1", 0, 5, 13, 750)
        Assert.Equal("Mary Brown", Trim(contactaray0.cLine0(0).contactname0))
        Read("mobile\Ainvtop.iv3", 3, 20, IvTopLn)
        ' The mobile invoice of the new customer now carries the customer number 5.
        Assert.Equal("5", Trim(IvTopRec0.Actnum0))
    End Sub

    <Fact>
    Sub CustomerMerge_ChangedLeftAsItWasOnNo()
        Started()
        ' Answering No leaves the office phone as it was.
        Answering(Sub() mobLoadcust("Anamedata.bw3", 0, custln), yes:=False)
        Read("office\Anamedata.bw3", 3, 10, custln)
        Assert.Equal("5550 2222", Trim(custrec0.ph0))
    End Sub

    <Fact>
    Sub BookPrefix_StepsThroughDigitsAndLetters()
        Dim main = Started()
        main.editUserBut.PerformClick()
        ' Down counts up (5 to 6, 9 to A, Y to Z, Z wraps to A) and Up counts down (0 to Z, A
        ' wraps to Z); any other character resets to A.
        For Each stepcase In {("bookDnBut", "5", "6"), ("bookDnBut", "9", "A"), ("bookDnBut", "Y", "Z"), ("bookDnBut", "Z", "A"), ("bookDnBut", "*", "A"),
                              ("BookUpbut", "5", "4"), ("BookUpbut", "0", "Z"), ("BookUpbut", "B", "A"), ("BookUpbut", "A", "Z"), ("BookUpbut", "*", "A")}
            Syncfile0.invPre0 = stepcase.Item2
            CType(main.Controls.Find(stepcase.Item1, True)(0), Button).PerformClick()
            Assert.Equal(stepcase.Item3, main.InvBookBox.Text)
        Next
        Syncfile0.QuotePre0 = "9"
        main.QtDnBut.PerformClick()
        Assert.Equal("A", main.QuoteBookBox.Text)
        Syncfile0.QuotePre0 = "0"
        main.qtUpBut.PerformClick()
        Assert.Equal("Z", main.QuoteBookBox.Text)
    End Sub

    <Fact>
    Sub SyncPin_RightWrongEmptyExitZeroAndKeepUnlocked()
        Started()
        pinSetup0.pinRemote0 = "1234"
        pinSetup0.pinChangeiv0 = "4321"
        Dim dialog = Forms.PasswordForm
        ' A wrong or empty PIN sets password to 0 and closes the dialog; the spaces around the
        ' right PIN are trimmed, so 13 stays.
        For Each entry In {("9999", 0), ("", 0), (" 1234 ", 13)}
            password = 13
            dialog.Show()
            dialog.PasswordBox.Text = entry.Item1
            dialog.OK_Button.PerformClick()
            Assert.False(dialog.Visible)
            Assert.Equal(entry.Item2, password)
        Next
        password = 13
        dialog.Show()
        dialog.Exit_Button.PerformClick()
        Assert.Equal(0, password)
        ' With password at 12 the unlock box shows, and the change-invoice PIN with it ticked sets
        ' pinUnlocked to 1.
        password = 12
        dialog.Show()
        Assert.True(dialog.unlockck.Visible)
        dialog.unlockck.Checked = True
        dialog.PasswordBox.Text = "4321"
        dialog.OK_Button.PerformClick()
        Assert.Equal(1, pinUnlocked)
        ' Unlocking does not skip the dialog when password is 13.
        password = 13
        dialog.Show()
        Assert.True(dialog.Visible)
        dialog.Exit_Button.PerformClick()
        password = 12
        ' As the start shows it: unlocked, or with a zero PIN, the dialog ends without a prompt.
        Forms.PasswordForm = Nothing
        ' A new dialog with password 12 and pinUnlocked set ends before asking, so nothing is
        ' answered.
        Assert.Equal(0, Answering(Sub() Forms.PasswordForm.ShowDialog(), pin:="4321"))
        pinUnlocked = 0
        ' A sync PIN of 0000 also ends the dialog unasked and leaves password at 13.
        pinSetup0.pinRemote0 = "0000"
        password = 13
        Assert.Equal(0, Answering(Sub() Forms.PasswordForm.ShowDialog(), pin:="1234"))
        Assert.Equal(13, password)
    End Sub

    <Fact>
    Sub SyncPin_AWrongPinHandsOverAndEnds()
        Dim dir = Sample()
        SetPins("1111", "1234")
        ' A wrong sync PIN at the start still starts mobile invoicing, then the program ends.
        Assert.Contains("MobInv.exe (mobile invoicing stand-in) started", RunChild(dir, "-", "9999"))
    End Sub

    <Fact>
    Sub Settings_FallBacksInLoadSetups()
        Dim main = Started()
        ' With the mobile InvSetup1.fil gone, loadsetups shows one box and writes it again from
        ' InvSetup.fil; the empty prefix list takes the prefix C, 50 invoices a book becomes 1000,
        ' and the empty job name becomes Job No.
        File.Delete(Path.Combine(CurDir(), "mobile", "InvSetup1.fil"))
        CompSetup0.ivprelist0 = ""
        CompSetup0.ivprefix0 = "C"
        saveone("InvSetup.fil", 0, 1, 7, compsetupln)
        AllSetup0.InvPerBook0 = "50"
        AllSetup0.InvjobName0 = ""
        saveone("AllSetup.fil", 0, 1, 6, SUln)
        Assert.Equal(1, Answering(Sub() main.loadsetups()))
        Assert.True(File.Exists(Path.Combine(CurDir(), "mobile", "InvSetup1.fil")))
        Assert.Equal("C", Trim(CompSetup0.ivprelist0))
        Assert.Equal(("1000", "Job No."), (AllSetup0.InvPerBook0, Trim(AllSetup0.InvjobName0)))
        ' With both prefix fields empty, both become A.
        CompSetup0.ivprelist0 = ""
        CompSetup0.ivprefix0 = ""
        saveone("InvSetup1.fil", 0, 1, 7, compsetupln)
        main.loadsetups()
        Assert.Equal(("A", "A"), (Trim(CompSetup0.ivprelist0), CompSetup0.ivprefix0))
        ' A prefix of * gets one box.
        CompSetup0.ivprefix0 = "*"
        saveone("InvSetup1.fil", 0, 1, 7, compsetupln)
        Assert.Equal(1, Answering(Sub() main.loadsetups()))
    End Sub

    <Fact>
    Sub Sync_StopsWithoutAUserItsSettingsOrTheOfficeFiles()
        Dim main = Started()
        ' With no user selected the sync stops after one box.
        main.userCombo.SelectedIndex = -1
        Assert.Equal(1, Answering(Sub() main.syncBut.PerformClick()))
        ' With GarroNex.dat gone two boxes are shown and nothing is posted, so the office B book
        ' keeps its two records.
        File.Delete(Path.Combine(CurDir(), "office", "GarroNex.dat"))
        main.userCombo.SelectedIndex = 0
        Assert.Equal(2, Answering(Sub() main.syncBut.PerformClick()))
        Assert.Equal(2 * IvTopLn, FileLen(Path.Combine(CurDir(), "office", "Binvtop.iv3")))
        ' A user with no saved sync settings gets one box and the settings panel opens.
        main.userCombo.SelectedIndex = 1
        Assert.Equal(1, Answering(Sub() main.syncBut.PerformClick()))
        Assert.True(main.setupPanel.Visible)
    End Sub

    <Fact>
    Sub Sync_StopsAtAFullMobileBook()
        Dim main = Started()
        ' With three invoices a book the sync still posts B3, but the mobile book stays at three
        ' records, so the office invoice that would be record 4 is not brought down.
        AllSetup0.InvPerBook0 = "3"
        Answering(Sub() main.syncBut.PerformClick())
        Read("office\Binvtop.iv3", 3, 20, IvTopLn)
        Assert.Equal("M01-A1", Trim(IvTopRec0.job0))
        Assert.Equal(3 * IvTopLn, FileLen(Path.Combine(CurDir(), "mobile", "Ainvtop.iv3")))
    End Sub
End Class
