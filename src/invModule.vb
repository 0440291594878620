' Holds the program's shared state and record layouts: module-level fields that other code reads
' and writes directly, and fixed-width structures whose VBFixedString widths set a record size,
' with the matching Integer length kept in a companion field. It also has helpers for blanking
' records, for today's date and the tax year, for price, tax and markup arithmetic, and for small
' UI, launcher and serial-port jobs. The helpers are linked through globals. loaddate fills the
' date strings and then calls TaxYearSet, which sets the firstmonth that taxYearF and YearF read.
' cleanInvTop calls loaddate, and cleanInvline and TaxYearSet read AllSetup0. The global SortIndex
' decides what ToString returns for cust, Part1 and catarray values.
Imports System.IO.Ports
Module invModule
    Public checkstop As Integer = 0

    Public bizName As String
    ''' <summary>
    ''' Currency symbol taken from the current culture's currency format of zero: everything before
    ''' the first "0". With a format of "$0.00", IndexOf("0") is 1 and Left keeps one character,
    ''' giving "$". The value is set once, when the module is first used, so a culture change after
    ''' that is not picked up.
    ''' </summary>
    Public CY As String = Left(Format(0, "c"), Format(0, "c").IndexOf("0"))
    ''' <summary>
    ''' Two-decimal numeric format string: Format(12.5, CF) gives 12.50, using the current culture's
    ''' decimal separator.
    ''' </summary>
    Public CF As String = "0.00"
    Public taxL As String = "GST"

    Public tagCompany As Integer
    Public caseShowMsg As Integer
    Public oldinvtot As Decimal
    Public fullinvtot As Decimal
    Public A As String
    Public B As String
    Public C As String
    Public D As String
    Public Rub As String
    Public I As Integer
    Public userIndex As Integer
    Public J As Integer
    Public K As Integer
    Public P As Integer
    Public Q As Integer
    Public CNT As Integer
    Public copys As Integer
    Public cat As Integer
    Public nogst As Integer
    Public temprub As Decimal
    Public taxtot As Decimal
    Public taxxper As Decimal
    Public temptot As Decimal
    Public subtot As Decimal
    Public tot1 As Decimal
    Public tot2 As Decimal
    Public tot As Decimal
    Public Gtot As Decimal
    Public cost As Decimal
    Public TaxPer As Decimal
    Public tax As Decimal
    Public sell As Decimal
    Public qty As Decimal
    Public totsell As Decimal
    Public subtax As Decimal
    Public totcost As Decimal
    Public totTax As Decimal
    Public totlabour As Decimal
    Public labourcost As Decimal
    Public totparts As Decimal
    Public Partscost As Decimal
    Public PointsTot As Decimal
    Public PartPaid As Decimal
    Public ProfitXTaxTot As Decimal
#Region "setup Dynamic codes"
    Public usernum As Integer
    Public Row As Integer
    Public pageNum As Integer = 1
    Public newpage As Integer = 0
    Public lastrow As Integer
    Public partpay As Integer
    Public lastrecin As String
    Public catnum As Integer
    Public catexit As Integer
    Public NetPath As String
    Public computer As String
    Public pin As String
    Public custlisttype As Integer

    Public password As Integer
    Public loadtest As Integer
    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until some code ReDims them,
    ''' and indexing them before that throws.
    ''' </summary>
    Public current() As Decimal
    Public Due() As Decimal
    Public overDue() As Decimal
#End Region
    ' start of Variables
    Public FILENAME As String
    Public DocManType As Integer
    Public pinUnlocked As Integer
    Public payoptPrn As Integer
    Public printToT As Integer
    Public emailType As Integer
    Public TaxTotal As Decimal
    Public PointsTotal As Decimal
    Public ivlin As Integer
    Public emailCleantag As Integer
    Public defPrinter As String
    Public exportboxs As Integer
    Public xmlCleantag As Integer
    ' keys setup
    Public formname As Form
    Public toppos As Integer
    Public jobnum As String
    Public jobpre As String
    Public taglist() As Integer
    Public tagListTop As Integer
    '  bank balance
    Public banknum As Integer
    Public banklistindex As Integer
    Public firstmonth As Integer
    Public lastmonth As Integer
    Public taxyear As String
    '  dates used in program 
    Public todaynumber As Double
    Public todayDate0 As String
    Public datemonth0 As String
    Public datedash0 As String
    Public dateyear0 As String
    Public dateday0 As String
    ''' <summary>
    ''' The attribute fixes the width only when the string goes through the VB file functions such
    ''' as FilePut and FileGet. Assigning a value in memory neither pads nor cuts it, and loaddate
    ''' does not fill this field.
    ''' </summary>
    <VBFixedString(7)> Public filedate0 As String
    ' Variables for print
    Public listtype As Decimal
    Public listreturn As Integer
    Public invreturn As Integer
    Public finddata As String
    Public toptext As String
    Public listtot As Decimal
    Public sublisttot As Decimal
    Public listpaid As Decimal
    Public sublistpaid As Decimal
    Public listNPaid As Decimal
    Public sublistNPaid As Decimal

    Public listallnum As Integer
    Public listallindex As Integer
    Public viewtype As Integer
    Public doctype As Integer
    Public nopt As Integer
    Public SlistTot As Decimal
    Public subSlistTot As Decimal
    Public SlistProf As Decimal
    Public subSlistProf As Decimal
    Public SlistGP As Decimal
    Public subSlistGP As Decimal
    Public Slistnum As Integer
    Public Slistindex As Integer
    '############################### structur for syncfil ###############################3
    Public Structure syncfil
        <VBFixedString(150)> Dim Syncpath0 As String
        <VBFixedString(3)> Dim catnum0 As String
        <VBFixedString(2)> Dim Banknum0 As String
        <VBFixedString(1)> Dim invPre0 As String
        <VBFixedString(1)> Dim QuotePre0 As String
        <VBFixedString(1)> Dim upuser0 As String
        <VBFixedString(1)> Dim staffserv0 As String
        <VBFixedString(6)> Dim spareset0 As String
    End Structure
    Public Syncfile0 As syncfil
    ''' <summary>
    ''' Syncln is the record length paired with syncfil. It must be at least the 165 characters the
    ''' syncfil fields add up to, because a record larger than the declared length cannot be
    ''' written.
    ''' </summary>
    Public Syncln As Integer = 704

#Region "setup Utilfil "
    ' start of utilfil
    Public Structure Utilfil
        <VBFixedString(1)> Dim EmgNum0 As String
        <VBFixedString(15)> Dim serialNum0 As String
        <VBFixedString(2)> Dim ComputerNum0 As String
        <VBFixedString(1)> Dim CompanyNum0 As String
        <VBFixedString(1)> Dim windowsXP0 As String
        <VBFixedString(25)> Dim Bname10 As String
        <VBFixedString(100)> Dim Bpath10 As String
        <VBFixedString(25)> Dim Bname20 As String
        <VBFixedString(100)> Dim Bpath20 As String
        <VBFixedString(25)> Dim Bname30 As String
        <VBFixedString(100)> Dim Bpath30 As String
        <VBFixedString(25)> Dim Bname40 As String
        <VBFixedString(100)> Dim Bpath40 As String
        <VBFixedString(25)> Dim Bname50 As String
        <VBFixedString(100)> Dim Bpath50 As String
    End Structure
    Public Utilfile0 As Utilfil
    Public utln As Integer = 704
