' Stand-in for the mobile invoicing program (MobInv.exe) of the suite, which is not here.
' mobSync starts it from its working folder after a sync, from the exit button and after a
' wrong or cancelled sync PIN; this stand-in only says that it was started, and from where.
Module MobInv
    Sub Main()
        Console.WriteLine("MobInv.exe (mobile invoicing stand-in) started in " & Environment.CurrentDirectory)
    End Sub
End Module
