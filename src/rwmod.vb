' Reads and writes the program's fixed-length record files and keeps shared in-memory records in
' step with them. The random-access routines lock a file exclusively and get its record count by
' dividing the file length by the record length. They then move one module-level buffer, picked by
' a numeric type code: the NetPath variants put the shared data folder in front of the name, while
' the NoPath variants take a full path. The scanning routines instead read the file as text
' through a shared-read stream and test character columns to find free slots, matching invoices or
' tagged records. Invoice load and save, stock and sales adjustment and the mobile customer merge
' are built from these primitives. Legacy file numbers 1 and 2 are fixed, so a routine closes its
' handle before calling another routine that opens the same number.
Option Strict Off
Option Explicit On

Imports System.IO
Module rwmod
    ''' <summary>
    ''' Fixed five-character buffer that saveone writes for type 0; the fixed length makes FilePut
    ''' write exactly five characters whatever the string holds.
    ''' </summary>
    <VBFixedString(5)> Public reci0 As String
    ''' <summary>
    ''' Set by ArraySort from its caller's argument; the sort in this module does not read it.
    ''' </summary>
    Public SortIndex As Integer
    ''' <summary>
    ''' Sorts elements start..last of arr in place, ordering them by each element's ToString text.
    ''' Keys are compared as strings, so numbers sort as text: "10" comes before "9". Indices
    ''' outside the range keep their positions.
    ''' </summary>
    Sub ArraySort(ByRef arr As Array, ByVal insortindex As Integer, ByVal start As Integer, ByVal last As Integer)
        SortIndex = insortindex
        Dim L As Integer
        L = UBound(arr)
        Dim I As Integer
        ' The key array covers the whole array so its indices line up with arr; only the slice
        ' handed to Array.Sort is reordered.
        Dim sortarray1(L) As String
        For I = 0 To L
            sortarray1(I) = arr.GetValue(I).ToString
        Next
        ' Array.Sort(keys, items, index, length) moves arr's items along with their keys; start 2
        ' and last 5 give length 4, sorting indices 2 to 5.
        System.Array.Sort(sortarray1, arr, start, last - start + 1)
    End Sub
    ''' <summary>
    ''' Reads or overwrites a whole text file under NetPath; on read the text comes back through
    ''' textstr.
    ''' </summary>
    Sub loadfiletext(ByVal openname As String, ByRef textstr As String, ByVal rw As Integer) 'rw=0 read rw=1 write
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        If rw = 0 Then
            textstr = My.Computer.FileSystem.ReadAllText(NetPath & openname)
        Else
            ' False means the file is replaced, not appended to.
            My.Computer.FileSystem.WriteAllText(NetPath & openname, textstr, False)
        End If
        Exit Sub