#End Region
#Region "setup AllSetup"
    ''' <summary>
    ''' Settings record whose field widths add up to exactly 1536, the value of SUln. Changing any
    ''' width shifts every later field against records already stored. A new setting therefore has
    ''' to take its characters from a spare field such as spare0 (362), notused20 (200) or sparew0
    ''' (4) to keep the total unchanged. TaxYearSet reads startmonth0, and cleanInvline reads
    ''' PointsPerDoll0 and TaxBeforMarkup0.
    ''' </summary>
    Public Structure AllSetup
        <VBFixedString(6)> Dim notUSED0 As String
        <VBFixedString(12)> Dim spare10 As String
        <VBFixedString(4)> Dim taxdefault0 As String
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(1)> Dim gstaccrual0 As String
        <VBFixedString(2)> Dim startmonth0 As String
        <VBFixedString(1)> Dim DeposCashCk0 As String
        <VBFixedString(1)> Dim DeposChqCk0 As String
        <VBFixedString(1)> Dim DeposOtherCk0 As String
        <VBFixedString(3)> Dim remitNumber0 As String

        <VBFixedString(15)> Dim noNum0 As String

        <VBFixedString(15)> Dim InvCodeName0 As String
        <VBFixedString(15)> Dim InvSpareName0 As String
        <VBFixedString(15)> Dim InvOrderName0 As String
        <VBFixedString(15)> Dim InvjobName0 As String

        <VBFixedString(4)> Dim InvPerBook0 As String
        <VBFixedString(1)> Dim PointsPerDoll0 As String
        <VBFixedString(15)> Dim OrdCodeName0 As String
        <VBFixedString(15)> Dim OrdSpareName0 As String
        <VBFixedString(4)> Dim OrdPerBook0 As String
        <VBFixedString(14)> Dim MySTaxNum0 As String


        <VBFixedString(3)> Dim deletedays0 As String
        <VBFixedString(2)> Dim interval0 As String
        <VBFixedString(1)> Dim soundAlarm0 As String
        <VBFixedString(8)> Dim card1name0 As String
        <VBFixedString(8)> Dim card2name0 As String
        <VBFixedString(8)> Dim card3name0 As String
        <VBFixedString(8)> Dim card4name0 As String
        <VBFixedString(8)> Dim card5name0 As String
        <VBFixedString(3)> Dim card1cat0 As String
        <VBFixedString(3)> Dim card2cat0 As String
        <VBFixedString(3)> Dim card3cat0 As String
        <VBFixedString(3)> Dim card4cat0 As String
        <VBFixedString(3)> Dim card5cat0 As String
        <VBFixedString(3)> Dim chequecat0 As String
        <VBFixedString(3)> Dim eftposcat0 As String
        <VBFixedString(3)> Dim cashcat0 As String
        <VBFixedString(2)> Dim card1bank0 As String
        <VBFixedString(2)> Dim card2bank0 As String
        <VBFixedString(2)> Dim card3bank0 As String
        <VBFixedString(2)> Dim card4bank0 As String
        <VBFixedString(2)> Dim card5bank0 As String
        <VBFixedString(2)> Dim chequebank0 As String
        <VBFixedString(2)> Dim eftposbank0 As String
        <VBFixedString(2)> Dim cashbank0 As String
        <VBFixedString(5)> Dim custCardPre0 As String
        <VBFixedString(1)> Dim notheldList0 As String
        <VBFixedString(1)> Dim nonStockList0 As String
        <VBFixedString(1)> Dim checkA4Page0 As String
        <VBFixedString(1)> Dim payday0 As String
        <VBFixedString(10)> Dim PayRunDate0 As String
        <VBFixedString(5)> Dim SuperCon0 As String
        <VBFixedString(5)> Dim TaxCredAct0 As String
        <VBFixedString(3)> Dim TaxCatNum0 As String
        <VBFixedString(2)> Dim TaxBankNum0 As String
        <VBFixedString(18)> Dim TaxPayRef0 As String
        <VBFixedString(12)> Dim leaveAccrual0 As String
        <VBFixedString(76)> Dim BizName0 As String
        <VBFixedString(76)> Dim BizAdd0 As String

        <VBFixedString(26)> Dim Bizcity0 As String
        <VBFixedString(3)> Dim BizState0 As String
        <VBFixedString(4)> Dim BizPcode0 As String
        <VBFixedString(23)> Dim Bizcontact0 As String
        <VBFixedString(12)> Dim BizPh0 As String
        <VBFixedString(11)> Dim abnWage0 As String
        <VBFixedString(3)> Dim abnWageBranch0 As String
        <VBFixedString(6)> Dim FBTGrossup0 As String
        <VBFixedString(6)> Dim FBTfreeMin0 As String
        <VBFixedString(200)> Dim notused20 As String
        <VBFixedString(5)> Dim LeaveLoadingThreshold0 As String
        <VBFixedString(1)> Dim chDatePrice0 As String
        <VBFixedString(1)> Dim chDateQTY0 As String
        <VBFixedString(1)> Dim NoStock0 As String
        <VBFixedString(1)> Dim SendWageTax0 As String
        <VBFixedString(1)> Dim SendWageNet0 As String
        <VBFixedString(1)> Dim SendWageSuper0 As String
        <VBFixedString(1)> Dim SendWageAdj0 As String
        <VBFixedString(4)> Dim sparew0 As String
        <VBFixedString(1)> Dim backupFold0 As String
        <VBFixedString(1)> Dim AllDaytake0 As String
        <VBFixedString(400)> Dim bankdate0 As String
        <VBFixedString(362)> Dim spare0 As String
    End Structure
    Public AllSetup0 As AllSetup
    Public SUln As Integer = 1536
#End Region
#Region "setup InvTop"
    ' start of InvTop
    Public Structure InvTop
        <VBFixedString(5)> Dim recordnum0 As String
        <VBFixedString(1)> Dim IPre0 As String
        <VBFixedString(1)> Dim Stat0 As String
        <VBFixedString(1)> Dim printStat0 As String
        <VBFixedString(2)> Dim PageLen0 As String
        <VBFixedString(5)> Dim Page2recnum0 As String
        <VBFixedString(5)> Dim Actnum0 As String
        <VBFixedString(5)> Dim LinkedActnum0 As String
        <VBFixedString(40)> Dim name0 As String
        <VBFixedString(15)> Dim first0 As String
        <VBFixedString(30)> Dim contact0 As String
        <VBFixedString(50)> Dim add0 As String
        <VBFixedString(40)> Dim city0 As String
        <VBFixedString(8)> Dim post0 As String
        <VBFixedString(50)> Dim Dadd0 As String
        <VBFixedString(40)> Dim Dcity0 As String
        <VBFixedString(8)> Dim Dpost0 As String
        <VBFixedString(1)> Dim add2tag0 As String
        <VBFixedString(1)> Dim sentEmail0 As String
        <VBFixedString(14)> Dim ph0 As String
        <VBFixedString(14)> Dim fax0 As String
        <VBFixedString(14)> Dim MOB0 As String
        <VBFixedString(2)> Dim term0 As String
        <VBFixedString(1)> Dim rate0 As String
        <VBFixedString(1)> Dim md0 As String

        <VBFixedString(2)> Dim IDay0 As String
        <VBFixedString(2)> Dim IMonth0 As String
        <VBFixedString(4)> Dim IYear0 As String
        <VBFixedString(16)> Dim order0 As String
        <VBFixedString(16)> Dim spare10 As String
        <VBFixedString(16)> Dim code0 As String
        <VBFixedString(16)> Dim job0 As String
        <VBFixedString(14)> Dim taxnum0 As String
        <VBFixedString(8)> Dim crdate0 As String
        <VBFixedString(11)> Dim invTotal0 As String
        <VBFixedString(10)> Dim PartPaid0 As String
        <VBFixedString(10)> Dim LabourTot0 As String
        <VBFixedString(10)> Dim invtaxtot0 As String
        <VBFixedString(10)> Dim ProfitXTaxTot0 As String
        <VBFixedString(14)> Dim pointBAL0 As String
        <VBFixedString(2)> Dim Staff0 As String
        <VBFixedString(1)> Dim contactnum0 As String
        <VBFixedString(10)> Dim PaymentType0 As String
        <VBFixedString(1)> Dim locktag0 As String
        <VBFixedString(1)> Dim doctag0 As String
        <VBFixedString(1)> Dim hiretag0 As String
        <VBFixedString(5)> Dim ArayRecNum0 As String
        <VBFixedString(5)> Dim time0 As String
        <VBFixedString(5)> Dim pda0 As String
        <VBFixedString(2)> Dim ServiceMan0 As String
        <VBFixedString(1)> Dim JobStat0 As String
        <VBFixedString(1)> Dim Jobclass0 As String
        <VBFixedString(4)> Dim JobHours0 As String
        <VBFixedString(48)> Dim emailIv0 As String
        <VBFixedString(40)> Dim spare0 As String
    End Structure
    ''' <summary>
    ''' One As clause covers every name before it, so IvTopRec0 and IvTopTemp0 are both InvTop
    ''' values.
    ''' </summary>
    Public IvTopRec0, IvTopTemp0 As InvTop
    Public IvAray0() As InvTop
    Public IvArayEndi As Integer
    Public IvArayRecNum As Integer
    Public ivpayaray0() As InvTop
    Public Paycount As Integer
    Public InvEndi As Integer
    Public InvNumber As Integer
    Public IvTopLn As Integer = 640
    ' Variables Used by invoices etc
    Public Pre As String
    Public newinvtag As Integer
    Public statName As String

#End Region
#Region "setup InvLine"
    '############################### structur for InvLine  ###############################3
    Public Structure InvLine
        <VBFixedString(5)> Dim recordNum0 As String
        <VBFixedString(8)> Dim FileName0 As String
        <VBFixedString(6)> Dim Qty0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(1)> Dim Points0 As String
        <VBFixedString(10)> Dim cost0 As String
        <VBFixedString(4)> Dim tax0 As String
        <VBFixedString(10)> Dim Sell0 As String
        <VBFixedString(10)> Dim Retail0 As String
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(6)> Dim bin0 As String
        <VBFixedString(6)> Dim linkQty0 As String
        <VBFixedString(1)> Dim spare0 As String
    End Structure
    ' Variables used by invoices etc

    Public plist0(), temp0() As InvLine
    ''' <summary>
    ''' A VB array bound is the upper index, so each of these holds 81 lines, indices 0 through 80.
    ''' </summary>
    Public ivlist0(80), IvListOrig0(80) As InvLine
    Public saleslistendi As Integer
    Public tempENDI As Integer


#End Region
#Region "setup ivbot1 and ivbot2"
    ' start of invoice bottom page1
    Public Structure ivbot1
        <VBFixedString(2560)> Dim line0() As InvLine
    End Structure
    Public IvBot10 As ivbot1
    Public IvbotLn As Integer = 2560
    ' start of invoice bottom page2
    Public Structure ivbot2
        <VBFixedString(80 * 96)> Dim line0() As InvLine
    End Structure
    Public IvBot20 As ivbot2
    Public Ivbot2Ln As Integer = 80 * 96
