''' <summary>
''' Does SolidWorks' part for the add-in: registers it, loads it into the SldWorks stand-in with the
''' revision given on the command line, calls each menu it added, unloads and unregisters it.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim revision As String = If(args.Length > 0, args(0), "32.0.0")
        SwAddin.RegisterFunction(GetType(SwAddin))

        Dim app As New SldWorks(revision)
        Dim addin As New SwAddin()
        Console.WriteLine("SolidWorks revision " & revision)
        Console.WriteLine("ConnectToSW: " & addin.ConnectToSW(app, 1))
        For Each menu In app.Menus.ToArray()
            Console.WriteLine("menu: " & menu.Text & " -> " & menu.Callback)
        Next
        For Each menu In app.Menus.ToArray()
            If menu.Callback <> "" Then
                Console.WriteLine("calling " & menu.Callback)
                CallByName(app.CallbackTarget, menu.Callback, CallType.Method)
            End If
        Next
        Console.WriteLine("DisconnectFromSW: " & addin.DisconnectFromSW())

        SwAddin.UnregisterFunction(GetType(SwAddin))
    End Sub
End Module