errorh:
        ' Lock errors are retried silently after a one-second pause, and the sixth one asks the
        ' user. vbOKCancel + vbYesNo adds up to 5, the Retry/Cancel button set, so the Retry
        ' comparison can succeed. Cancel falls through to the failure message.
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(NetPath & openname & " is " & [Err].Description & " - " & Str([Err].Number), vbOKCancel + vbYesNo + vbSystemModal, "File locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        MsgBox(openname & " Record could not be loaded " _
        & Str(Err.Number) & " - " & [Err].Description)
    End Sub
    ''' <summary>
    ''' Writes one record to the random-access file at the full path openname, taking the source
    ''' buffer by typ, and returns the file's record count in endi. Types 15 and 23 append after the
    ''' last record instead of using rcnum, and type 23 hands the new record number back through
    ''' rcnum.
    ''' </summary>
    Sub saveNoPath(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        ' OpenShare.LockReadWrite holds the file exclusively until FileClose, so other users hit
        ' the lock errors handled below. File number 1 is fixed, so no caller may have #1 open.
        FileOpen(1, openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        ' The record count is file length over record length, rounded by Format: 1000 bytes with
        ' ln 256 gives 3.9, formatted as "4", so a trailing partial record counts as a record.
        endi = Val(Format(LOF(1) / ln, "0"))
        If typ = 3 Then FilePut(1, IvTopRec0, rcnum)
        If typ = 10 Then FilePut(1, custrec0, rcnum)
        If typ = 11 Then FilePut(1, memo0, rcnum)
        If typ = 12 Then FilePut(1, notes0, rcnum)
        If typ = 13 Then FilePut(1, contactaray0.cLine0, rcnum)
        ' Appends: with endi 4 the record goes to slot 5.
        If typ = 15 Then FilePut(1, LEDrec0, endi + 1)
        If typ = 20 Then FilePut(1, IvTopRec0, rcnum)
        If typ = 21 Then FilePut(1, IvBot10.line0, rcnum)
        If typ = 22 Then FilePut(1, IvBot20.line0, rcnum)
        If typ = 23 Then
            FilePut(1, IvBot20.line0, endi + 1)
            ' Reports the appended slot so the caller can store it, as saveInvoice does for the
            ' page-2 record.
            rcnum = endi + 1
        End If
        FileClose(1)
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        ' On failure endi is zeroed, so callers can tell nothing was written.
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be saved " _
        & Str(Err.Number) & " - " & [Err].Description, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.SystemModal, " savenopath sub")
    End Sub
    ''' <summary>
    ''' Random-access read counterpart of saveNoPath for a full path; typ picks the global buffer
    ''' that FileGet fills from record rcnum. A missing file returns endi 0 and leaves every buffer
    ''' untouched, so the caller still sees what the buffer held before.
    ''' </summary>
    Public Sub loadNoPath(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        ' Checked before FileOpen, because Random mode would otherwise create an empty file.
        If Not File.Exists(openname) Then
            endi = 0
            Exit Sub
        End If
        FileOpen(1, openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        endi = Val(Format(LOF(1) / ln, "0"))
        If typ = 2 Then FileGet(1, Utilfile0, rcnum)
        If typ = 6 Then FileGet(1, IvTopTemp0, rcnum)
        If typ = 10 Then FileGet(1, custrec0, rcnum)
        If typ = 20 Then FileGet(1, IvTopRec0, rcnum)
        If typ = 21 Then FileGet(1, IvBot10.line0, rcnum)
        If typ = 22 Then FileGet(1, IvBot20.line0, rcnum)
        FileClose(1)
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " _
        & Str(Err.Number) & " - " & [Err].Description & " loadNoPath", MsgBoxStyle.OkOnly, Nothing)
    End Sub
    ''' <summary>
    ''' Reads one record from a file under NetPath into the buffer chosen by typ. It is also how
    ''' callers learn a file's record count, since typ 0 reads nothing. Types 4 and 5 use rcnum as
    ''' both array index and record number, so HEAD0(3) is filled from record 3.
    ''' </summary>
    Public Sub loadone(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        If Not File.Exists(NetPath & openname) Then
            endi = 0
            Exit Sub
        End If
        FileOpen(1, NetPath & openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        ' Type 0 is a count-only call. The single-line If closes the file and leaves when the file
        ' is empty; otherwise type 0 matches no branch below and just reaches FileClose.
        If endi = 0 And typ = 0 Then FileClose(1) : Exit Sub
        If typ = 1 Then FileGet(1, partrec0, rcnum)
        If typ = 3 Then FileGet(1, Syncfile0, rcnum)
        If typ = 4 Then FileGet(1, User0(rcnum), rcnum)
        If typ = 5 Then FileGet(1, HEAD0(rcnum), rcnum)
        If typ = 6 Then FileGet(1, AllSetup0, rcnum)
        If typ = 7 Then FileGet(1, CompSetup0, rcnum)
        If typ = 9 Then FileGet(1, CHECKcust0, rcnum)
        If typ = 10 Then FileGet(1, custrec0, rcnum)
        If typ = 11 Then
            ' Record 1 of the memo file is not read; the memo is set to two spaces instead, so
            ' loading record 1 always yields a blank memo.
            If rcnum = 1 Then
                memo0.TextMemo0 = "  "
            Else
                FileGet(1, memo0, rcnum)
            End If
        End If
        If typ = 12 Then
            ' Same rule for notes: record 1 comes back as two spaces.
            If rcnum = 1 Then
                notes0.TextNotes0 = "  "
            Else
                FileGet(1, notes0, rcnum)
            End If
        End If
        If typ = 13 Then FileGet(1, contactaray0.cLine0, rcnum)
        If typ = 14 Then FileGet(1, custbank0, rcnum)
        If typ = 20 Then FileGet(1, IvTopRec0, rcnum)
        If typ = 21 Then FileGet(1, IvBot10.line0, rcnum)
        If typ = 22 Then FileGet(1, IvBot20.line0, rcnum)
        If typ = 23 Then FileGet(1, linkpartrec0, rcnum)
        If typ = 24 Then FileGet(1, salefileRec0.salesmonth0, rcnum)
        If typ = 25 Then FileGet(1, Buildrec0, rcnum)
        If typ = 26 Then FileGet(1, pinSetup0, rcnum)
        FileClose(1)
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " _
        & Str(Err.Number) & " - " & [Err].Description & " loadone", MsgBoxStyle.OkOnly, Nothing)
    End Sub
    ''' <summary>
    ''' NetPath-relative writer with the widest set of type codes. It mirrors saveNoPath, including
    ''' the append behaviour of types 15 and 23, and adds arrays indexed by rcnum for types 4, 5, 8
    ''' and 25.
    ''' </summary>
    Public Sub saveone(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        FileOpen(1, NetPath & openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        ' endi is taken before the write, so after an append the file holds endi + 1 records while
        ' endi still shows the old count.
        endi = Format(LOF(1) / ln, "0")
        ' Type 0 writes the fixed five-character reci0.
        If typ = 0 Then FilePut(1, reci0, rcnum)
        If typ = 1 Then FilePut(1, partrec0, rcnum)
        If typ = 3 Then FilePut(1, Syncfile0, rcnum)
        If typ = 4 Then FilePut(1, User0(rcnum), rcnum)
        If typ = 5 Then FilePut(1, HEAD0(rcnum), rcnum)
        If typ = 6 Then FilePut(1, AllSetup0, rcnum)
        If typ = 7 Then FilePut(1, CompSetup0, rcnum)
        If typ = 8 Then FilePut(1, bank0(rcnum), rcnum)
        If typ = 10 Then FilePut(1, custrec0, rcnum)
        If typ = 11 Then FilePut(1, memo0, rcnum)
        If typ = 12 Then FilePut(1, notes0, rcnum)
        If typ = 14 Then FilePut(1, custbank0, rcnum)
        If typ = 15 Then FilePut(1, LEDrec0, endi + 1)
        If typ = 20 Then FilePut(1, IvTopRec0, rcnum)
        If typ = 21 Then FilePut(1, IvBot10.line0, rcnum)
        If typ = 22 Then FilePut(1, IvBot20.line0, rcnum)
        If typ = 23 Then
            FilePut(1, IvBot20.line0, endi + 1)
            rcnum = endi + 1
        End If
        If typ = 24 Then FilePut(1, salefileRec0.salesmonth0, rcnum)
        If typ = 25 Then FilePut(1, hotkey0(rcnum), rcnum)
        If typ = 26 Then FilePut(1, pinSetup0, rcnum)
        FileClose(1)
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(NetPath & openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be saved (saveone) " _
        & Str(Err.Number) & " - " & [Err].Description & " saveone", MsgBoxStyle.OkOnly, Nothing)
    End Sub
    ''' <summary>
    ''' Applies one invoice line to the part's yearly sales record and to its stock record. AddTo 0
    ''' adds the line and any other value subtracts it, so calls with 0 and then 1 for the same line
    ''' leave both files as they were. The line's recordNum0 addresses the same record number in
    ''' both the .Pbs and .Pbr files under Syncpath0.
    ''' </summary>
    Public Sub AdjustStockAndSales(ByVal musthaveCk As Integer, ByVal invLinedata0 As InvLine, ByVal stat As String, ByVal monthin As Integer, ByVal yearin As Integer, ByVal AddTo As Integer)
        Dim rc As Integer
        Dim salePNum As String
        Dim qty As Decimal
        Dim ex As Decimal
        Dim GST As Decimal
        Dim inxyear As Integer

        rc = 0
        ' Lines with no part file name, or whose name starts with a NUL character, change nothing.
        If Trim(invLinedata0.FileName0) = "" Or Mid(invLinedata0.FileName0, 1, 1) = Chr(0) Then Exit Sub
        ' Status Q or E changes nothing. An empty stat also exits, because InStr returns 1 when
        ' the searched-for string is empty.
        If InStr("QE", stat) > 0 Then Exit Sub
        qty = 0
        ' A linked quantity multiplies the line quantity: linkQty0 6 and Qty0 2 give qty 12. A
        ' zero or blank linkQty0 leaves qty at Qty0.
        If Val(invLinedata0.linkQty0) <> 0 Then
            qty = Val(invLinedata0.linkQty0) * Val(invLinedata0.Qty0)
        Else
            qty = Val(invLinedata0.Qty0)
        End If
        Dim sell As Decimal = Val(invLinedata0.Sell0)
        GST = GetTaxF(Val(invLinedata0.cost0), sell, Val(invLinedata0.tax0), Val(invLinedata0.TaxBeforMarkup0))
        ' The ex-tax amount is (sell - GST) times the line's own Qty0, not the linked qty, and the
        ' format rounds it to at most four decimals: sell 11, GST 1 and Qty0 3 give 30.
        ex = Val(Format((sell - GST) * CDec(Val(invLinedata0.Qty0)), "0.00##"))
        inxyear = taxYearF(monthin, yearin)

        ' One sales file per part per tax year: the year number from taxYearF is added to the part
        ' file name.
        salePNum = Trim(invLinedata0.FileName0) & inxyear.ToString & ".Pbs"
        On Error GoTo errorh
        FileOpen(1, Trim(Syncfile0.Syncpath0) & salePNum, OpenMode.Random, , OpenShare.LockReadWrite, saleLn)
        ' The month array is sized to 13 slots, 0 to 12, before FileGet reads into it. Slot 0
        ' carries the year total and slot monthin that month, and each change below is applied to
        ' both.
        ReDim salefileRec0.salesmonth0(12)

        FileGet(1, salefileRec0.salesmonth0, CInt(Val(invLinedata0.recordNum0)))
        If AddTo = 0 Then
            ' Both totals move by the same amounts: qty 12 at cost 2.50 adds 30 to partcost0 in
            ' slot 0 and in slot monthin.
            salefileRec0.salesmonth0(0).partsoldQut0 = Val(salefileRec0.salesmonth0(0).partsoldQut0) + qty
            salefileRec0.salesmonth0(monthin).partsoldQut0 = Val(salefileRec0.salesmonth0(monthin).partsoldQut0) + qty
            salefileRec0.salesmonth0(0).partcost0 = Val(salefileRec0.salesmonth0(0).partcost0) + (Val(invLinedata0.cost0) * (qty))
            salefileRec0.salesmonth0(monthin).partcost0 = Val(salefileRec0.salesmonth0(monthin).partcost0) + (Val(invLinedata0.cost0) * (qty))
            salefileRec0.salesmonth0(0).partsold0 = Val(salefileRec0.salesmonth0(0).partsold0) + (sell * (qty))
            salefileRec0.salesmonth0(monthin).partsold0 = Val(salefileRec0.salesmonth0(monthin).partsold0) + (sell * (qty))
            salefileRec0.salesmonth0(0).partSoldEx0 = Val(salefileRec0.salesmonth0(0).partSoldEx0) + ex
            salefileRec0.salesmonth0(monthin).partSoldEx0 = Val(salefileRec0.salesmonth0(monthin).partSoldEx0) + ex
        Else
            ' The reversal mirrors the additions above with subtraction.
            salefileRec0.salesmonth0(0).partsoldQut0 = Val(salefileRec0.salesmonth0(0).partsoldQut0) - qty
            salefileRec0.salesmonth0(monthin).partsoldQut0 = Val(salefileRec0.salesmonth0(monthin).partsoldQut0) - qty
            salefileRec0.salesmonth0(0).partcost0 = Val(salefileRec0.salesmonth0(0).partcost0) - (Val(invLinedata0.cost0) * (qty))
            salefileRec0.salesmonth0(monthin).partcost0 = Val(salefileRec0.salesmonth0(monthin).partcost0) - (Val(invLinedata0.cost0) * (qty))
            salefileRec0.salesmonth0(0).partsold0 = Val(salefileRec0.salesmonth0(0).partsold0) - (sell * (qty))
            salefileRec0.salesmonth0(monthin).partsold0 = Val(salefileRec0.salesmonth0(monthin).partsold0) - (sell * (qty))
            salefileRec0.salesmonth0(0).partSoldEx0 = Val(salefileRec0.salesmonth0(0).partSoldEx0) - ex
            salefileRec0.salesmonth0(monthin).partSoldEx0 = Val(salefileRec0.salesmonth0(monthin).partSoldEx0) - ex
        End If
        ' The sales record is written back and closed before the part file opens, because both use
        ' file number 1.
        FilePut(1, salefileRec0.salesmonth0, CInt(Val(invLinedata0.recordNum0)))
        FileClose(1)
        salePNum = Trim(invLinedata0.FileName0) & ".Pbr"
        FileOpen(1, Trim(Syncfile0.Syncpath0) & salePNum, OpenMode.Random, , OpenShare.LockReadWrite, partln)
        Dim partrec1 As Partrec
        FileGet(1, partrec1, CInt(Val(invLinedata0.recordNum0)))
        If AddTo = 0 Then
            ' Only statuses P, N, J, L and H move stock; B moves the back-order count instead, and
            ' other statuses change neither.
            If InStr("PNJLH", stat) > 0 Then
                ' The must-have check only warns; the stock is still reduced even if it goes
                ' negative.
                If Val(partrec1.Musthave0) = 1 And musthaveCk = 1 Then
                    If Val(partrec1.Stock0) < qty Then
                        MsgBox("The Must have Stock option was Ticked and this item does not have enough stock!" & vbCr & partrec1.partnum0 & partrec1.partname0 & vbCr & "In stock -> " & partrec1.Stock0 & "Needed -> " & qty.ToString, vbExclamation, "Invoice " & Pre & InvNumber.ToString)
                    End If
                End If
                partrec1.Stock0 = (Val(partrec1.Stock0) - (qty)).ToString
            End If
            If stat = "B" Then _
            partrec1.backord0 = (Val(partrec1.backord0) + (qty)).ToString
        Else
            ' The reversal puts stock back and takes back orders off under the same status rules.
            If InStr("PNJLH", stat) > 0 Then partrec1.Stock0 = (Val(partrec1.Stock0) + (qty)).ToString
            If stat = "B" Then _
            partrec1.backord0 = (Val(partrec1.backord0) - (qty)).ToString
        End If
        FilePut(1, partrec1, CInt(Val(invLinedata0.recordNum0)))
        FileClose(1)
        Exit Sub

errorh:
        ' Lock handling as in loadfiletext; salePNum names whichever of the two files was being
        ' opened when the error struck.
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(salePNum & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        FileClose(1)
        MsgBox(salePNum & " Record could not be saved in AdjustStockAndSales" _
        & Str(Err.Number) & " - " & [Err].Description)
    End Sub

    ''' <summary>
    ''' Loads an invoice into ivlist0: slots 1 to 20 hold page 1 lines and slots 21 to 80 hold page
    ''' 2. The header and the page-1 lines share record number rcnum in their files, and the
    ''' header's Page2recnum0 points at a separate record in invbot2. The literal 0 passed for the
    ''' ByRef count is a temporary, so the counts are discarded.
    ''' </summary>
    Public Sub loadInvoice(ByVal fpath As String, ByVal Prefix As String, ByVal rcnum As Integer)
        ' The line buffers are cleared first because loadNoPath leaves them unchanged when a file
        ' is missing, which would otherwise carry the previous invoice's lines over.
        For I = 0 To 19
            cleanInvline(IvBot10.line0(I))
        Next
        For I = 0 To 59
            cleanInvline(IvBot20.line0(I))
        Next
        loadNoPath(fpath & Prefix & "invtop.iv3", 0, rcnum, 20, IvTopLn)
        loadNoPath(fpath & Prefix & "invbot.iv4", 0, rcnum, 21, IvbotLn)
        For I = 0 To 19
            ivlist0(I + 1) = IvBot10.line0(I)
        Next
        ' Page 2 is read only for invoices longer than 20 lines that already have a page-2 record;
        ' otherwise its 60 slots are blanked so they can't show stale lines.
        If Val(IvTopRec0.PageLen0) > 20 And Val(IvTopRec0.Page2recnum0) > 0 Then
            loadNoPath(fpath & Prefix & "invbot2.iv4", 0, Val(IvTopRec0.Page2recnum0), 22, Ivbot2Ln)
            For I = 0 To 59
                ivlist0(I + 21) = IvBot20.line0(I)
            Next
        Else
            For I = 0 To 59
                cleanInvline(ivlist0(I + 21))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes ivlist0 back to the three invoice files for record rcnum. The header is written last
    ''' because it records rcnum, the prefix and the page-2 record number that the append produces.
    ''' </summary>
    Public Sub saveInvoice(ByVal fpath As String, ByVal Prefix As String, ByVal rcnum As Integer)
        For I = 0 To 19
            IvBot10.line0(I) = ivlist0(I + 1)
        Next
        saveNoPath(fpath & Prefix & "invbot.iv4", 0, rcnum, 21, IvbotLn)
        If Val(IvTopRec0.PageLen0) > 20 Then
            For I = 0 To 59
                IvBot20.line0(I) = ivlist0(I + 21)
            Next
            ' Type 23 always appends, so each save of a long invoice adds a new page-2 record and
            ' J receives its number. With a file of 7 records the new one goes to 8 and the header
            ' stores "8".
            saveNoPath(fpath & Prefix & "invbot2.iv4", 0, J, 23, Ivbot2Ln)
            IvTopRec0.Page2recnum0 = J.ToString
        End If
        IvTopRec0.recordnum0 = rcnum.ToString
        IvTopRec0.IPre0 = Prefix
        saveNoPath(fpath & Prefix & "invtop.iv3", 0, rcnum, 20, IvTopLn)
    End Sub
    ''' <summary>
    ''' Finds the first free ledger record and returns its number in rcnum and endi, or the next
    ''' record past the end when none is free. A record counts as free when columns 6 to 8 read as
    ''' zero and columns 9 and 10 equal the numeric value of the file name's first two characters. A
    ''' missing file gives record 1.
    ''' </summary>
    Public Sub FindEmptyLedRec(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal ln As Integer)
        Dim rc As Integer
        Dim fi As FileInfo
        On Error GoTo errorh
        endi = 1
        fi = New FileInfo(NetPath & openname)
        If Not fi.Exists Then
            rcnum = 1
            Exit Sub
        End If
        ' A read-only stream with FileShare.ReadWrite lets the scan run while other users have the
        ' file open.
        Dim fs As New System.IO.FileStream(NetPath & openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        ' Assigning the Double ratio to an Integer rounds it to the nearest whole record.
        endi = fs.Length / ln
        Dim idx As Integer
        Dim sr As New StreamReader(fs)
        ' The array holds ln + 1 characters; ReadBlock fills the first ln, one record per pass,
        ' and Mid treats the block as a string with 1-based columns.
        Dim datablock(ln) As Char
        For idx = 1 To endi
            sr.ReadBlock(datablock, 0, ln)
            If Val(Mid(datablock, 6, 3)) = 0 And Val(Mid(datablock, 9, 2)) = Val(Left(openname, 2)) Then
                rcnum = idx
                Exit For
            End If
        Next
        ' When nothing matches, the loop ends with idx = endi + 1, which becomes the append
        ' position: 12 records with none free give rcnum 13.
        rcnum = idx
        endi = rcnum
        sr = Nothing
        fs.Close()
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        sr = Nothing
        If Not fs Is Nothing Then fs.Close()
        MsgBox(openname & Str(I) & " Record could not be loaded " _
        & [Err].Description & " FindEmptyLedRec")
        endi = 0
    End Sub
    ''' <summary>
    ''' Moves invoice headers from account oldact to act. Records are first picked by a text scan:
    ''' columns 16 to 20 must equal oldact as a number, and columns 26 to 65, upper-cased and
    ''' trimmed, must equal name, so callers pass the name upper-cased. Each match is then reloaded
    ''' into IvTopRec0, changed if its account still equals oldact, and written back to the same
    ''' record.
    ''' </summary>
    Public Sub checkActNumInv(ByVal openname As String, ByRef endi As Integer, ByVal act As Integer, ByVal name As String, ByVal oldact As Integer, ByVal ln As Integer)
        Dim dd As Integer
        Dim rc As Integer
        Dim fs As System.IO.FileStream
        Dim idx As Integer
        rc = 0
        On Error GoTo errorh
        ' The Random open is used only to get the record count; the file is closed again before
        ' the text scan.
        FileOpen(2, openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        If endi = 0 Then
            FileClose(2)
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        fs = New FileStream(openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        endi = fs.Length / ln
        ' Due is a module-level list of matching record numbers filled from index 1; dd counts
        ' them.
        ReDim Due(endi)
        Dim sr As New StreamReader(fs)
        Dim datablock(ln) As Char
        For idx = 1 To endi
            sr.ReadBlock(datablock, 0, ln)
            If Val(Mid(datablock, 16, 5)) = oldact And UCase(Trim(Mid(datablock, 26, 40))) = name Then
                dd += 1
                Due(dd) = idx
            End If
        Next
        sr = Nothing
        ' The stream is closed before the rewrite loop because loadNoPath and saveNoPath open the
        ' file with an exclusive lock, which would fail while this handle stays open.
        fs.Close()
        For idx = 1 To dd
            loadNoPath(openname, 0, Due(idx), 20, ln)
            If Val(IvTopRec0.Actnum0) = oldact Then
                IvTopRec0.Actnum0 = act.ToString
            End If
            saveNoPath(openname, 0, Due(idx), 20, ln)
        Next
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        sr = Nothing
        If Not fs Is Nothing Then fs.Close()
        FileClose(2)
        MsgBox(openname & Str(I) & " Record could not be loaded " _
        & [Err].Description & " LOADInvDueTotals")
        endi = 0
    End Sub
    ''' <summary>
    ''' Builds taglist(1..tagListTop) with the record numbers to sync. typ 1 picks records whose
    ''' column 548 reads 1, and typ 2 picks records whose columns 540 to 544 read "Sync". When
    ''' upuser0 is "0", typ 2 also needs the record's user column (545-546 or 514-515, depending on
    ''' staffserv0) to equal usernum. An empty or missing file returns endi 0 and leaves taglist as
    ''' it was.
    ''' </summary>
    Public Sub findInvToSync(ByVal openname As String, ByRef endi As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim rc As Integer
        Dim fs As System.IO.FileStream
        Dim idx As Integer
        rc = 0
        On Error GoTo errorh
        If Not File.Exists(openname) Then
            endi = 0
            Exit Sub
        End If
        FileOpen(2, openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        If endi = 0 Then
            FileClose(2)
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        fs = New FileStream(openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        endi = fs.Length / ln
        Dim sr As New StreamReader(fs)
        Dim datablock(ln) As Char
        ' taglist is sized to the record count, enough for every record to match.
        ReDim taglist(endi)
        tagListTop = 0
        For idx = 1 To endi
            sr.ReadBlock(datablock, 0, ln)
            If typ = 1 Then
                'check tag
                If Val(Mid(datablock, 548, 1)) = 1 Then
                    tagListTop = tagListTop + 1
                    taglist(tagListTop) = idx
                End If
            End If
            If typ = 2 Then
                'chk staff service
                If Val(Syncfile0.staffserv0) = 0 Then
                    'check ap
                    If Syncfile0.upuser0 = "0" And Val(Trim(Mid(datablock, 545, 2))) <> usernum Then
                        Continue For
                    End If
                End If
                'chk staff service
                If Val(Syncfile0.staffserv0) = 1 Then
                    'check ap
                    If Syncfile0.upuser0 = "0" And Val(Trim(Mid(datablock, 514, 2))) <> usernum Then
                        Continue For
                    End If
                End If

                If Trim(Mid(datablock, 540, 5)) = "Sync" Then
                    tagListTop = tagListTop + 1
                    taglist(tagListTop) = idx
                End If
            End If
        Next
        sr = Nothing
        fs.Close()
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        sr = Nothing
        If Not fs Is Nothing Then fs.Close()
        FileClose(2)
        MsgBox(openname & Str(I) & " Record could not be loaded " _
        & [Err].Description & " LOADInvDueTotals")
        endi = 0
    End Sub
    ''' <summary>
    ''' Reserves a record for a new invoice header and returns it in rcnum. An empty file takes
    ''' record 1. Otherwise a deleted, unlocked header among the last 21 records is reused. Failing
    ''' that, the header is appended, unless the file already holds InvPerBook0 records, in which
    ''' case rcnum is 0. The chosen slot is written with IvTopRec0 at once so other users see it
    ''' taken; endi is ByVal, so the count never reaches the caller.
    ''' </summary>
    Public Sub FindEmptyInvoice(ByVal openname As String, ByVal endi As Integer, ByRef rcnum As Integer, ByVal ln As Integer)
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        FileOpen(1, openname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        If endi = 0 Then
            rcnum = 1
            IvTopRec0.recordnum0 = "00001"
            IvTopRec0.locktag0 = "0"
            FilePut(1, IvTopRec0, rcnum)
            FileClose(1)
            Exit Sub
        End If
        Dim IvTopTemp0 As InvTop
        ' The scan window for endi 50 is records 30 to 50; with 15 records it starts at 1.
        If endi - 20 < 1 Then
            J = 1
        Else
            J = endi - 20
        End If
        For I = J To endi
            FileGet(1, IvTopTemp0, I)
            ' A reused slot must be marked deleted and unlocked; its number is formatted to five
            ' digits, so 7 becomes "00007".
            If UCase(Trim(IvTopTemp0.name0)) = "* DELETED *" And IvTopTemp0.locktag0 = "0" Then
                rcnum = I
                MsgBox("A Deleted Invoice was found in the last 20 Invoices!" & vbCr & "The new Invoice will be saved to " & Mid(openname, 1, 1) & rcnum.ToString, MsgBoxStyle.Information, "Save New Invoice")
                IvTopRec0.recordnum0 = Format(rcnum, "00000")
                IvTopRec0.locktag0 = "0"
                FilePut(1, IvTopRec0, rcnum)
                FileClose(1)
                Exit Sub
            End If
        Next
        ' Book full: rcnum 0 tells the caller that no slot was reserved.
        If endi >= Val(AllSetup0.InvPerBook0) Then
            rcnum = 0
            FileClose(1)
            Exit Sub
        End If
        rcnum = endi + 1
        IvTopRec0.recordnum0 = Format(rcnum, "00000")
        IvTopRec0.locktag0 = "0"
        FilePut(1, IvTopRec0, rcnum)
        FileClose(1)
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Record could not be loaded " _
             & Str(Err.Number) & " - " & [Err].Description & " FindEmptyInvoice", MsgBoxStyle.OkOnly, Nothing)
    End Sub
    Public Sub LOADFile(ByVal openname As String, ByRef endi As Integer, ByVal typ As Integer, ByVal ln As Integer)
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        endi = 1
        FileOpen(1, NetPath & openname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        ' A category file with fewer than 150 records is overwritten with 150 placeholders and the
        ' routine returns without reading, so cat0 holds the placeholders; I = 7 gives catrec0
        ' "007".
        If typ = 2 And endi < 150 Then
            For I = 1 To 150
                cat0(I).catrec0 = Right("000" & Trim(Str(I)), 3)
                cat0(I).catnam0 = "XXX" & Space(22)
                cat0(I).catgroup0 = "2"
                cat0(I).catper0 = "  0"
                cat0(I).Field10 = "   "
                cat0(I).Field20 = "   "
                cat0(I).Field30 = "   "
                cat0(I).Field40 = "   "
                cat0(I).tag0 = "0"
                FilePut(1, cat0(I), I)
            Next
            FileClose(1)
            Exit Sub
        End If
        ' Under 20 bank records, all 40 are reset. From 20 to 39, the records after the last one
        ' are written up to 40 and all 40 are then read.
        If typ = 8 And endi < 20 Then
            For I = 1 To 40
                bank0(I).bankname0 = "Bank"
                bank0(I).banklastchq0 = "0 "
                bank0(I).bankactnum0 = "0"
                bank0(I).reconlock0 = "0"
                bank0(I).bankBSB0 = "       "
                bank0(I).Expiry0 = "     "
                bank0(I).bankcode0 = "   "
                bank0(I).cardname0 = " "
                FilePut(1, bank0(I), I)
            Next
            FileClose(1)
            Exit Sub
        End If
        If typ = 8 And endi < 40 Then
            For I = endi + 1 To 40
                bank0(I).bankname0 = "Bank"
                bank0(I).banklastchq0 = "0 "
                bank0(I).bankactnum0 = "0"
                bank0(I).reconlock0 = "0"
                bank0(I).bankBSB0 = "       "
                bank0(I).Expiry0 = "     "
                bank0(I).bankcode0 = "   "
                bank0(I).cardname0 = " "
                FilePut(1, bank0(I), I)
            Next
            endi = 40
        End If
        ' An empty user file gets 50 blank users numbered "01" to "50"; endi stays 0, so the read
        ' loop does nothing and User0 keeps those defaults. Any existing user file is read as
        ' exactly 50 records.
        If typ = 4 Then
            If endi = 0 Then
                For I = 1 To 50
                    User0(I).userNum0 = Format(I, "00")
                    User0(I).username0 = Space(14)
                    User0(I).userEmail0 = Space(50)
                    User0(I).userpin0 = Space(4)
                    FilePut(1, User0(I), I)
                Next
            Else
                endi = 50
            End If
        End If
        ' Deposits are read as the endi records found; typ values with no branch here read
        ' nothing.
        For I = 1 To endi
            If typ = 2 Then FileGet(1, cat0(I), I)
            If typ = 4 Then FileGet(1, User0(I), I)
            If typ = 7 Then FileGet(1, deposit0(I), I)
            If typ = 8 Then FileGet(1, bank0(I), I)
        Next
        FileClose(1)
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        FileClose(1)
        MsgBox(openname & Str(I) & " Record could not be loaded " _
        & Str(Err.Number) & [Err].Description & " loadfiles")
        endi = 0
    End Sub
    ''' <summary>
    ''' Stores custrec0 as a new customer, reusing the first blank record from 2 upward or else
    ''' appending. A slot is reused only when both the in-memory list and the file show a blank
    ''' name, so a record another user filled after the list was loaded is not overwritten. Returns
    ''' the record number in rcnum and the new count in endi, or endi 0 when the 20000 limit is
    ''' reached.
    ''' </summary>
    Public Sub Savenewcust(ByVal openname As String, ByRef endi As Integer, ByRef rcnum As Integer, ByVal ln As Integer)
        Dim rc As Integer
        rc = 0
        On Error GoTo errorh
        FileOpen(1, openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        endi = Format(LOF(1) / ln, "0")
        rcnum = 0
        ' Record 1 is skipped; Loadcust keeps it for the cash customer.
        For I = 2 To endi
            If Trim(custaray0(I).name0) = "" Then
                FileGet(1, CHECKcust0, I)
                If Trim(CHECKcust0.name0) = "" Then
                    rcnum = I
                    Exit For
                End If
            End If
        Next
        If rcnum = 0 Then
            ' An empty file is treated as holding record 1, so the first new customer lands at
            ' record 2.
            If endi = 0 Then endi = 1
            rcnum = endi + 1
            endi = endi + 1
            If endi > 20000 Then
                MsgBox("Customer & Suppliers File is FULL 20000 only")
                FileClose(1)
                endi = 0
                Exit Sub
            End If
        End If
        ' The customer number is the record number padded to five digits: record 42 gives "00042".
        custrec0.custnum0 = Trim(Format(rcnum, "00000"))
        ' The in-memory list is updated too, so custaray0 must be sized past rcnum; Loadcust
        ' leaves 50 spare slots for this.
        custaray0(rcnum) = custrec0
        FilePut(1, custrec0, rcnum)
        FileClose(1)
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        FileClose(1)
        endi = 0
        MsgBox(openname & " Save New Cust Record could not be saved " _
        & Str(Err.Number) & " - " & [Err].Description)
    End Sub
    ''' <summary>
    ''' Fills custaray0 from the customer file under NetPath, parsing each fixed-width record by
    ''' 1-based column positions, with 50 spare slots past the record count for new customers. Slot
    ''' 1 is always replaced in memory by a cash-customer entry, whatever record 1 holds on disk.
    ''' </summary>
    Public Sub Loadcust(ByVal openname As String, ByRef endi As Integer, ByVal ln As Integer)
        Dim rc As Integer
        Dim idx As Integer
        rc = 0
        On Error GoTo errorh
        FileOpen(2, NetPath & openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        ' Files with fewer than two records are not read: memory gets only the cash customer in
        ' slot 1, nothing is written to disk, and endi is 1.
        If endi < 2 Then
            FileClose(2)
            ReDim custaray0(endi + 50) 'customersno
            ClearcustRecord()
            custrec0.custnum0 = "1"
            custrec0.name0 = "Cash Customer"
            custrec0.rate0 = "R"
            custrec0.term0 = "5"
            custrec0.md0 = "D"
            custaray0(1) = custrec0
            MsgBox("Starting a new mobile customer file", _
            MsgBoxStyle.OkOnly + _
            MsgBoxStyle.Information + _
            MsgBoxStyle.SystemModal, _
            "Invoicing")
            endi = 1
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        Dim fs As New FileStream(NetPath & openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        endi = fs.Length / ln
        Dim sr As New StreamReader(fs)
        ReDim custaray0(endi + 50)
        Dim datablock(ln) As Char
        Dim rec As String
        For idx = 1 To endi
            sr.ReadBlock(datablock, 0, ln)
            rec = datablock
            ' The customer number is rebuilt from columns 1 to 5 as a five-digit string.
            custaray0(idx).custnum0 = Trim(Format(Val(Mid(rec, 1, 5)), "00000"))
            custaray0(idx).name0 = (Mid(rec, 6, 40))
            custaray0(idx).first0 = (Mid(rec, 46, 15))
            custaray0(idx).contact0 = (Mid(rec, 61, 30))
            custaray0(idx).add0 = (Mid(rec, 91, 50))
            custaray0(idx).city0 = (Mid(rec, 141, 40))
            custaray0(idx).post0 = (Mid(rec, 181, 8))
            custaray0(idx).ph0 = (Mid(rec, 189, 14))
            custaray0(idx).fax0 = (Mid(rec, 203, 14))
            custaray0(idx).MOB0 = (Mid(rec, 217, 14))
            custaray0(idx).term0 = (Mid(rec, 231, 2))
            custaray0(idx).spare10 = (Mid(rec, 233, 16))
            custaray0(idx).code0 = (Mid(rec, 249, 16))
            custaray0(idx).pointYN0 = (Mid(rec, 265, 1))
            custaray0(idx).pointBAL0 = (Mid(rec, 266, 14))
            custaray0(idx).lastinv0 = (Mid(rec, 280, 6))
            custaray0(idx).lastdate0 = (Mid(rec, 286, 10))
            custaray0(idx).rate0 = (Mid(rec, 296, 1))
            custaray0(idx).md0 = (Mid(rec, 297, 1))
            custaray0(idx).credact0 = (Mid(rec, 298, 15))
            custaray0(idx).taxnum0 = (Mid(rec, 313, 14))
            custaray0(idx).serday0 = (Mid(rec, 327, 3))
            custaray0(idx).email0 = (Mid(rec, 330, 48))
            custaray0(idx).LINK0 = (Mid(rec, 378, 5))
            custaray0(idx).add2Tag0 = (Mid(rec, 383, 1))
            custaray0(idx).Dadd0 = (Mid(rec, 384, 50))
            custaray0(idx).Dcity0 = (Mid(rec, 434, 40))
            custaray0(idx).Dpost0 = (Mid(rec, 474, 8))
            custaray0(idx).locktag0 = (Mid(rec, 482, 1))
            custaray0(idx).doc0 = (Mid(rec, 483, 1))
            custaray0(idx).ccat0 = (Mid(rec, 484, 3))
            custaray0(idx).ActToPay0 = (Mid(rec, 487, 1))
            custaray0(idx).ActType0 = (Mid(rec, 488, 1))
            custaray0(idx).spare0 = (Mid(rec, 489, 14))
            custaray0(idx).employtag0 = (Mid(rec, 502, 1))
            custaray0(idx).contactNum0 = (Mid(rec, 503, 1))
            custaray0(idx).chTag0 = (Mid(rec, 504, 1))
            custaray0(idx).nogstTag0 = (Mid(rec, 505, 1))
            custaray0(idx).deActive0 = (Mid(rec, 506, 1))
            custaray0(idx).CredLimit0 = (Mid(rec, 507, 5))
            custaray0(idx).free0 = (Mid(rec, 512, 65))
            ' A zero or blank contact count is shown as 1.
            If Val(custaray0(idx).contactNum0) = 0 Then
                custaray0(idx).contactNum0 = "1"
            End If
        Next
        ClearcustRecord()
        custrec0.name0 = "*** Cash Customer ***"
        custrec0.rate0 = "R"
        custrec0.term0 = "5"
        custrec0.md0 = "D"
        custrec0.custnum0 = Trim(Format(1, "00000"))
        custaray0(1) = custrec0
        sr = Nothing
        fs.Close()
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        sr = Nothing
        If Not fs Is Nothing Then fs.Close()

        FileClose(2)
        MsgBox(openname & Str(I) & " Record could not be loaded " _
        & [Err].Description)
        endi = 0
    End Sub
    ''' <summary>
    ''' Merges changed and new customers from the customer file under NetPath into the customer
    ''' files under Syncpath0. Only records with a non-zero column 504 are taken: 1 marks an edit of
    ''' an existing customer, which the user confirms, and any other value marks a new one.
    ''' custaray0 is not resized here, so it must already hold the existing list.
    ''' </summary>
    Public Sub mobLoadcust(ByVal openname As String, ByRef endi As Integer, ByVal ln As Integer)
        Dim rc As Integer
        Dim idx As Integer
        rc = 0
        On Error GoTo errorh
        FileOpen(2, NetPath & openname, OpenMode.Random, , OpenShare.LockReadWrite, ln)
        endi = Format(LOF(2) / ln, "0")
        If endi < 2 Then
            FileClose(2)
            ClearcustRecord()
            custrec0.custnum0 = "1"
            custrec0.name0 = "Cash Customer"
            custrec0.rate0 = "R"
            custrec0.term0 = "5"
            custrec0.md0 = "D"
            custaray0(1) = custrec0
            MsgBox("No mobile customer file Found",
            MsgBoxStyle.OkOnly + MsgBoxStyle.Information + MsgBoxStyle.SystemModal, "Invoicing")
            endi = 1
            Exit Sub
        End If
        FileClose(2)
        endi = 1
        Dim fs As New FileStream(NetPath & openname, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, ln)
        endi = fs.Length / ln
        Dim sr As New StreamReader(fs)
        Dim datablock(ln) As Char
        Dim rec As String
        For idx = 1 To endi
            sr.ReadBlock(datablock, 0, ln)
            rec = datablock
            If Val(Mid(rec, 504, 1)) > 0 Then
                ClearcustRecord()
                custrec0.custnum0 = Trim(Format(idx, "00000"))
                custrec0.name0 = (Mid(rec, 6, 40))
                custrec0.first0 = (Mid(rec, 46, 15))
                custrec0.contact0 = (Mid(rec, 61, 30))
                custrec0.add0 = (Mid(rec, 91, 50))
                custrec0.city0 = (Mid(rec, 141, 40))
                custrec0.post0 = (Mid(rec, 181, 8))
                custrec0.ph0 = (Mid(rec, 189, 14))
                custrec0.fax0 = (Mid(rec, 203, 14))
                custrec0.MOB0 = (Mid(rec, 217, 14))
                custrec0.term0 = (Mid(rec, 231, 2))
                custrec0.spare10 = (Mid(rec, 233, 16))
                custrec0.code0 = (Mid(rec, 249, 16))
                custrec0.pointYN0 = (Mid(rec, 265, 1))
                custrec0.pointBAL0 = (Mid(rec, 266, 14))
                custrec0.lastinv0 = (Mid(rec, 280, 6))
                custrec0.lastdate0 = (Mid(rec, 286, 10))
                custrec0.rate0 = (Mid(rec, 296, 1))
                custrec0.md0 = (Mid(rec, 297, 1))
                custrec0.credact0 = (Mid(rec, 298, 15))
                custrec0.taxnum0 = (Mid(rec, 313, 14))
                custrec0.serday0 = (Mid(rec, 327, 3))
                custrec0.email0 = (Mid(rec, 330, 48))
                custrec0.LINK0 = (Mid(rec, 378, 5))
                custrec0.add2Tag0 = (Mid(rec, 383, 1))
                custrec0.Dadd0 = (Mid(rec, 384, 50))
                custrec0.Dcity0 = (Mid(rec, 434, 40))
                custrec0.Dpost0 = (Mid(rec, 474, 8))
                custrec0.locktag0 = (Mid(rec, 482, 1))
                custrec0.doc0 = (Mid(rec, 483, 1))
                custrec0.ccat0 = (Mid(rec, 484, 3))
                custrec0.ActToPay0 = (Mid(rec, 487, 1))
                custrec0.ActType0 = (Mid(rec, 488, 1))
                custrec0.spare0 = (Mid(rec, 489, 14))
                custrec0.employtag0 = (Mid(rec, 502, 1))
                custrec0.contactNum0 = (Mid(rec, 503, 1))
                ' The change flag is cleared so the record stored in the sync files is no longer
                ' marked.
                custrec0.chTag0 = " "
                custrec0.nogstTag0 = (Mid(rec, 505, 1))
                custrec0.deActive0 = (Mid(rec, 506, 1))
                custrec0.CredLimit0 = (Mid(rec, 507, 5))
                custrec0.free0 = (Mid(rec, 512, 65))
                If Val(custrec0.contactNum0) = 0 Then
                    custrec0.contactNum0 = "1"
                End If
                If Val(Mid(rec, 504, 1)) = 1 Then
                    Dim bc As String = custrec0.name0 & vbCr & custrec0.add0 & vbCr & custrec0.city0 & vbCr & "THE ABOVE CONTACT HAS CHANGED" & vbCr & "Press Yes to Keep Changers"
                    If MsgBox(bc, MsgBoxStyle.YesNo + MsgBoxStyle.Question, custrec0.name0) = MsgBoxResult.Yes Then
                        ' On Yes the edited details are kept, but balance, credit account, lock,
                        ' document and last-invoice fields are taken from the existing entry at
                        ' the same index.
                        custrec0.pointBAL0 = custaray0(idx).pointBAL0
                        custrec0.credact0 = custaray0(idx).credact0
                        custrec0.locktag0 = custaray0(idx).locktag0
                        custrec0.doc0 = custaray0(idx).doc0
                        custrec0.lastinv0 = custaray0(idx).lastinv0
                        custaray0(idx) = custrec0

                        ' The edit is written at the same record number idx in the sync customer
                        ' file. Memo, note and contact records are then copied from the NetPath
                        ' files to the same record in the sync files, each loaded into its buffer
                        ' and saved straight away.
                        saveNoPath(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", custendi, idx, 10, custln)
                        loadone("ANameMemo.bw1", 0, idx, 11, 256)
                        saveNoPath(Trim(Syncfile0.Syncpath0) & "ANameMemo.bw1", 0, idx, 11, 256)
                        loadone("ANameNote.bw1", 0, idx, 12, 2000)
                        saveNoPath(Trim(Syncfile0.Syncpath0) & "ANameNote.bw1", 0, idx, 12, 2000)
                        ' The contact buffer is sized to five lines before the array read.
                        ReDim contactaray0.cLine0(4)
                        loadone("ANamecont.bw1", 0, idx, 13, 750)
                        saveNoPath(Trim(Syncfile0.Syncpath0) & "ANamecont.bw1", 0, idx, 13, 750)
                    End If
                Else
                    Dim tempend As Integer = custendi
                    ' A copy of the count is passed so custendi changes only after the new record
                    ' is stored; Savenewcust puts the new record number in custrecnum.
                    Savenewcust(Trim(Syncfile0.Syncpath0) & "Anamedata.bw3", tempend, custrecnum, custln)
                    ' Zero means the 20000-record limit was reached; the merge stops and the
                    ' remaining records are not processed.
                    If tempend = 0 Then
                        MsgBox("file full 20000 records")
                        fs.Close()
                        Exit Sub
                    End If
                    loadone("ANameMemo.bw1", 0, idx, 11, 256)
                    saveNoPath(Trim(Syncfile0.Syncpath0) & "ANameMemo.bw1", 0, custrecnum, 11, 256)
                    loadone("ANameNote.bw1", 0, idx, 12, 2000)
                    saveNoPath(Trim(Syncfile0.Syncpath0) & "ANameNote.bw1", 0, custrecnum, 12, 2000)
                    ReDim contactaray0.cLine0(4)
                    loadone("ANamecont.bw1", 0, idx, 13, 750)
                    saveNoPath(Trim(Syncfile0.Syncpath0) & "ANamecont.bw1", 0, custrecnum, 13, 750)
                    custendi = tempend
                    ' When the new customer gets a different record number than in the source
                    ' file, invoice headers with the old number and the same name are moved to the
                    ' new one: source record 5 stored as 120 moves invoices from 5 to 120.
                    If custrecnum <> idx Then
                        checkActNumInv(NetPath & CompSetup0.ivprefix0 & "invtop.iv3", 0, custrecnum, UCase(Trim(custrec0.name0)), idx, IvTopLn)
                    End If
                End If
            End If
        Next
        ' As in Loadcust, slot 1 is reset to the cash customer at the end.
        ClearcustRecord()
        custrec0.name0 = "*** Cash Customer ***"
        custrec0.rate0 = "R"
        custrec0.term0 = "5"
        custrec0.md0 = "D"
        custrec0.custnum0 = Trim(Format(1, "00000"))
        custaray0(1) = custrec0
        sr = Nothing
        fs.Close()
        Exit Sub
errorh:
        If Err.Number = 70 Or Err.Number = 75 Then 'The process cannot access the file  because it is being used by another process"
            System.Threading.Thread.Sleep(1000)
            rc = rc + 1
            If rc = 6 Then
                If MsgBox(openname & " is " & Err.Description & " - " & Str(Err.Number), vbOKCancel + vbYesNo + vbSystemModal, "File Locked") = MsgBoxResult.Retry Then Resume
            Else
                Resume
            End If
        End If
        sr = Nothing
        If Not fs Is Nothing Then fs.Close()

        FileClose(2)
        MsgBox(openname & Str(idx) & " Record could not be loaded " _
        & [Err].Description)
        endi = 0
    End Sub
    ''' <summary>
    ''' Shows a message and returns; it does nothing else.
    ''' </summary>
    Public Sub CustRecToString()
        MsgBox("sub not used")
        Return
    End Sub
    ''' <summary>
    ''' Sets NetPath to pathnew, with a trailing backslash added, when that folder holds
    ''' Bizzwizz.dat. When the file is absent, NetPath is cleared and control falls through into the
    ''' handler below, the same path an error takes.
    ''' </summary>
    Public Sub LoadNetPath(ByVal pathnew As String)
        On Error GoTo errorh
        pathnew = Trim(pathnew)
        If Right(pathnew, 1) <> "\" Then pathnew = pathnew & "\"
        Dim fi As FileInfo
        fi = New FileInfo(pathnew & "Bizzwizz.dat")
        If Not fi.Exists Then
            NetPath = ""
        Else
            NetPath = pathnew
            If Trim(NetPath) = "" Then
                NetPath = CurDir() & "\"
            End If
            Exit Sub
        End If
errorh:
        ' Reset closes every open file before the prompt; answering No ends the program, and Yes
        ' falls back to the current directory.
        Reset()
        If MsgBox(NetPath & vbCr & "Files were not found or Network not found. " & vbCr & "Press YES to fix or change" & vbCr & "Press NO to exit", _
       MsgBoxStyle.Critical + _
       MsgBoxStyle.YesNo + _
       MsgBoxStyle.SystemModal, "Invalid Path or Network Path") <> MsgBoxResult.Yes Then End
        MsgBox("Network path has been set but not saved to the Bizz Wizz Folder " & vbCr & CurDir() & vbCr & "PLEASE Check Company Setups.", _
       MsgBoxStyle.Critical + _
       MsgBoxStyle.Question + _
       MsgBoxStyle.SystemModal, Nothing)
        NetPath = CurDir() & "\"
        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds a 16-point font from letterhead record rcnum. A blank font name becomes Times New
    ''' Roman, and each flag equal to "1" adds bold, italic or underline on top of the previous
    ''' style.
    ''' </summary>
    Private Function GetFontFromRecordf(ByVal rcnum As Integer) As Font
        Dim getf As Font
        If Trim(HEAD0(rcnum).fontname0).Equals("") Then HEAD0(rcnum).fontname0 = "Times New Roman"
        getf = New Font(Trim(HEAD0(rcnum).fontname0), 16, System.Drawing.FontStyle.Regular)
        If HEAD0(rcnum).boldtype0.Equals("1") Then getf = New Font(getf, getf.Style Or FontStyle.Bold)
        If HEAD0(rcnum).ittype0.Equals("1") Then getf = New Font(getf, getf.Style Or FontStyle.Italic)
        If HEAD0(rcnum).underline0.Equals("1") Then getf = New Font(getf, getf.Style Or FontStyle.Underline)
        Return getf
    End Function
    ''' <summary>
    ''' Loads this computer's letterhead records into HEAD0(1..18), then the images they name. On
    ''' Error Resume Next makes any failing step, such as a missing template or bitmap, be skipped
    ''' rather than stop the load.
    ''' </summary>
    Public Sub LOADHEAD()
        On Error Resume Next
        Dim datafile As FileInfo
        datafile = New FileInfo(NetPath & "lhead-" & computer & ".fil")
        ' On first run on a computer, the shared template file and pictures are copied to
        ' per-computer names, so each computer keeps its own letterhead.
        If Not datafile.Exists Then
            FileCopy(NetPath & "lhead1.fil", NetPath & "lhead-" & computer & ".fil")
            FileCopy(NetPath & "lheadpic.bmp", NetPath & "lheadpic-" & computer & ".bmp")
            FileCopy(NetPath & "lheadpic.jpg", NetPath & "lheadpic-" & computer & ".jpg")
            datafile = Nothing
        End If
        For I = 1 To 18
            loadone("lhead-" & computer & ".fil", 18, I, 5, 192)
        Next
        ' Record 1 supplies the business name and its font.
        mainForm.biznamelabel.Font = GetFontFromRecordf(1)
        mainForm.biznamelabel.Text = Trim(HEAD0(1).textdata0)
        ' Record 17 names the logo and records 13 to 16 the four payment images, relative to
        ' NetPath. A missing file blanks the name in memory and the white resource image is used
        ' instead.
        If File.Exists(NetPath & Trim(HEAD0(17).textdata0)) Then
            LogoImage = New Bitmap(NetPath & Trim(HEAD0(17).textdata0))
        Else
            HEAD0(17).textdata0 = ""
            LogoImage = New Bitmap(My.Resources.white)
        End If
        If File.Exists(NetPath & Trim(HEAD0(13).textdata0)) Then
            payImage1 = New Bitmap(NetPath & Trim(HEAD0(13).textdata0))
        Else
            HEAD0(13).textdata0 = ""
            payImage1 = New Bitmap(My.Resources.white)
        End If
        If File.Exists(NetPath & Trim(HEAD0(14).textdata0)) Then
            payImage2 = New Bitmap(NetPath & Trim(HEAD0(14).textdata0))
        Else
            HEAD0(14).textdata0 = ""
            payImage2 = New Bitmap(My.Resources.white)
        End If
        If File.Exists(NetPath & Trim(HEAD0(15).textdata0)) Then
            payImage3 = New Bitmap(NetPath & Trim(HEAD0(15).textdata0))
        Else
            HEAD0(15).textdata0 = ""
            payImage3 = New Bitmap(My.Resources.white)
        End If
        If File.Exists(NetPath & Trim(HEAD0(16).textdata0)) Then
            payImage4 = New Bitmap(NetPath & Trim(HEAD0(16).textdata0))
        Else
            HEAD0(16).textdata0 = ""
            payImage4 = New Bitmap(My.Resources.white)
        End If
    End Sub
    ''' <summary>
    ''' Returns in saveloc the first free record in the file at openname, or the record after the
    ''' last one. typ 1 treats a record as free when columns 6 to 10 read as zero; other types treat
    ''' it as free when its third character is "#". A missing file gives 1.
    ''' </summary>
    Public Sub GetSaveLoc(ByVal openname As String, ByRef saveloc As Integer, ByVal typ As Integer, ByVal ln As Integer)
        On Error GoTo errorh
        Dim endi As Integer = 1
        saveloc = 0
        Dim fi As FileInfo
        fi = New FileInfo(openname)
        If Not fi.Exists Then
            saveloc = 1
            Exit Sub
        End If
        Dim fs As New System.IO.FileStream(openname, FileMode.Open, FileAccess.Read, FileShare.Read, ln)
        endi = fs.Length / ln
        Dim sr As New StreamReader(fs)
        Dim datablock(ln) As Char
        For I = 1 To endi
            sr.ReadBlock(datablock, 0, ln)
            If typ = 1 Then
                If Val(Mid(datablock, 6, 5)) = 0 Then
                    saveloc = I
                    sr.Close()
                    fs.Close()
                    Exit Sub
                End If
            Else
                ' datablock is a 0-based Char array, so index 2 is the third character, column 3
                ' in Mid terms.
                If datablock(2) = "#" Then
                    saveloc = I
                    sr.Close()
                    fs.Close()
                    Exit Sub
                End If
            End If
        Next
        ' Warns when the next typ 1 slot would be past record 95; the slot is still returned.
        If typ = 1 And endi + 1 > 95 Then
            MsgBox("Your Invoice book is getting full!!  Download your completed jobs to the main BizzWizz program", MsgBoxStyle.Critical)
        End If
        saveloc = endi + 1
        If saveloc < 1 Then saveloc = 1
        sr.Close()
        fs.Close()
        Exit Sub
errorh:
        ' Error 70 pauses with an empty counting loop and resumes the failing statement each time
        ' it recurs. Other errors show a message and leave saveloc as it was when the error
        ' struck.
        If Err.Number = 70 Then
            Dim waitCount As Integer
            For waitCount = 1 To 1000000
            Next
            Resume
        End If
        sr = Nothing
        If Not fs Is Nothing Then fs.Close()

        MsgBox(openname & Str(I) & " Record could not be loaded " _
        & [Err].Description)
        endi = 0
    End Sub
End Module
