Imports LorlaVik

''' <summary>
''' The add-in as SolidWorks loads it, through the SldWorks stand-in; the licence stand-in refuses.
''' </summary>
Public Class AddinTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts and ends with both licence keys under the current user deleted, so the
    ''' state written by one ConnectToSW never decides the next test.
    ''' </summary>
    Private Const ProductKey As String = "Software\CKIT\BTKIT0010100SWCK2010"
    Private Const CompatibilityKey As String = "Software\BRAVINOR\BTKIT0010100SWCK2010"
    Private ReadOnly dialogs As New Dialogs()

    ''' <summary>
    ''' xUnit creates a new instance for each Fact, so this constructor runs before every test and
    ''' Dispose after it.
    ''' </summary>
    Public Sub New()
        DeleteLicenceKeys()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the dialog timer first means no window opened later is answered or recorded.
        dialogs.Dispose()
        DeleteLicenceKeys()
    End Sub

    Private Shared Sub DeleteLicenceKeys()
        ' With False as the second argument, DeleteSubKeyTree does not throw when the key is
        ' already absent.
        Registry.CurrentUser.DeleteSubKeyTree(ProductKey, False)
        Registry.CurrentUser.DeleteSubKeyTree(CompatibilityKey, False)
    End Sub

    Private Function Product(name As String) As Object
        ' The null-conditional call yields Nothing when the product key does not exist, so callers
        ' can assert on a value that was never written.
        Return Registry.CurrentUser.OpenSubKey(ProductKey)?.GetValue(name)
    End Function

    Private Shared Function Stamp(time As Date) As String
        ' Quoted separators keep "/" and ":" literal, so the stored stamp does not follow the
        ' current culture's date and time separators.
        Return time.ToString("yyyy'/'MM'/'dd HH':'mm':'ss")
    End Function

    <Fact>
    Public Sub RegisterAndUnregister()
        ' The braced GUID string is the form the add-in's registry key names use.
        Dim guid = "{" & GetType(SwAddin).GUID.ToString() & "}"
        SwAddin.RegisterFunction(GetType(SwAddin))
        Dim addin = Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Addins\" & guid)
        Assert.Equal("LorlaVik description", addin.GetValue("Description"))
        Assert.Equal("LorlaVik", addin.GetValue("Title"))
        Assert.NotNull(Registry.CurrentUser.OpenSubKey("Software\SolidWorks\AddInsStartup\" & guid))

        SwAddin.UnregisterFunction(GetType(SwAddin))
        Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Addins\" & guid))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Software\SolidWorks\AddInsStartup\" & guid))
        Assert.Empty(dialogs.Messages)

        ' A second unregister finds nothing to remove and reports it in a message box; its empty
        ' title is why the recorded text starts with ": ".
        SwAddin.UnregisterFunction(GetType(SwAddin))
        Assert.StartsWith(": There was a problem unregistering this dll: ", dialogs.Messages.Single())
    End Sub

    <Fact>
    Public Sub UnsupportedRevisionIsRefused()
        ' Revision 30 is refused: one message box, a stamp under "99" from the last few seconds,
        ' and no "02" value.
        Dim app As New SldWorks("30.0.0")
        Assert.False(New SwAddin().ConnectToSW(app, 1))
        Assert.Equal("ＣＡＤ便利ツール: 現在、使用中のツールはSolidWorks2025対応版です。" & vbCr & vbCr & "未対応バージョンのため、組込を中止します。", dialogs.Messages.Single())
        Assert.InRange(CDate(Product("99")), Now.AddSeconds(-5), Now)
        Assert.Null(Product("02"))

        ' With a stamp only five seconds old, the refusal is repeated silently, and no second
        ' message box is recorded.
        Registry.CurrentUser.OpenSubKey(ProductKey, True).SetValue("99", Stamp(Now.AddSeconds(-5)))
        Assert.False(New SwAddin().ConnectToSW(app, 1))
        Assert.Single(dialogs.Messages)

        ' With a stamp five minutes old the message returns, naming revision 34 as SolidWorks2026,
        ' and no menu reaches either app.
        Registry.CurrentUser.OpenSubKey(ProductKey, True).SetValue("99", Stamp(Now.AddMinutes(-5)))
        Assert.False(New SwAddin().ConnectToSW(New SldWorks("34.0.0"), 1))
        Assert.EndsWith("SolidWorks2026は、未対応バージョンのため、組込を中止します。", dialogs.Messages.Last())
        Assert.Empty(app.Menus)
    End Sub

    <Fact>
    Public Sub ConnectAtSupportedRevisionIsRefusedByTheLicence()
        ' At supported revision 32.1.0 the licence refuses without any message box, yet "02" is
        ' still written and no menu is added.
        Dim app As New SldWorks("32.1.0")
        Assert.False(New SwAddin().ConnectToSW(app, 1))
        Assert.Empty(app.Menus)
        Assert.Equal("Colection Kit", Product("02"))
        Assert.Empty(dialogs.Messages)

        ' A failure within the last 30 seconds refuses at once, before the licence DLL is asked.
        Registry.CurrentUser.DeleteSubKeyTree(CompatibilityKey)
        Assert.False(New SwAddin().ConnectToSW(app, 1))
        Assert.Null(Registry.CurrentUser.OpenSubKey(CompatibilityKey))
    End Sub

    <Fact>
    Public Sub DisconnectRemovesTheLicenceReturnMenu()
        Dim app As New SldWorks("32.0.0")
        ' These two entries stand for menus already added by another add-in; after a refused
        ' connect, disconnecting removes only the ライセンス返却 entry.
        app.AddMenuItem3(0, 1, "ライセンス返却@コレクションキットR", -1, "PririmexLHenkyaku", "", "", "")
        app.AddMenuItem3(0, 1, "残日数表示@コレクションキットR", -1, "PririmexLkcheck", "", "", "")
        Dim addin As New SwAddin()
        addin.ConnectToSW(app, 1)
        Assert.True(addin.DisconnectFromSW())
        Assert.Equal({"残日数表示@コレクションキットR"}, app.Menus.Select(Function(m) m.Text))
    End Sub

    <Fact>
    Public Sub MenusEndInTheLicenceRefusal()
        Dim app As New SldWorks("32.0.0")
        Call New SwAddin().ConnectToSW(app, 1)
        ' Each callback is invoked by name on the object the add-in passed to
        ' SetAddinCallbackInfo; with the licence refused, each ends in its refusal message.
        For Each callback In {"EditCalloutFormat", "PririmexLkcheck", "PririmexLHenkyaku"}
            CallByName(app.CallbackTarget, callback, CallType.Method)
        Next
        Assert.Equal({"ＣＡＤ便利ツール: ライセンスの取得ができないため実行できません。",
                      "ＣＡＤ便利ツール: ライセンスの残日数を取得できません。",
                      "ＣＡＤ便利ツール: ライセンスを返却できませんでした。"}, dialogs.Messages)
        ' No form other than a message box was ever shown, so the editor was not opened.
        Assert.Empty(dialogs.FormsSeen)
    End Sub
End Class