#End Region
#Region "setup InvStatementAray"
    ' start of StatemenArray
    ' Variables used by invoices screens etc
    Public Structure invStatementAray
        <VBFixedString(1)> Dim SPre0 As String
        <VBFixedString(5)> Dim SIvNum0 As String
        <VBFixedString(1)> Dim SIvAge0 As String
    End Structure
    Public invStatementAray0() As invStatementAray
    Public stateEndi As Integer
#End Region
#Region "setup memo"
    ' start of memo
    Public Structure memo
        <VBFixedString(256)> Dim TextMemo0 As String
    End Structure
    Public memo0 As memo
#End Region
#Region "setup notes"
    ' start of notes
    Public Structure notes
        <VBFixedString(2000)> Dim TextNotes0 As String
    End Structure
    Public notes0 As notes
#End Region
#Region "setup cbank"
    ' start of cbank
    Public Structure cbank
        <VBFixedString(25)> Dim CustBankName0 As String
        <VBFixedString(28)> Dim CustBankBranch0 As String
        <VBFixedString(28)> Dim CustBankActName0 As String
        <VBFixedString(30)> Dim description0 As String
        <VBFixedString(17)> Dim BsbCard0 As String
    End Structure
    Public custbank0 As cbank
#End Region
#Region "setup caray"
    ' start of caray
    Public Structure contactline
        <VBFixedString(30)> Dim contactname0 As String

        <VBFixedString(25)> Dim cposition0 As String
        <VBFixedString(14)> Dim cph0 As String
        <VBFixedString(14)> Dim cfax0 As String
        <VBFixedString(14)> Dim cMOB0 As String
        <VBFixedString(48)> Dim cemail0 As String
        <VBFixedString(1)> Dim ctag0 As String
        <VBFixedString(1)> Dim ctype0 As String
        <VBFixedString(3)> Dim cSpare0 As String
    End Structure
    Public Structure caray
        <VBFixedString(750)> Dim cLine0() As contactline
    End Structure
    Public contactaray0 As caray
