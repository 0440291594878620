<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers. The program keeps its state in module globals, default form instances and the
''' current folder, so the tests run one at a time and each begins from a fresh working folder.
''' </summary>
Module Helpers
    Public ReadOnly BinDir As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' The default form instances, as the program's code names them.
    ''' </summary>
    Function Forms() As mobSync.My.MyProject.MyForms
        Return mobSync.My.MyProject.Forms
    End Function

    ''' <summary>
    ''' Writes the sample working folder of stubs/make-sample.sh into a new temporary folder, makes
    ''' it the current folder and returns it. The forms of an earlier test are closed first and
    ''' the company path is read again at the next start.
    ''' </summary>
    Function Sample() As String
        Forms.mainForm = Nothing
        Forms.keypad = Nothing
        Forms.PasswordForm = Nothing
        tagCompany = 0
        pinUnlocked = 0
        Dim root As String = BinDir
        Do Until File.Exists(Path.Combine(root, "stubs", "make-sample.sh"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim dir As String = Path.Combine(Path.GetTempPath(), "mobSync-" & Guid.NewGuid().ToString("N"))
        Dim script As New ProcessStartInfo("bash", """" & Path.Combine(root, "stubs", "make-sample.sh") & """ """ & dir & """")
        script.UseShellExecute = False
        script.RedirectStandardOutput = True
        script.EnvironmentVariables("MOBINV_EXE") = Path.Combine(BinDir, "MobInv.exe")
        Using run As Process = Process.Start(script)
            run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Assert.Equal(0, run.ExitCode)
        End Using
        ChDir(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Starts the sample's main window as the program does (mainForm_Load), with no PIN prompt.
    ''' </summary>
    Function Started() As mobSync.mainForm
        Sample()
        Forms.mainForm.Show()
        Return Forms.mainForm
    End Function

    ''' <summary>
    ''' Sets the sample's invoice and sync (remote) PINs, so that the start asks for the sync PIN.
    ''' </summary>
    Sub SetPins(ByVal invoicePin As String, ByVal remotePin As String)
        NetPath = ".\mobile\"
        loadone("pinSetup1.fil", 0, 1, 26, pinsetupln)
        pinSetup0.pinInvoice0 = invoicePin
        pinSetup0.pinRemote0 = remotePin
        saveone("pinSetup1.fil", 0, 1, 26, pinsetupln)
    End Sub

    ''' <summary>
    ''' Stock and back orders of the mixer tap, PARTS.Pbr record 2 in the sample's folder.
    ''' </summary>
    Function Tap(ByVal folder As String) As String
        NetPath = ".\" & folder & "\"
        partrec0 = New Partrec()
        loadone("PARTS.Pbr", 0, 2, 1, partln)
        NetPath = ".\mobile\"
        Return Trim(partrec0.Stock0) & "/" & Trim(partrec0.backord0)
    End Function

    ''' <summary>
    ''' Reads record rcnum of a file under the sample folder into the record of loadNoPath type typ.
    ''' </summary>
    Sub Read(ByVal name As String, ByVal rcnum As Integer, ByVal typ As Integer, ByVal ln As Integer)
        loadNoPath(CurDir() & "\" & name, 0, rcnum, typ, ln)
    End Sub

    ''' <summary>
    ''' Runs action while a timer answers what it opens (see AnswerOpen). Returns how many it answered.
    ''' </summary>
    Function Answering(ByVal action As Action, Optional ByVal yes As Boolean = True, Optional ByVal pin As String = Nothing, Optional ByVal reply As String = Nothing) As Integer
        Dim answered As Integer
        Dim tick As New Timer With {.Interval = 100}
        AddHandler tick.Tick, Sub()
                                  If AnswerOpen(yes, pin, reply) Then answered += 1
                              End Sub
        tick.Start()
        Try
            action()
        Finally
            tick.Dispose()
        End Try
        Return answered
    End Function

    ''' <summary>
    ''' Types pin into the PIN dialog and presses OK, types reply into an input box and presses OK,
    ''' or presses the Yes of an open message box (No when yes is False), else its first button. Mono shows both boxes as forms of their own. True when something was answered.
    ''' </summary>
    Function AnswerOpen(ByVal yes As Boolean, ByVal pin As String, Optional ByVal reply As String = Nothing) As Boolean
        If pin IsNot Nothing AndAlso Forms.PasswordForm.Visible Then
            Forms.PasswordForm.PasswordBox.Text = pin
            Forms.PasswordForm.OK_Button.PerformClick()
            Return True
        End If
        For Each box As Form In Application.OpenForms
            If box.Modal AndAlso box.AcceptButton IsNot Nothing AndAlso box.Controls.OfType(Of TextBox)().Any() Then
                box.Controls.OfType(Of TextBox)().First().Text = reply
                box.AcceptButton.PerformClick()
                Return True
            ElseIf box.Modal AndAlso box.GetType().Name.Contains("MessageBox") Then
                Dim buttons = box.Controls.OfType(Of Button)().ToList()
                Dim pick = buttons.Find(Function(b) b.Text.Replace("&", "") = If(yes, "Yes", "No"))
                If pick Is Nothing Then pick = buttons(0)
                pick.PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs this test program as a child process (see Child) in folder dir: it starts mobSync there,
    ''' presses button ("-" for none), answers boxes and types pin, until the program ends itself.
    ''' Returns what the child and the programs it started wrote.
    ''' </summary>
    Function RunChild(ByVal dir As String, ByVal button As String, Optional ByVal pin As String = "") As String
        Dim info As New ProcessStartInfo(Path.Combine(BinDir, "mobSync.Tests.exe"), """" & dir & """" & " " & button & " " & pin)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.WorkingDirectory = dir
        Using child As Process = Process.Start(info)
            Dim ended As Boolean = child.WaitForExit(90000)
            If Not ended Then child.Kill()
            Dim output As String = child.StandardOutput.ReadToEnd()
            Assert.True(ended, "the program did not end: " & output)
            Return output
        End Using
    End Function
End Module

''' <summary>
''' The child process of RunChild, for the jobs that end the program (End): it starts mobSync
''' through My.Application as the program starts, then a timer presses the named button once the
''' main window shows, types the PIN into the PIN dialog and answers each message box Yes or OK.
''' </summary>
Module Child
    Sub Main(ByVal args() As String)
        Dim pressed As Boolean
        Dim tick As New Timer With {.Interval = 200}
        AddHandler tick.Tick,
            Sub()
                Try
                    If Not AnswerOpen(True, If(args.Length > 2, args(2), Nothing)) AndAlso Not pressed AndAlso Forms.mainForm.Visible AndAlso args(1) <> "-" Then
                        pressed = True
                        ' Posted, so that this tick returns and the timer goes on within the boxes.
                        Dim target As Button = Forms.mainForm.Controls.Find(args(1), True)(0)
                        Forms.mainForm.BeginInvoke(New Action(AddressOf target.PerformClick))
                    End If
                Catch ex As Exception
                    Console.WriteLine(ex)
                    Environment.Exit(1)
                End Try
            End Sub
        tick.Start()
        ChDir(args(0))
        mobSync.My.MyProject.Application.Run(args)
    End Sub
End Module