#End Region
#Region "setup cust"
    'structur for Customer record %%%%%% start 
    Public Structure cust
        <VBFixedString(5)> Dim custnum0 As String
        <VBFixedString(40)> Dim name0 As String
        <VBFixedString(15)> Dim first0 As String
        <VBFixedString(30)> Dim contact0 As String
        <VBFixedString(50)> Dim add0 As String
        <VBFixedString(40)> Dim city0 As String
        <VBFixedString(8)> Dim post0 As String
        <VBFixedString(14)> Dim ph0 As String
        <VBFixedString(14)> Dim fax0 As String
        <VBFixedString(14)> Dim MOB0 As String
        <VBFixedString(2)> Dim term0 As String
        <VBFixedString(16)> Dim spare10 As String
        <VBFixedString(16)> Dim code0 As String
        <VBFixedString(1)> Dim pointYN0 As String
        <VBFixedString(14)> Dim pointBAL0 As String
        <VBFixedString(6)> Dim lastinv0 As String
        <VBFixedString(10)> Dim lastdate0 As String
        <VBFixedString(1)> Dim rate0 As String
        <VBFixedString(1)> Dim md0 As String
        <VBFixedString(15)> Dim credact0 As String
        <VBFixedString(14)> Dim taxnum0 As String
        <VBFixedString(3)> Dim serday0 As String
        <VBFixedString(48)> Dim email0 As String
        <VBFixedString(5)> Dim LINK0 As String
        <VBFixedString(1)> Dim add2Tag0 As String
        <VBFixedString(50)> Dim Dadd0 As String
        <VBFixedString(40)> Dim Dcity0 As String
        <VBFixedString(8)> Dim Dpost0 As String
        <VBFixedString(1)> Dim locktag0 As String
        <VBFixedString(1)> Dim doc0 As String
        <VBFixedString(3)> Dim ccat0 As String
        <VBFixedString(1)> Dim ActToPay0 As String
        <VBFixedString(1)> Dim ActType0 As String
        <VBFixedString(13)> Dim spare0 As String
        <VBFixedString(1)> Dim employtag0 As String
        <VBFixedString(1)> Dim contactNum0 As String
        <VBFixedString(1)> Dim chTag0 As String
        <VBFixedString(1)> Dim nogstTag0 As String
        <VBFixedString(1)> Dim deActive0 As String
        <VBFixedString(5)> Dim CredLimit0 As String
        <VBFixedString(65)> Dim free0 As String
        ''' <summary>
        ''' Returns the text a cust value is ordered or shown by, chosen by the module-wide
        ''' SortIndex rather than by anything in the record, so one value gives different text after
        ''' SortIndex changes. Indexes 0, 7 and 12, and any index without a branch (8, 9 or above
        ''' 19), all return custnum0. Joined pairs such as name0 &amp; first0 keep trailing spaces,
        ''' so when name0 holds its full 40 characters, first0 only breaks ties between equal names.
        ''' </summary>
        Public Overrides Function ToString() As String
            If SortIndex = 0 Then
                Return custnum0
            ElseIf SortIndex = 1 Then
                Return name0 & first0
            ElseIf SortIndex = 2 Then
                Return contact0 & name0
            ElseIf SortIndex = 3 Then
                Return add0 & name0

            ElseIf SortIndex = 4 Then
                Return Dadd0 & name0

            ElseIf SortIndex = 5 Then
                Return email0
            ElseIf SortIndex = 6 Then
                ' Zero-pads the points balance to 13 digits so that text order matches numeric
                ' order. Val gives 42, formatted as 0000000000042, which sorts ahead of
                ' 0000000000100. A blank field reads as 0.
                Return Format(Val(pointBAL0), "0000000000000")
            ElseIf SortIndex = 7 Then
                Return custnum0
            ElseIf SortIndex = 10 Then
                ' Subtracts from 20000 so that an ascending text sort puts larger spare0 values
                ' first. 150 becomes 19850 and 300 becomes 19700, which sorts ahead of it. The
                ' five-digit pad keeps this order for values from 0 to 20000.
                Return Format(20000 - Val(spare0), "00000")

            ElseIf SortIndex = 11 Then
                Return serday0


            ElseIf SortIndex = 12 Then
                Return custnum0
            ElseIf SortIndex = 13 Then
                Return name0 & first0
            ElseIf SortIndex = 14 Then
                Return ph0
            ElseIf SortIndex = 15 Then
                Return MOB0

            ElseIf SortIndex = 16 Then
                ' Rebuilds text laid out as DD?MM?YYYY (day at positions 1-2, month at 4-5, year
                ' at 7-10) into YYYYMMDD, so text order is date order. The characters at positions
                ' 3 and 6 are dropped, whatever they are.
                Return Mid(lastdate0, 7, 4) & Mid(lastdate0, 4, 2) & Mid(lastdate0, 1, 2)
            ElseIf SortIndex = 17 Then
                ' Applies the same slicing to credact0, so the result orders by date only when
                ' credact0 follows that same day, month, year layout.
                Return Mid(credact0, 7, 4) & Mid(credact0, 4, 2) & Mid(credact0, 1, 2)
            ElseIf SortIndex = 18 Then
                Return contact0
            ElseIf SortIndex = 19 Then
                Return add0
            Else
                Return custnum0
            End If
        End Function
    End Structure
    Public custln As Integer = 576
    Public CHECKcust0 As cust
    Public custrec0 As cust
    ' end 
    Public custaray0() As cust
    Public custendi As Integer
    Public custrecnum As Integer
    Public csort As Integer = 1
#End Region
#Region "setup Partrec"
    ' part structure for partrec = 224 new one must be 448 x more
    Public Structure Partrec
        <VBFixedString(5)> Dim recordNum0 As String
        <VBFixedString(15)> Dim groupNam0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(20)> Dim catalogNum0 As String
        <VBFixedString(15)> Dim LinkPartNum0 As String
        <VBFixedString(6)> Dim LinkPartQut0 As String
        <VBFixedString(5)> Dim LinkPartrecnum0 As String
        <VBFixedString(1)> Dim minstk0 As String
        <VBFixedString(1)> Dim Points0 As String
        <VBFixedString(1)> Dim Musthave0 As String
        <VBFixedString(1)> Dim Build0 As String
        <VBFixedString(1)> Dim AskQut0 As String
        <VBFixedString(1)> Dim AskPrice0 As String
        <VBFixedString(1)> Dim AskDiscount0 As String
        <VBFixedString(1)> Dim AskCostAt0 As String


        <VBFixedString(10)> Dim buy0 As String
        <VBFixedString(10)> Dim cost0 As String
        <VBFixedString(4)> Dim tax0 As String
        <VBFixedString(10)> Dim wholeSale0 As String
        <VBFixedString(10)> Dim Bulk0 As String
        <VBFixedString(10)> Dim Trade0 As String
        <VBFixedString(10)> Dim Retail0 As String
        <VBFixedString(3)> Dim RollBackCode0 As String
        <VBFixedString(1)> Dim RBPoints0 As String
        <VBFixedString(10)> Dim buy20 As String
        <VBFixedString(10)> Dim cost20 As String
        <VBFixedString(10)> Dim wholeSale20 As String
        <VBFixedString(10)> Dim bulk20 As String
        <VBFixedString(10)> Dim Trade20 As String
        <VBFixedString(10)> Dim Retail20 As String
        <VBFixedString(6)> Dim PerPack0 As String
        <VBFixedString(6)> Dim NormHeld0 As String
        <VBFixedString(6)> Dim ReOrderAt0 As String
        <VBFixedString(8)> Dim Stock0 As String
        <VBFixedString(6)> Dim OnOrder0 As String

        <VBFixedString(5)> Dim PartDate0 As String
        <VBFixedString(5)> Dim SuppAct0 As String
        <VBFixedString(1)> Dim AddValInStock0 As String
        <VBFixedString(1)> Dim TaxBeforMarkup0 As String
        <VBFixedString(3)> Dim categoryNum0 As String
        <VBFixedString(1)> Dim TempTag0 As String

        <VBFixedString(1)> Dim NoPrint0 As String
        <VBFixedString(1)> Dim Documents0 As String
        <VBFixedString(35)> Dim partpict0 As String
        <VBFixedString(6)> Dim bin0 As String
        <VBFixedString(1)> Dim Hire0 As String
        <VBFixedString(6)> Dim backord0 As String
        <VBFixedString(6)> Dim oldStock0 As String
        <VBFixedString(50)> Dim partnote0 As String
        <VBFixedString(4)> Dim Height0 As String
        <VBFixedString(4)> Dim Width0 As String
        <VBFixedString(4)> Dim Thick0 As String
        <VBFixedString(8)> Dim Weight0 As String
        <VBFixedString(1)> Dim tagopen0 As String
        <VBFixedString(11)> Dim Spare0 As String
    End Structure
    ''' <summary>
    ''' Both names get the Partrec type from the single As clause.
    ''' </summary>
    Public partrec0, linkpartrec0 As Partrec
    Public part0() As Partrec
    Public parttemp0() As Partrec
    Public Buildrec0 As Partrec
    Public partarayENDI As Integer
    Public temparayENDI As Integer
    Public Const partln As Integer = 448
#End Region
#Region "setup fileNote "
    ' keys files 
    Public Structure fileNote
        <VBFixedString(40)> Dim Note0 As String
    End Structure
    Public fileNote0 As fileNote
#End Region
#Region "setup salefile and Salerec"
    ' stat part total for sales personnel
    Public Structure salerec
        <VBFixedString(12)> Dim partcost0 As String
        <VBFixedString(12)> Dim partSoldEx0 As String
        <VBFixedString(12)> Dim partsold0 As String
        <VBFixedString(12)> Dim partsoldQut0 As String
    End Structure
    ''' <summary>
    ''' salesmonth0 is sized at 624 characters, which is 13 salerec entries of 48 characters (four
    ''' 12-character fields each), matching saleLn.
    ''' </summary>
    Public Structure salefile
        <VBFixedString(624)> Dim salesmonth0() As salerec
    End Structure
    Public salefileRec0 As salefile
    Public saleLn As Integer = 624
#End Region
#Region "step part1  records"
    ''' <summary>
    ''' Part line whose widths add up to exactly 100, matching part1ln.
    ''' </summary>
    Public Structure Part1
        <VBFixedString(15)> Dim partclass0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(20)> Dim partcatalog0 As String
        <VBFixedString(5)> Dim partfilenum0 As String
        ''' <summary>
        ''' With SortIndex 1 the trimmed part number is returned, and with 2 the trimmed part name.
        ''' Any other SortIndex, including 0, returns partnum0 untrimmed, so its trailing spaces
        ''' take part in comparisons.
        ''' </summary>
        Public Overrides Function ToString() As String
            If SortIndex >= 1 And SortIndex <= 2 Then
                If SortIndex = 1 Then Return Trim(partnum0)
                If SortIndex = 2 Then Return Trim(partname0)
            End If
            Return partnum0
        End Function
    End Structure
    Public part1rec0 As Part1
    Public Const part1ln As Integer = 100
    Public PartArray0() As Part1
    ' index for parts topline
    Public PartsArrayIndex As Integer
    ' next parts rec
    Public PartsArrayEndi As Integer
#End Region
#Region "setup Part2"
    ''' <summary>
    ''' The widths add up to 102, matching part2ln. StringToPart2 slices a string in exactly this
    ''' field order, so the two must change together.
    ''' </summary>
    Public Structure Part2
        <VBFixedString(10)> Dim buyprice0 As String
        <VBFixedString(4)> Dim parttax0 As String
        <VBFixedString(10)> Dim wholesale0 As String
        <VBFixedString(10)> Dim bulk0 As String
        <VBFixedString(10)> Dim trade0 As String
        <VBFixedString(10)> Dim retail0 As String
        <VBFixedString(6)> Dim partstock0 As String
        <VBFixedString(5)> Dim partdate0 As String
        <VBFixedString(1)> Dim parttaxbefore0 As String
        <VBFixedString(1)> Dim points0 As String
        <VBFixedString(35)> Dim partpict0 As String
    End Structure
    Public part2rec0 As Part2
    Public Const part2ln As Integer = 102
    Public partfileendi As Integer
    Public newfiletag As Integer
    Public printbuffer As Integer
    Public temprec As Integer
#End Region
#Region "setup LedReccord"
    ''' <summary>
    ''' Ledger record whose widths add up to exactly 320, the same value RCln holds below.
    ''' </summary>
    Public Structure LedReccord
        <VBFixedString(5)> Dim recnum0 As String
        <VBFixedString(3)> Dim cat0 As String
        <VBFixedString(2)> Dim mon0 As String
        <VBFixedString(4)> Dim year0 As String
        <VBFixedString(2)> Dim day0 As String
        <VBFixedString(30)> Dim nam0 As String
        <VBFixedString(30)> Dim dis0 As String
        <VBFixedString(12)> Dim inv0 As String
        <VBFixedString(10)> Dim chk0 As String
        <VBFixedString(2)> Dim BANK0 As String
        <VBFixedString(1)> Dim bkrec0 As String
        <VBFixedString(12)> Dim RecTot0 As String
        <VBFixedString(12)> Dim RecPer0 As String
        <VBFixedString(12)> Dim order0 As String
        <VBFixedString(8)> Dim remit0 As String
        <VBFixedString(8)> Dim deposit0 As String
        <VBFixedString(10)> Dim tax0 As String
        <VBFixedString(6)> Dim crdate0 As String
        <VBFixedString(25)> Dim bankname0 As String
        <VBFixedString(28)> Dim branchdep0 As String
        <VBFixedString(28)> Dim accountdep0 As String
        <VBFixedString(1)> Dim locktag0 As String
        <VBFixedString(5)> Dim araynum0 As String
        <VBFixedString(10)> Dim reconDate0 As String
        <VBFixedString(5)> Dim AcctSuppNum0 As String
        <VBFixedString(2)> Dim ivDaydate0 As String
        <VBFixedString(12)> Dim bulkdep0 As String
        <VBFixedString(35)> Dim spare10 As String
    End Structure
    Public LEDrec0 As LedReccord
    Public ledrecnum As Integer
#End Region
#Region "step other records"
    Public find As String
    Public FindMode As Integer
    Public findfrom As String
    Public Findtype As Integer
    Public dirname As String
    Public show As Integer
    Public SortIndex As Integer
    Public remitNum As String
    Public deposENDI As Integer
    Public deposrec As Integer
    Public group0(5) As String
    Public RCln As Integer = 320
    ''' <summary>
    ''' Each entry is 32 characters in all, matching depln. deposit0 below has bound 500, so it
    ''' holds 501 entries.
    ''' </summary>
    Public Structure depositnumfile
        <VBFixedString(8)> Dim deposnum0 As String
        <VBFixedString(10)> Dim deposdate0 As String
        <VBFixedString(12)> Dim totaldep0 As String
        <VBFixedString(2)> Dim sparedep0 As String
    End Structure
    Public depln As Integer = 32
    Public deposit0(500) As depositnumfile
    Public age0(), agetemp0() As agearray
    ''' <summary>
    ''' The six Decimal fields hold numbers rather than fixed-width text, unlike the other records
    ''' in this module. VBFixedString applies only to the string fields.
    ''' </summary>
    Public Structure agearray
        <VBFixedString(40)> Dim actnam0 As String
        <VBFixedString(5)> Dim actrecnum0 As String
        <VBFixedString(14)> Dim phone0 As String
        <VBFixedString(14)> Dim mob0 As String
        <VBFixedString(1)> Dim md0 As String
        <VBFixedString(1)> Dim email0 As String
        Dim currAge As Decimal
        Dim dueAge As Decimal
        Dim OdueAge As Decimal
        Dim totAge As Decimal
        Dim daysAge As Decimal
        Dim terms As Decimal
    End Structure
    Public ageEndi As Integer
    Public agelistnum As Integer
    Public agelistindex As Integer
    Public asort As Integer
    Public agebooks As String
#End Region
#Region "setup bank"
    ''' <summary>
    ''' The widths add up to exactly 96, matching bkln. bank0 with bound 40 holds 41 entries.
    ''' </summary>
    Public Structure bank
        <VBFixedString(20)> Dim bankname0 As String
        <VBFixedString(10)> Dim banklastchq0 As String
        <VBFixedString(16)> Dim bankactnum0 As String
        <VBFixedString(3)> Dim bankcode0 As String
        <VBFixedString(1)> Dim reconlock0 As String
        <VBFixedString(5)> Dim Expiry0 As String
        <VBFixedString(26)> Dim cardname0 As String
        <VBFixedString(6)> Dim bankuserNo0 As String
        <VBFixedString(2)> Dim bankreelNo0 As String
        <VBFixedString(7)> Dim bankBSB0 As String
    End Structure
    Public bkln As Integer = 96
    Public bank0(40) As bank
#End Region
#Region "setup User"
    ''' <summary>
    ''' The widths add up to exactly 70, matching Userln. User0 with bound 50 holds 51 entries.
    ''' </summary>
    Public Structure User
        <VBFixedString(2)> Dim userNum0 As String
        <VBFixedString(14)> Dim username0 As String
        <VBFixedString(50)> Dim userEmail0 As String
        <VBFixedString(4)> Dim userpin0 As String
    End Structure
    Public User0(50) As User
    Public Userln As Integer = 70
#End Region
#Region "step catarray"
    ' start category file 156 ok
    Public Structure catarray
        <VBFixedString(3)> Dim catrec0 As String
        <VBFixedString(25)> Dim catnam0 As String
        <VBFixedString(3)> Dim catper0 As String
        <VBFixedString(1)> Dim catgroup0 As String
        <VBFixedString(4)> Dim Field10 As String
        <VBFixedString(4)> Dim Field20 As String
        <VBFixedString(4)> Dim Field30 As String
        <VBFixedString(4)> Dim Field40 As String
        <VBFixedString(1)> Dim tag0 As String
        <VBFixedString(15)> Dim sparecat0 As String
        'The following is used for sorting
        'and not actually stored on the disk.
        Public Overrides Function ToString() As String
            If SortIndex = 0 Then
                ' Left-pads the trimmed number to three digits so text order matches numeric
                ' order: "7" becomes "0007", and Right keeps "007", which sorts before "012". Any
                ' other SortIndex returns catnam0 untrimmed.
                Return Right("000" & Trim(catrec0), 3)
            Else
                Return catnam0
            End If
        End Function
    End Structure
    ''' <summary>
    ''' Bound 155 gives the 156 entries, 0 through 155.
    ''' </summary>
    Public cat0(155) As catarray
    Public CATREC0 As catarray
    Public catln As Integer = 64
#End Region
#Region "step main setup file "
    ' setup file inv prefix 26 A etc 
    Public Structure head
        <VBFixedString(100)> Dim textdata0 As String
        <VBFixedString(40)> Dim fontname0 As String
        <VBFixedString(20)> Dim colorname0 As String
        <VBFixedString(2)> Dim sizenum0 As String
        <VBFixedString(1)> Dim boldtype0 As String
        <VBFixedString(1)> Dim ittype0 As String
        <VBFixedString(1)> Dim underline0 As String
        <VBFixedString(6)> Dim toppos0 As String
        <VBFixedString(6)> Dim leftpos0 As String
        <VBFixedString(3)> Dim width0 As String
        <VBFixedString(3)> Dim height0 As String
        <VBFixedString(9)> Dim spare0 As String
    End Structure
    Public HEAD0(18) As head
    ''' <summary>
    ''' compsetupln 2048 is the record length used with this layout. New settings should take their
    ''' width from spare0 (1160 characters) so the fields after it keep their offsets in stored
    ''' records.
    ''' </summary>
    Public Structure CompSetup
        <VBFixedString(3)> Dim TOPaline0 As String
        <VBFixedString(3)> Dim LEFTaline0 As String
        <VBFixedString(1)> Dim findName0 As String
        <VBFixedString(1)> Dim findFirstName0 As String
        <VBFixedString(1)> Dim findAddress0 As String
        <VBFixedString(1)> Dim findCity0 As String
        <VBFixedString(1)> Dim findPostCode0 As String
        <VBFixedString(1)> Dim findPhone0 As String
        <VBFixedString(1)> Dim findContact0 As String
        <VBFixedString(1)> Dim findSpare0 As String
        <VBFixedString(1)> Dim findCode0 As String
        <VBFixedString(1)> Dim findmob0 As String

        <VBFixedString(1)> Dim findemail0 As String
        <VBFixedString(1)> Dim ivprefix0 As String
        <VBFixedString(26)> Dim ivprelist0 As String
        <VBFixedString(1)> Dim lastcontact0 As String
        <VBFixedString(1)> Dim lastservice0 As String
        <VBFixedString(1)> Dim ShowDueTotals0 As String
        <VBFixedString(1)> Dim GST0 As String
        <VBFixedString(1)> Dim autotax0 As String
        <VBFixedString(1)> Dim round0 As String
        <VBFixedString(1)> Dim Calc4Dec0 As String
        <VBFixedString(1)> Dim ShowPrintedOnly0 As String
        <VBFixedString(1)> Dim showpaid0 As String
        <VBFixedString(2)> Dim PaidOnStateDays0 As String
        <VBFixedString(1)> Dim PrintSpare0 As String
        <VBFixedString(1)> Dim PrintCode0 As String
        <VBFixedString(60)> Dim invnote10 As String
        <VBFixedString(60)> Dim invnote20 As String
        <VBFixedString(60)> Dim notPaidNote0 As String
        <VBFixedString(60)> Dim LaybuyNote0 As String
        <VBFixedString(60)> Dim HireNote0 As String
        <VBFixedString(60)> Dim paidNote0 As String
        <VBFixedString(60)> Dim overDueNote0 As String
        <VBFixedString(60)> Dim StateNote0 As String
        <VBFixedString(60)> Dim QuoteNote0 As String
        <VBFixedString(60)> Dim EstNote0 As String
        <VBFixedString(3)> Dim incat0 As String
        <VBFixedString(2)> Dim inbank0 As String
        <VBFixedString(1)> Dim printLhead0 As String
        <VBFixedString(1)> Dim printBox0 As String
        <VBFixedString(1)> Dim blueBox0 As String
        <VBFixedString(1)> Dim ItemizeState0 As String
        <VBFixedString(1)> Dim Printretail0 As String
        <VBFixedString(1)> Dim printExTax0 As String
        <VBFixedString(1)> Dim printNoPart0 As String
        <VBFixedString(1)> Dim ColumnPart0 As String
        <VBFixedString(1)> Dim AskAmounts0 As String
        <VBFixedString(1)> Dim InvStatement0 As String
        <VBFixedString(1)> Dim HideLines0 As String
        <VBFixedString(1)> Dim InvLayout0 As String
        <VBFixedString(1)> Dim JobLayout0 As String
        <VBFixedString(1)> Dim QutLayout0 As String
        <VBFixedString(1)> Dim stateLayout0 As String
        <VBFixedString(1)> Dim DelLayout0 As String
        <VBFixedString(1)> Dim IxTwo0 As String
        <VBFixedString(1)> Dim JxTwo0 As String
        <VBFixedString(1)> Dim QxTwo0 As String
        <VBFixedString(1)> Dim SxTwo0 As String
        <VBFixedString(1)> Dim DxTwo0 As String
        <VBFixedString(8)> Dim PartFileName0 As String
        <VBFixedString(1)> Dim Isoundoff0 As String
        <VBFixedString(1)> Dim IAskQut0 As String
        <VBFixedString(1)> Dim IAskPrice0 As String
        <VBFixedString(1)> Dim IAskDis0 As String
        <VBFixedString(1)> Dim findpartnum0 As String
        <VBFixedString(1)> Dim findpartdes0 As String
        <VBFixedString(1)> Dim findpartcatalog0 As String
        <VBFixedString(1)> Dim findpartgroup0 As String
        <VBFixedString(1)> Dim findpartnote0 As String
        <VBFixedString(1)> Dim printSlip0 As String
        <VBFixedString(1)> Dim ServContDate0 As String
        <VBFixedString(1)> Dim wordRAP0 As String
        <VBFixedString(1)> Dim depositYN0 As String
        <VBFixedString(6)> Dim LastEditIvNum0 As String
        <VBFixedString(30)> Dim condition0 As String
        <VBFixedString(1)> Dim condPrn0 As String
        <VBFixedString(1)> Dim PrintTaxPrice0 As String
        <VBFixedString(1)> Dim labouramt0 As String
        <VBFixedString(1)> Dim IstockListFull0 As String
        <VBFixedString(1)> Dim Ihotkeyshow0 As String
        <VBFixedString(1)> Dim ReselectScan0 As String
        <VBFixedString(1)> Dim AskPdaSend0 As String
        <VBFixedString(1)> Dim IDockPrint0 As String
        <VBFixedString(1)> Dim IDocketBrand0 As String
        <VBFixedString(4)> Dim IDocketPort0 As String
        <VBFixedString(6)> Dim IDocketBaud0 As String
        <VBFixedString(1)> Dim IDCuter0 As String
        <VBFixedString(1)> Dim IDrawPrint0 As String
        <VBFixedString(4)> Dim IDrawPort0 As String
        <VBFixedString(6)> Dim IDrawBaud0 As String
        <VBFixedString(1)> Dim IusePrinterOpt0 As String
        <VBFixedString(2)> Dim docLines0 As String
        <VBFixedString(40)> Dim docketName0 As String
        <VBFixedString(4)> Dim IDPictSize0 As String
        <VBFixedString(1)> Dim ExportShow0 As String
        <VBFixedString(1)> Dim ExportView0 As String
        <VBFixedString(1)> Dim DontCollate0 As String
        <VBFixedString(2)> Dim DocketWD0 As String
        <VBFixedString(1)> Dim listbooktype0 As String
        <VBFixedString(1)> Dim PayOptOnQuote0 As String
        <VBFixedString(1)> Dim noPrintQty0 As String
        <VBFixedString(1)> Dim StatementTaxInv0 As String
        <VBFixedString(1)> Dim printunitwithTax0 As String
        <VBFixedString(1)> Dim mailReadReceipt0 As String
        <VBFixedString(26)> Dim Jobprefixlist0 As String
        <VBFixedString(2)> Dim JobDays10 As String
        <VBFixedString(2)> Dim JobDays20 As String
        <VBFixedString(2)> Dim JobDays30 As String
        <VBFixedString(2)> Dim JobDays40 As String
        <VBFixedString(1)> Dim listQuotes0 As String
        <VBFixedString(1)> Dim alwaysync0 As String
        <VBFixedString(1)> Dim AutoPicShow0 As String
        <VBFixedString(1)> Dim copyemail0 As String
        <VBFixedString(1)> Dim keysOn0 As String
        <VBFixedString(1)> Dim autoKeys0 As String
        <VBFixedString(1)> Dim Sign40 As String
        <VBFixedString(1)> Dim ScrNo0 As String
        <VBFixedString(1)> Dim LStkXtax0 As String
        <VBFixedString(1)> Dim servPrt0 As String
        <VBFixedString(1)> Dim PrtCatNum0 As String
        <VBFixedString(1)> Dim Prtdiscount0 As String
        <VBFixedString(1)> Dim condPaid0 As String
        <VBFixedString(1)> Dim conditionsF20 As String
        <VBFixedString(1)> Dim WeightCalc0 As String
        <VBFixedString(1160)> Dim spare0 As String

    End Structure
    ''' <summary>
    ''' The widths add up to exactly 250, matching pinsetupln.
    ''' </summary>
    Public Structure pinSetup
        <VBFixedString(4)> Dim pinMaster0 As String
        <VBFixedString(4)> Dim pinBackup0 As String
        <VBFixedString(4)> Dim pinUNins0 As String
        <VBFixedString(4)> Dim pinPhone0 As String
        <VBFixedString(4)> Dim pinDiary0 As String
        <VBFixedString(4)> Dim pinPrice0 As String
        <VBFixedString(4)> Dim pinOrder0 As String
        <VBFixedString(4)> Dim pinCredit0 As String
        <VBFixedString(4)> Dim pinPoint0 As String
        <VBFixedString(4)> Dim pinLedger0 As String
        <VBFixedString(4)> Dim pinInvoice0 As String
        <VBFixedString(4)> Dim pinChangeiv0 As String
        <VBFixedString(4)> Dim pinRemote0 As String
        <VBFixedString(4)> Dim pinChangeOrd0 As String
        <VBFixedString(4)> Dim pinChangePos0 As String
        <VBFixedString(4)> Dim pinChangeSk0 As String
        <VBFixedString(4)> Dim pinArchive0 As String
        <VBFixedString(4)> Dim pinPosSetup0 As String
        <VBFixedString(4)> Dim pinwages0 As String
        <VBFixedString(1)> Dim SSL0 As String
        <VBFixedString(3)> Dim port0 As String
        <VBFixedString(12)> Dim smtpPassword0 As String
        <VBFixedString(40)> Dim EmailAdd0 As String
        <VBFixedString(1)> Dim useOutlook0 As String
        <VBFixedString(2)> Dim user0 As String
        <VBFixedString(1)> Dim catsort0 As String
        <VBFixedString(4)> Dim PhComPort0 As String
        <VBFixedString(6)> Dim PhBaudRate0 As String
        <VBFixedString(40)> Dim smtpUser0 As String
        <VBFixedString(1)> Dim GetContacts0 As String
        <VBFixedString(50)> Dim EmailSMTP0 As String
        <VBFixedString(1)> Dim AcctCk0 As String
        <VBFixedString(1)> Dim NameCk0 As String
        <VBFixedString(1)> Dim InvoiceCk0 As String
        <VBFixedString(1)> Dim chekCk0 As String
        <VBFixedString(1)> Dim DesCk0 As String
        <VBFixedString(1)> Dim OrderCk0 As String
        <VBFixedString(1)> Dim RemitCk0 As String
        <VBFixedString(1)> Dim DepositCk0 As String
        <VBFixedString(1)> Dim bknamCk0 As String
        <VBFixedString(1)> Dim AccNamCk0 As String
        <VBFixedString(1)> Dim BranchCk0 As String
        <VBFixedString(1)> Dim MaxList0 As String
        <VBFixedString(1)> Dim Maxheight0 As String
    End Structure
    Public CompSetup0 As CompSetup
    Public pinSetup0 As pinSetup

    Public compsetupln As Integer = 2048
    Public pinsetupln As Integer = 250
#End Region
#Region "setup PartBuild"
    ''' <summary>
    ''' The widths add up to exactly 96, matching buildln.
    ''' </summary>
    Public Structure PartBuild
        <VBFixedString(5)> Dim recBnum0 As String
        <VBFixedString(15)> Dim partnum0 As String
        <VBFixedString(20)> Dim catalogNum0 As String
        <VBFixedString(45)> Dim partname0 As String
        <VBFixedString(6)> Dim PartQty0 As String
        <VBFixedString(5)> Dim Partfilenum0 As String

    End Structure
    Public PartBuild0() As PartBuild
    Public buildendi As Integer
    Public buildFileNum As Integer
    Public buildtag As Integer
    Public buildpart As String
    Public BUILDamt As Decimal
    Public buildln As Integer = 96
    Public bldfile As String
#End Region

#Region "setup hotkay"
    ''' <summary>
    ''' The widths add up to exactly 80, matching hotln.
    ''' </summary>
    Public Structure hotkey
        <VBFixedString(1)> Dim AskQut0 As String
        <VBFixedString(1)> Dim AskPrice0 As String
        <VBFixedString(1)> Dim AskDis0 As String
        <VBFixedString(1)> Dim findpartnum0 As String
        <VBFixedString(1)> Dim findpartdes0 As String
        <VBFixedString(1)> Dim findpartcatalog0 As String
        <VBFixedString(1)> Dim findpartgroup0 As String
        <VBFixedString(1)> Dim findpartnote0 As String
        <VBFixedString(30)> Dim finddata0 As String
        <VBFixedString(30)> Dim caption0 As String
        <VBFixedString(1)> Dim color0 As String
        <VBFixedString(1)> Dim hotmode0 As String
        <VBFixedString(1)> Dim fullList0 As String
        <VBFixedString(1)> Dim exstend0 As String
        <VBFixedString(1)> Dim Precode0 As String
        <VBFixedString(7)> Dim hSpare0 As String
    End Structure
    Public hotkey0() As hotkey
    Public hotmenu As Integer
    Public hotln As Integer = 80
#End Region
#Region "power seting colors and bitmaps"
    Public LogoImage, payImage1, payImage2, payImage3, payImage4 As Bitmap
#End Region

#Region "NewinvModule"
    ''' <summary>
    ''' Resets an InvTop header in place. Every text field becomes spaces of exactly its declared
    ''' width, flags become "0", and the date fields take today's values. recordnum0 is never
    ''' assigned, so the caller's record number survives the reset. loaddate runs first so dateday0,
    ''' datemonth0 and dateyear0 are current. As a side effect it also recomputes taxyear,
    ''' firstmonth and lastmonth.
    ''' </summary>
    Public Sub cleanInvTop(ByRef invtopclean0 As InvTop)

        loaddate()

        invtopclean0.IPre0 = Space(1)
        invtopclean0.Stat0 = Space(1)
        invtopclean0.printStat0 = "0"
        ' A space followed by 0 fills the two-character width with a right-aligned zero.
        invtopclean0.PageLen0 = " 0"
        invtopclean0.Page2recnum0 = Space(5)
        invtopclean0.Actnum0 = Space(5)
        invtopclean0.LinkedActnum0 = Space(5)
        invtopclean0.name0 = Space(40)
        invtopclean0.first0 = Space(15)
        invtopclean0.contact0 = Space(30)
        invtopclean0.add0 = Space(50)
        invtopclean0.city0 = Space(40)
        invtopclean0.post0 = Space(8)
        invtopclean0.Dadd0 = Space(50)
        invtopclean0.Dcity0 = Space(40)
        invtopclean0.Dpost0 = Space(8)
        invtopclean0.add2tag0 = "0"
        invtopclean0.sentEmail0 = "0"
        invtopclean0.ph0 = Space(14)
        invtopclean0.fax0 = Space(14)
        invtopclean0.MOB0 = Space(14)
        ' Two-digit term, while ClearcustRecord stores "7" for a customer. Val reads both as 7.
        invtopclean0.term0 = "07"
        invtopclean0.rate0 = "R"
        invtopclean0.md0 = "D"
        invtopclean0.IDay0 = dateday0
        invtopclean0.IMonth0 = datemonth0
        invtopclean0.IYear0 = dateyear0
        invtopclean0.order0 = Space(16)
        invtopclean0.spare10 = Space(16)
        invtopclean0.code0 = Space(16)
        invtopclean0.job0 = Space(16)
        invtopclean0.taxnum0 = Space(14)
        ' With a four-digit year and two-digit month and day this fills all 8 characters, for
        ' example year, then 07, then 05. Values built this way sort by date as plain text.
        invtopclean0.crdate0 = dateyear0 & datemonth0 & dateday0
        invtopclean0.invTotal0 = Space(11)
        invtopclean0.PartPaid0 = Space(10)
        invtopclean0.LabourTot0 = Space(10)
        invtopclean0.invtaxtot0 = Space(10)
        invtopclean0.ProfitXTaxTot0 = Space(10)
        invtopclean0.pointBAL0 = Space(14)
        invtopclean0.Staff0 = Space(2)
        invtopclean0.contactnum0 = "1"
        invtopclean0.PaymentType0 = Space(10)
        invtopclean0.locktag0 = "0"
        invtopclean0.doctag0 = "0"
        invtopclean0.hiretag0 = "0"
        invtopclean0.ArayRecNum0 = Space(5)
        invtopclean0.time0 = Space(5)
        invtopclean0.pda0 = Space(5)
        invtopclean0.ServiceMan0 = "00"
        invtopclean0.JobStat0 = "0"
        invtopclean0.Jobclass0 = Space(1)
        invtopclean0.JobHours0 = Space(4)
        invtopclean0.emailIv0 = Space(48)
        invtopclean0.spare0 = Space(40)


    End Sub
    ''' <summary>
    ''' Blanks one InvLine in place. Points0 and TaxBeforMarkup0 are the only fields seeded from
    ''' AllSetup0, so AllSetup0 must already be loaded for those two defaults to follow the
    ''' settings.
    ''' </summary>
    Public Sub cleanInvline(ByRef invLineClean0 As InvLine)
        invLineClean0.recordNum0 = Space(5)
        invLineClean0.FileName0 = Space(8)
        invLineClean0.Qty0 = Space(6)
        invLineClean0.partnum0 = Space(15)
        invLineClean0.partname0 = Space(45)
        invLineClean0.Points0 = Trim(AllSetup0.PointsPerDoll0)
        invLineClean0.cost0 = Space(10)
        invLineClean0.tax0 = Space(4)
        invLineClean0.Sell0 = Space(10)
        ' A 0 followed by nine spaces fills the 10-character width, and Val reads it as 0.
        invLineClean0.Retail0 = "0" & Space(9)
        ' Val turns the stored one-character setting into a number and ToString turns it back into
        ' digits. A blank or non-numeric setting becomes "0", while "1" stays "1".
        invLineClean0.TaxBeforMarkup0 = Val(AllSetup0.TaxBeforMarkup0).ToString
        invLineClean0.bin0 = Space(6)
        invLineClean0.linkQty0 = Space(6)
        invLineClean0.spare0 = " "

    End Sub
    ''' <summary>
    ''' Resets the global custrec0, not a parameter, so a copy taken earlier keeps its old values.
    ''' custnum0 is left as it was, so the record keeps its number. Most text fields get a single
    ''' space rather than full-width padding as in cleanInvTop, so in memory they hold one character
    ''' until reassigned.
    ''' </summary>
    Public Sub ClearcustRecord()

        custrec0.name0 = " "
        custrec0.first0 = " "
        custrec0.contact0 = " "
        custrec0.add0 = "  "
        custrec0.city0 = " "
        custrec0.post0 = " "
        custrec0.ph0 = " "
        custrec0.fax0 = " "
        custrec0.MOB0 = " "
        custrec0.term0 = "7"
        custrec0.spare10 = " "
        custrec0.code0 = " "
        custrec0.pointYN0 = "0"
        custrec0.pointBAL0 = "0"
        custrec0.lastinv0 = " "
        custrec0.lastdate0 = " "
        custrec0.rate0 = "R"
        custrec0.md0 = "D"
        custrec0.credact0 = " "
        custrec0.taxnum0 = " "
        custrec0.serday0 = " "
        custrec0.email0 = " "
        custrec0.LINK0 = " "
        custrec0.add2Tag0 = "0"
        custrec0.Dadd0 = " "
        custrec0.Dcity0 = " "
        custrec0.Dpost0 = " "
        custrec0.locktag0 = "0"
        custrec0.doc0 = "0"
        custrec0.ccat0 = "0"
        custrec0.ActToPay0 = "0"
        custrec0.ActType0 = "0"
        ' Val of these 13 spaces is 0, so after a reset, cust.ToString with SortIndex 10 gives
        ' 20000. That places the record last when sorting ascending on that key.
        custrec0.spare0 = Space(13)
        custrec0.employtag0 = " "
        custrec0.contactNum0 = "1"
        custrec0.chTag0 = " "
        custrec0.nogstTag0 = " "
        custrec0.deActive0 = " "
        custrec0.CredLimit0 = " "
        custrec0.free0 = " "
    End Sub


    ''' <summary>
    ''' Splits a string into the global part2rec0 using Part2's widths in order: positions 1-10 buy
    ''' price, 11-14 tax, 15-54 four 10-character prices, 55-60 stock, 61-65 date, 66 and 67 single
    ''' flags, and 68-102 the picture. A shorter input leaves the later fields short, because Mid
    ''' returns only the characters that exist.
    ''' </summary>
    Public Sub StringToPart2(ByVal tempstr As String)
        part2rec0.buyprice0 = Mid(tempstr, 1, 10)
        part2rec0.parttax0 = Mid(tempstr, 11, 4)
        part2rec0.wholesale0 = Mid(tempstr, 15, 10)
        part2rec0.bulk0 = Mid(tempstr, 25, 10)
        part2rec0.trade0 = Mid(tempstr, 35, 10)
        part2rec0.retail0 = Mid(tempstr, 45, 10)
        part2rec0.partstock0 = Mid(tempstr, 55, 6)
        part2rec0.partdate0 = Mid(tempstr, 61, 5)
        part2rec0.parttaxbefore0 = Mid(tempstr, 66, 1)
        part2rec0.points0 = Mid(tempstr, 67, 1)
        part2rec0.partpict0 = Mid(tempstr, 68, 35)
    End Sub

    Public Sub loaddate()
        ' Str puts a leading space before a positive number, so month 7 gives " 7". LTrim leaves
        ' "7", and Right("0" & "7", 2) gives "07", while 12 gives "012" and then "12". Mid from
        ' position 2 drops the leading space from the year. todayDate0 ends up as MM-YYYY.
        todayDate0 = (Right("0" & (LTrim(Str(Month(Now)))), 2) & "-" & (Mid(Str(Year(Now)), 2, 4)))
        dateday0 = (Right("0" & (LTrim(Str(Now.Day))), 2))
        datemonth0 = (Right("0" & (LTrim(Str(Month(Now)))), 2))
        datedash0 = "-"
        dateyear0 = (Mid(Str(Year(Now)), 2, 4))
        ' Day counter built on 30-day months and 360-day years, with day 31 clamped to 30 so it
        ' gets the same number as day 30. Month 12 day 30 of year Y gives 360Y + 390, and month 1
        ' day 1 of Y + 1 gives 360Y + 391, so the numbers keep rising across a year end. Gaps
        ' between two numbers only approximate real day counts.
        Dim numday As Integer = CInt(Val(dateday0))
        If numday > 30 Then numday = 30
        todaynumber = (Val(dateyear0) * 360) + (Val(datemonth0) * 30) + numday
        ' Runs last so the tax year is worked out from the datemonth0 and dateyear0 just set.
        TaxYearSet()
    End Sub
    Public Sub TaxYearSet()
        ' A blank or out-of-range setting reads as 0 or above 12 and falls back to month 7.
        firstmonth = CInt(Val(AllSetup0.startmonth0))
        If firstmonth < 1 Or firstmonth > 12 Then firstmonth = 7
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then lastmonth = 12
        ' Months after lastmonth belong to the next tax year. With firstmonth 7, lastmonth is 6,
        ' so month 8 gives year + 1 and month 6 gives the year itself. With firstmonth 1,
        ' lastmonth is 12 and no month exceeds it, so taxyear is always the calendar year. Trim
        ' removes the space Str adds.
        If Val(datemonth0) > lastmonth Then taxyear = Trim(Str(Val(dateyear0) + 1)) Else taxyear = Trim(dateyear0)
    End Sub
    Public Function GettaxonsubF(ByVal subPrice As Decimal, ByVal FullPrice As Decimal, ByVal fullTaxamt As Decimal) As Decimal
        If subPrice = 0 Or fullTaxamt = 0 Then Return 0
        ' Scales a tax amount to part of a price through the full-price-to-tax ratio. A full price
        ' of 110 with tax 10 gives 11.0000, and a sub-price of 55 then yields 5.0000. Each step is
        ' rounded to four decimal places by going through Format and Val.
        Dim calc0 As Decimal = CDec(Val(Format(FullPrice / fullTaxamt, "0.0000")))
        Return CDec(Val(Format(subPrice / calc0, "0.0000")))
    End Function
    ''' <summary>
    ''' Cost 0 with nogst 1 hits the empty first branch, where no Return runs, so the function
    ''' returns the Decimal default of 0.
    ''' </summary>
    Public Function GetTaxF(ByVal costPrice As Decimal, ByVal FullPrice As Decimal, ByVal TaxPer As Decimal, ByVal nogst As Decimal) As Decimal
        If costPrice = 0 And nogst = 1 Then
        ElseIf nogst = 0 Then
            ' With nogst 0, FullPrice is treated as already including TaxPer percent. Price 110 at
            ' 10 gives 110 / 110 * 10 = 10.
            Return (FullPrice / (100 + TaxPer)) * TaxPer
        Else
            ' Any other nogst takes tax as a percent of cost, whatever FullPrice is. Cost 50 at 10
            ' gives 5.
            Return costPrice * (TaxPer / 100)
        End If
    End Function
    Public Function GetMarkupF(ByVal costPrice As Decimal, ByVal FullPrice As Decimal, ByVal Taxper As Decimal, ByVal nogst As Decimal) As Decimal
        Dim calc0 As Decimal
        ' Returns markup as a ratio, not a percent, where 1 means 100%. Zero cost leaves the empty
        ' branch with no Return, giving 0 and never dividing by zero.
        If costPrice = 0 Then
        ElseIf nogst = 0 Then
            ' Price 110 including 10% tax with cost 50: calc0 is 10, and (110 - 10 - 50) / 50 = 1.
            calc0 = (FullPrice / (100 + Taxper)) * Taxper
            Return (FullPrice - calc0 - costPrice) / costPrice
        Else
            calc0 = (costPrice * (Taxper / 100))
            Return (FullPrice - calc0 - costPrice) / costPrice
        End If
    End Function
    ''' <summary>
    ''' Inverse of GetMarkupF, but markup here is a percent that gets divided by 100, so a ratio
    ''' from GetMarkupF must be multiplied by 100 before it is passed in.
    ''' </summary>
    Public Function GetSellF(ByVal costPrice As Decimal, ByVal markup As Decimal, ByVal Taxper As Decimal, ByVal nogst As Decimal) As Decimal
        Dim calc0 As Decimal
        ' With nogst 0 the tax is charged on the marked-up price. Cost 50, markup 100 and tax 10
        ' give calc0 100, then a result of 110, which GetMarkupF maps back to 1.
        If nogst = 0 Then
            calc0 = costPrice + (costPrice * (markup / 100))
            Return calc0 + ((calc0 * Taxper) / 100)
        Else
            ' Otherwise tax is charged on cost alone and the markup is added untaxed. The same
            ' inputs give 55 + 50 = 105, and GetMarkupF with nogst 1 maps 105 back to 1.
            calc0 = costPrice + (costPrice * (Taxper / 100))
            Return calc0 + (costPrice * (markup / 100))
        End If
    End Function
    Public Function taxYearF(ByVal monthin As Integer, ByVal yearin As Integer) As Integer
        ' Reads the global firstmonth, which TaxYearSet must already have set. While firstmonth is
        ' still 0, lastmonth becomes -1 and every month maps to yearin + 1. Each call also
        ' rewrites the shared lastmonth.
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then lastmonth = 12
        If monthin > lastmonth Then Return yearin + 1 Else Return yearin
    End Function
    Public Function YearF(ByVal monthin As Integer, ByVal taxyearin As Integer) As Integer
        lastmonth = firstmonth - 1
        If lastmonth = 0 Then lastmonth = 12
        ' Maps a month in a tax year back to its calendar year. With firstmonth 7, month 9 of tax
        ' year T gives T - 1, and month 3 gives T. Passing 0 uses the global taxyear text.
        If taxyearin = 0 Then taxyearin = CInt(Val(taxyear))
        If monthin > lastmonth Then Return taxyearin - 1 Else Return taxyearin
    End Function
#End Region
#Region "setup colors "
    Public Function RGB(ByVal redn As Integer, ByVal greenn As Integer, ByVal bluen As Integer) As Color
        ' Builds an opaque Color from three channels. CByte rounds a value and throws
        ' OverflowException for anything outside 0 to 255.
        Return Color.FromArgb(CByte(redn), CByte(greenn), CByte(bluen))
    End Function
#End Region
#Region "setup functions and subs"
    Public Function CapsLock() As Boolean
        ' Assigning to the function name sets the return value, the current Caps Lock state.
        CapsLock = My.Computer.Keyboard.CapsLock
    End Function
    Public Function BCaseF(ByVal textdata As String) As String
        ' Text whose trimmed length is under 2 comes back untouched, so "a" stays lower-case.
        If Trim(textdata).Length < 2 Then
            Return textdata
        End If
        Mid(textdata, 1, 1) = UCase(Mid(textdata, 1, 1))
        Dim count1 As Integer
        ' Only raises letters and never lowers them: "mr. smith,jones" becomes "Mr. Smith,Jones",
        ' and capitals already present stay as they are. Any character after a space, full stop or
        ' comma is upper-cased. The Mid statements change only the local ByVal copy.
        For count1 = 2 To Len(textdata)
            If Mid(textdata, count1 - 1, 1) = " " _
                  Or Mid(textdata, count1 - 1, 1) = "." _
                  Or Mid(textdata, count1 - 1, 1) = "," _
            Then Mid(textdata, count1, 1) = UCase(Mid(textdata, count1, 1))
        Next
        Return textdata

    End Function
    Public Sub loadkeys(ByVal formfrom As Form, ByVal topposs As Integer)
        ' Keeps the calling form and position in the shared formname and toppos. It then shows
        ' keypad, calls its resetkeys, and gives focus back to the calling form, so that form is
        ' the one focused when this returns.
        formname = formfrom
        toppos = topposs
        keypad.Visible = True
        keypad.resetkeys()
        formname.Focus()
    End Sub
    Public Sub panborder(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal redn As Integer, ByVal Greenn As Integer, ByVal Bluen As Integer)
        ' Intended for a Paint handler, passing its own sender and e. sender is read late-bound,
        ' so it must be an object with a DisplayRectangle. The width and height are cut by one
        ' because a one-pixel pen outline covers width + 1 pixels, which would push the right and
        ' bottom edges out of view.
        Dim Pen0 As New Pen(RGB(redn, Greenn, Bluen)), AdjRect0 As Rectangle = sender.DisplayRectangle
        AdjRect0.Height -= 1
        AdjRect0.Width -= 1
        e.Graphics.DrawRectangle(Pen0, AdjRect0)
        Pen0.Dispose()
    End Sub
    Public Sub DialComPort(ByVal Portnum As String, ByVal BaudRate As String, ByVal number As String)
        On Error GoTo L0
        ' Val reads digits up to the first character it cannot use, so a number starting with "("
        ' reads as 0 and is turned away here.
        If Val(number) = 0 Then MsgBox("No Phone Number was found", MsgBoxStyle.Critical) : Exit Sub

        ' The port name must begin with COM and the baud text must read as a nonzero number before
        ' any port is opened.
        If Mid(Portnum, 1, 3) <> "COM" Or Val(BaudRate) = 0 Then MsgBox("No Phone Dialing Setups found" & Chr(13) & "Check Setups in Phone Book", MsgBoxStyle.Critical) : Exit Sub

        ' 8 data bits, no parity, one stop bit, with XOn/XOff flow control.
        Dim MyPort As New SerialPort(Portnum, CInt(Val(BaudRate)), Parity.None, 8, StopBits.One)
        MyPort.NewLine = Environment.NewLine
        MyPort.DiscardNull = False
        MyPort.Handshake = Handshake.XOnXOff
        MyPort.Open()
        ' Hayes command: "Dt" tone-dials the number, and the trailing ";" returns the modem to
        ' command mode after dialling so the handset can take the call. WriteLine adds NewLine
        ' after the vbCrLf already in the text.
        MyPort.WriteLine("AT&C1&D2Dt" & " " & number & ";" & vbCrLf)
        ' The modal message box holds the call open until the user clicks OK, and only then is ATH
        ' sent to hang up.
        MsgBox("Dialing " & number & " Please Pick Up Hand set and click Ok" & Chr(13) & "OR Press OK to Hang Up", MsgBoxStyle.Information)
        MyPort.WriteLine("ATH" & vbCrLf)
' A successful run also falls through to this label with Err.Number 0, so only Close runs. After a
' failure the error number and description are shown first.
L0:
        If Err.Number <> 0 Then MsgBox(Portnum & " could not dial " & Str(Err.Number) & " - " & Err.Description, MsgBoxStyle.Critical)
        MyPort.Close()

    End Sub
    Public Sub loadhelp(ByVal helpfile As String)
        ' The path starts from the current working directory, not the executable's folder, so code
        ' that changes that directory also changes where help files are looked for. The path is
        ' kept in the shared Rub, replacing what it held.
        Rub = CurDir() & "\" & "help\" & helpfile
        On Error GoTo L0
        Dim launcher As New Process()
        launcher.StartInfo.FileName = Rub
        launcher.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
        launcher.Start()
        ' Dispose releases only the Process object, and the launched program keeps running.
        launcher.Dispose()
        Exit Sub
L0:
        ' Turns errors off inside the handler so a failure while showing the message does not
        ' raise again.
        On Error Resume Next
        MsgBox("HELP FILES COULD NOT LOAD " & Rub)
    End Sub
    Public Sub loadprogram(ByVal program As String)
        ' Same pattern as loadhelp, but the file sits directly under the current directory and
        ' opens in a normal window. The path also goes into the shared Rub.
        Rub = CurDir() & "\" & program
        On Error GoTo L0
        Dim launcher As New Process()
        launcher.StartInfo.FileName = Rub
        launcher.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        launcher.Start()
        launcher.Dispose()
        Exit Sub
L0:
        On Error Resume Next
        MsgBox("PROGRAM FILE COULD NOT LOAD " & Rub)
    End Sub

#End Region
End Module
