Imports LorlaVik

''' <summary>
''' The editor, created and shown as EditCalloutFormat does once the licence passes, worked through
''' its controls as a user would. Each test has its own calloutformat.txt in a temporary folder,
''' stored in LorlaVik.ini as the last path.
''' </summary>
Public Class EditorTests
    Implements IDisposable

    ''' <summary>
    ''' calloutformat.txt is written and read as Shift_JIS, so the Japanese text in the entries
    ''' compares equal after the editor saves it.
    ''' </summary>
    Private Shared ReadOnly SjisEncoding As Encoding = Encoding.GetEncoding("shift_jis")
    ''' <summary>
    ''' A line starting with "*" is a comment, a bracketed line opens a standard, and a line ending
    ''' ";\" continues its entry on the next line; the later tests index into this array (3 and 4
    ''' are HOLE-BLIND, 5 HOLE-THRU, 6 a comment, 7 and 8 the csns countersink, 10 the csfs one).
    ''' </summary>
    Private Shared ReadOnly Sample As String() = {
        "* LorlaVik test format",
        "[JIS]",
        "JIS-COUNT-DELIMITER=-",
        "HOLE-BLIND=<MOD-DIAM><hw-diam> キリ;\",
        "<HOLE-DEPTH><hw-depth>",
        "HOLE-THRU=<MOD-DIAM><hw-diam> キリ 通し",
        "* <MOD-DIAM> キリ",
        "COUNTERSINK-BLIND(csns)=<MOD-DIAM><hw-csdia> 皿;\",
        "<MOD-DIAM><hw-diam>",
        "TAP-DRILLTHRU(cstt)=<hw-threaddesc>",
        "COUNTERSINK-BLIND(csfs)=<hw-fscsdia> 裏皿",
        "[ISO]",
        "HOLE-BLIND=<MOD-DIAM><hw-diam> キリ"}

    ''' <summary>
    ''' A new GUID per test instance keeps each test's file and backups apart from every other
    ''' test's.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "lorlavik-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly calloutFormat As String = Path.Combine(folder, "calloutformat.txt")
    ''' <summary>LorlaVik.ini lies beside the program that loads the add-in, here the test host.</summary>
    Private ReadOnly iniFile As String = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location), "LorlaVik.ini")
    Private ReadOnly dialogs As New Dialogs()
    ''' <summary>
    ''' Set by WithEditor; Find and the helpers below look only inside this form.
    ''' </summary>
    Private form As FormMain

    Public Sub New()
        ' The file exists and its path is stored before the editor is created, so the editor can
        ' load it at start-up.
        Directory.CreateDirectory(folder)
        File.WriteAllLines(calloutFormat, Sample, SjisEncoding)
        StorePath(calloutFormat)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dialogs.Dispose()
        ' Deleting LorlaVik.ini keeps a path stored by this test from reaching the next one.
        File.Delete(iniFile)
        ' The recursive delete also removes the backups and the "other" folder that the tests
        ' create.
        Directory.Delete(folder, True)
    End Sub

    Private Sub StorePath(path As String)
        ' The ini holds a single section with a single key, the path the editor reads at start-up.
        File.WriteAllText(iniFile, "[General]" & vbCrLf & "lastCalloutFormatPath=" & path & vbCrLf)
    End Sub

    ''' <summary>Shows the editor modally and works it from inside its message loop.</summary>
    Private Sub WithEditor(work As Action)
        ' The work runs inside the Shown handler, within the modal loop, so an assertion failure
        ' is caught here rather than lost inside that loop.
        Dim failure As Exception = Nothing
        form = New FormMain()
        AddHandler form.Shown, Sub()
                                   Try
                                       work()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   ' When the work itself closed the form, as ButtonClose does,
                                   ' Visible is already False and the form is not closed a second
                                   ' time.
                                   If form.Visible Then form.Close()
                               End Sub
        ' ShowDialog blocks until the form closes; the Dialogs timer ticks inside this modal loop
        ' and answers the message boxes the editor opens.
        form.ShowDialog()
        ' The caught failure is rethrown after the dialog has closed, carrying the original as its
        ' inner exception.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Function Find(Of T As Control)(name As String) As T
        ' Searching recursively finds controls nested in panels or group boxes; Single throws if
        ' the name is missing or appears more than once.
        Return DirectCast(form.Controls.Find(name, True).Single(), T)
    End Function

    Private Sub Choose(name As String, item As String)
        ' Setting SelectedItem raises the same selection-changed handlers a user's choice would.
        Find(Of ComboBox)(name).SelectedItem = item
    End Sub

    Private Sub Click(name As String)
        Find(Of Button)(name).PerformClick()
    End Sub

    Private Function Text(name As String) As String
        Return Find(Of Control)(name).Text
    End Function

    ''' <summary>
    ''' This chain of choices leads to a plain hole entry: with Blind the editor shows HOLE-BLIND,
    ''' and with Thru it shows HOLE-THRU.
    ''' </summary>
    Private Sub ChooseHole(oshidashi As String)
        Choose("ComboBox1_kikaku", "JIS")
        Choose("ComboBox2_type", "穴")
        Choose("ComboBox3_shyrui", "ねじすきま/ねじ下穴ドリル/ドリルサイズ/ダウエル穴(はめあい無し)")
        Choose("ComboBox5_oshidashi", oshidashi)
    End Sub

    Private Const Blind As String = "ブラインド/頂点指定/端サーフェス指定/オフセット開始サーフェス指定"
    Private Const Thru As String = "全貫通/次サーフェスまで"

    ''' <summary>Writes a second calloutformat.txt, in its own folder as the file filter needs.</summary>
    Private Function OtherCalloutFormat(lines As String()) As String
        ' The subfolder keeps the file name calloutformat.txt while sitting inside the test
        ' folder, so Dispose removes it too.
        Dim other = Path.Combine(folder, "other", "calloutformat.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(other))
        File.WriteAllLines(other, lines, SjisEncoding)
        Return other
    End Function

    Private Function SavedLines() As String()
        Return File.ReadAllLines(calloutFormat, SjisEncoding)
    End Function

    <Fact>
    Public Sub StartUpLoadsTheStoredPath()
        WithEditor(Sub()
                       Assert.Equal(calloutFormat, Text("TextBoxCalloutFormatTextPath"))
                       ChooseHole(Blind)
                       Click("ButtonDisplay")
                       Assert.Equal({"<MOD-DIAM><hw-diam> キリ", "<HOLE-DEPTH><hw-depth>"}, Find(Of TextBox)("TextBoxEditor").Lines)
                   End Sub)
        Assert.Empty(dialogs.Messages)

        ' When the stored path names a missing file, the editor starts with an empty path box and
        ' shows no message.
        StorePath(Path.Combine(folder, "missing", "calloutformat.txt"))
        WithEditor(Sub() Assert.Equal("", Text("TextBoxCalloutFormatTextPath")))
    End Sub

    <Fact>
    Public Sub ChoicesCascade()
        WithEditor(Sub()
                       ' Each combo box stays disabled until the one before it has a value;
                       ' changing an earlier choice clears the later ones and disables them again.
                       Assert.False(Find(Of ComboBox)("ComboBox2_type").Enabled)
                       Choose("ComboBox1_kikaku", "JIS")
                       Assert.True(Find(Of ComboBox)("ComboBox2_type").Enabled)

                       Choose("ComboBox2_type", "穴")
                       Assert.True(Find(Of ComboBox)("ComboBox3_shyrui").Enabled)
                       Assert.False(Find(Of ComboBox)("ComboBox5_oshidashi").Enabled)
                       ' Only the fitted dowel hole needs a fit choice before the extrusion box is
                       ' enabled.
                       Choose("ComboBox3_shyrui", "ダウエル穴(はめあい)")
                       Assert.True(Find(Of ComboBox)("ComboBox4_hameai").Enabled)
                       Choose("ComboBox4_hameai", "すきまばめ")
                       Assert.True(Find(Of ComboBox)("ComboBox5_oshidashi").Enabled)

                       Choose("ComboBox2_type", "ねじ穴-ストレート")
                       Assert.Equal("", Text("ComboBox3_shyrui"))
                       Assert.False(Find(Of ComboBox)("ComboBox4_hameai").Enabled)
                       Choose("ComboBox5_oshidashi", Thru)
                       Assert.True(Find(Of ComboBox)("ComboBox6_neji").Enabled)
                       Choose("ComboBox6_neji", Thru)
                       ' A through-threaded hole offers exactly these two thread choices.
                       Assert.Equal({"ねじ山削除/ねじ下穴ドリル直径", "ねじ山"}, Find(Of ComboBox)("ComboBox7_nejiyama").Items.Cast(Of String)())
                       Choose("ComboBox7_nejiyama", "ねじ山")

                       ' The ねじすきま check box is enabled only for the 皿穴 type, and choosing that
                       ' type disables the thread boxes and clears their text.
                       Assert.False(Find(Of CheckBox)("CheckBoxNejiSukima").Enabled)
                       Choose("ComboBox2_type", "皿穴")
                       Assert.True(Find(Of CheckBox)("CheckBoxNejiSukima").Enabled)
                       Assert.False(Find(Of ComboBox)("ComboBox6_neji").Enabled)
                       Assert.Equal("", Text("ComboBox7_nejiyama"))

                       ' Changing the standard clears the hole type, so the extrusion box goes
                       ' back to disabled.
                       Choose("ComboBox1_kikaku", "ISO")
                       Assert.Equal("", Text("ComboBox2_type"))
                       Assert.False(Find(Of ComboBox)("ComboBox5_oshidashi").Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DisplayShowsTheChosenEntry()
        WithEditor(Sub()
                       Choose("ComboBox1_kikaku", "JIS")
                       Choose("ComboBox2_type", "皿穴")
                       Choose("ComboBox5_oshidashi", Blind)
                       Find(Of CheckBox)("CheckBoxSaraAnaHyomen").Checked = True
                       Click("ButtonDisplay")
                       Assert.Equal({"<MOD-DIAM><hw-csdia> 皿", "<MOD-DIAM><hw-diam>"}, Find(Of TextBox)("TextBoxEditor").Lines)
                       Assert.Equal({"Φ<皿穴の直径> 皿", "Φ<直径>"}, Find(Of TextBox)("TextBoxConvertResult").Lines)

                       ' The counterbore variant chosen under ねじすきま no longer counts once ねじすきま is off.
                       Find(Of CheckBox)("CheckBoxNejiSukima").Checked = True
                       Find(Of RadioButton)("RadioButtonSaraZaguri").Checked = True
                       Find(Of CheckBox)("CheckBoxNejiSukima").Checked = False
                       Find(Of CheckBox)("CheckBoxSaraAnaHyomen").Checked = False
                       ' With only the back-side box checked, the csfs entry is the one shown.
                       Find(Of CheckBox)("CheckBoxSaraAnaUramen").Checked = True
                       Click("ButtonDisplay")
                       Assert.Equal("<hw-fscsdia> 裏皿", Text("TextBoxEditor"))
                   End Sub)
        Assert.Empty(dialogs.Messages)
    End Sub

    <Fact>
    Public Sub DisplayRefusesWhatItCannotShow()
        WithEditor(Sub()
                       Choose("ComboBox1_kikaku", "JIS")
                       Choose("ComboBox2_type", "穴")
                       ' Display with no kind chosen gives the first message; the fitted dowel
                       ' with しまりばめ has no entry in the file, which gives the second and leaves
                       ' the editor empty.
                       Click("ButtonDisplay")
                       Choose("ComboBox3_shyrui", "ダウエル穴(はめあい)")
                       Choose("ComboBox4_hameai", "しまりばめ")
                       Choose("ComboBox5_oshidashi", Blind)
                       Click("ButtonDisplay")
                       Assert.Equal("", Text("TextBoxEditor"))
                       ' Once the file is deleted, Display reports that the chosen
                       ' calloutformat.txt does not exist.
                       File.Delete(calloutFormat)
                       Click("ButtonDisplay")
                   End Sub)
        Assert.Equal({"穴寸法テキスト編集ツール: 種類を指定してから「表示」して下さい。",
                      "穴寸法テキスト編集ツール: 目的の穴寸法テキストを特定できません",
                      "穴寸法テキスト編集ツール: 指定したcalloutformat.txtが存在しません。"}, dialogs.Messages)
    End Sub

    <Fact>
    Public Sub InsertPutsTheVariableAtTheCaret()
        WithEditor(Sub()
                       ChooseHole(Thru)
                       Click("ButtonDisplay")
                       Dim editor = Find(Of TextBox)("TextBoxEditor")
                       ' Insert with no variable chosen gives the only message this test records.
                       Click("ButtonInsert")
                       editor.Focus()
                       ' The caret at 10 sits just after "<MOD-DIAM>", which is ten characters
                       ' long; only the part of the item before the spaces is inserted there, and
                       ' 全貫通 is its label in the converted view.
                       editor.SelectionStart = 10
                       Choose("ComboBoxVariable", "<hw-thru>    全貫通")
                       Click("ButtonInsert")
                       Assert.Equal("<MOD-DIAM><hw-thru><hw-diam> キリ 通し", editor.Text)
                       Assert.Equal("Φ全貫通<直径> キリ 通し", Text("TextBoxConvertResult"))
                   End Sub)
        Assert.Equal({"穴寸法テキスト編集ツール: 変数を選択、または編集欄で挿入位置を指定してください"}, dialogs.Messages)
    End Sub

    <Fact>
    Public Sub ApplyReplacesTheEntry()
        WithEditor(Sub()
                       ChooseHole(Blind)
                       ' Apply before any Display is refused with the first recorded message.
                       Click("ButtonApply")
                       Click("ButtonDisplay")
                       ' These three lines are saved as "A;\", "B;\" and "C": every line but the
                       ' last gets the continuation mark, and the old two-line entry is replaced,
                       ' so HOLE-THRU follows directly after it.
                       Find(Of TextBox)("TextBoxEditor").Text = "A" & vbCrLf & "B" & vbCrLf & "C"
                       Click("ButtonApply")
                       ' An option that keeps the editor open does not move Apply to another entry.
                       Choose("ComboBox2_type", "皿穴")
                       Choose("ComboBox5_oshidashi", Blind)
                       Find(Of CheckBox)("CheckBoxSaraAnaHyomen").Checked = True
                       Click("ButtonDisplay")
                       Find(Of TextBox)("TextBoxEditor").Text = "X"
                       ' The saved file shows X in the csns entry that was displayed, while the
                       ' csfs entry keeps its old text.
                       Find(Of CheckBox)("CheckBoxSaraAnaHyomen").Checked = False
                       Find(Of CheckBox)("CheckBoxSaraAnaUramen").Checked = True
                       Click("ButtonApply")
                       ' Apply changes only the text held in memory and enables Refresh; the file
                       ' is written only when Refresh is clicked.
                       Assert.True(Find(Of Button)("ButtonRefreshFile").Enabled)
                       Click("ButtonRefreshFile")
                   End Sub)
        Assert.Equal("穴寸法テキスト編集ツール: 穴寸法テキストを「表示」してから「適用」して下さい。", dialogs.Messages.First())
        Assert.Equal({"JIS-COUNT-DELIMITER=-", "HOLE-BLIND=A;\", "B;\", "C", "HOLE-THRU=<MOD-DIAM><hw-diam> キリ 通し"}, SavedLines().Skip(2).Take(5))
        Assert.Equal({"COUNTERSINK-BLIND(csns)=X", "TAP-DRILLTHRU(cstt)=<hw-threaddesc>", "COUNTERSINK-BLIND(csfs)=<hw-fscsdia> 裏皿"}, SavedLines().Skip(8).Take(3))
    End Sub

    Private Sub ReplaceAll(scope As String, target As String, replacement As String)
        Find(Of RadioButton)(scope).Checked = True
        Choose("ComboBoxReplaceTarget", target)
        ' The replacement is typed into the combo box's text rather than chosen from its items.
        Find(Of ComboBox)("ComboBoxReplaceResultText").Text = replacement
        Click("ButtonReplaceAll")
    End Sub

    <Fact>
    Public Sub ReplaceAllInTheStandard()
        WithEditor(Sub()
                       Choose("ComboBox1_kikaku", "JIS")
                       ReplaceAll("RadioButtonReplaceTypeKikaku", "キリ", "ドリル")
                       Assert.True(Find(Of Button)("ButtonRefreshFile").Enabled)
                       Click("ButtonRefreshFile")
                   End Sub)
        Assert.Equal("穴寸法テキスト編集ツール: 2件の置換を行いました。", dialogs.Messages.First())
        Dim saved = SavedLines()
        Assert.Equal("HOLE-BLIND=<MOD-DIAM><hw-diam> ドリル;\", saved(3))
        Assert.Equal("HOLE-THRU=<MOD-DIAM><hw-diam> ドリル 通し", saved(5))
        Assert.Equal(Sample.Where(Function(line, i) i <> 3 AndAlso i <> 5), saved.Where(Function(line, i) i <> 3 AndAlso i <> 5))
    End Sub

    <Fact>
    Public Sub ReplaceAllInTheHoleTypeOrExtrusion()
        WithEditor(Sub()
                       Choose("ComboBox1_kikaku", "JIS")
                       Choose("ComboBox2_type", "皿穴")
                       ' The extrusion scope is refused while no extrusion has been chosen; the 皿穴
                       ' scope then replaces both <MOD-DIAM> occurrences in the csns entry.
                       ReplaceAll("RadioButtonReplaceTypeOshidashi", "<MOD-DIAM>    Φ", "DIA")
                       ReplaceAll("RadioButtonReplaceTypeAna", "<MOD-DIAM>    Φ", "DIA")
                       ChooseHole(Thru)
                       ' In the through-hole scope only HOLE-THRU changes; HOLE-BLIND and the
                       ' comment line keep <MOD-DIAM>.
                       ReplaceAll("RadioButtonReplaceTypeOshidashi", "<MOD-DIAM>    Φ", "DIA")
                       ' With no target selected, Replace All asks for one and changes nothing.
                       Find(Of ComboBox)("ComboBoxReplaceTarget").SelectedIndex = -1
                       Click("ButtonReplaceAll")
                       Click("ButtonRefreshFile")
                   End Sub)
        Assert.Equal({"穴寸法テキスト編集ツール: 規格・穴タイプ・押出しを指定してから「一括置換」して下さい。",
                      "穴寸法テキスト編集ツール: 2件の置換を行いました。",
                      "穴寸法テキスト編集ツール: 1件の置換を行いました。",
                      "穴寸法テキスト編集ツール: 「置換対象」を選択して下さい。"}, dialogs.Messages.Take(4))
        Dim saved = SavedLines()
        Assert.Equal("HOLE-BLIND=<MOD-DIAM><hw-diam> キリ;\", saved(3))
        Assert.Equal("HOLE-THRU=DIA<hw-diam> キリ 通し", saved(5))
        Assert.Equal("* <MOD-DIAM> キリ", saved(6))
        Assert.Equal({"COUNTERSINK-BLIND(csns)=DIA<hw-csdia> 皿;\", "DIA<hw-diam>"}, saved.Skip(7).Take(2))
    End Sub

    <Fact>
    Public Sub SaveKeepsABackupAndWritesTheJisMark()
        Dim original = File.ReadAllBytes(calloutFormat)
        WithEditor(Sub()
                       ChooseHole(Blind)
                       ' The JIS mark box is filled from the JIS-COUNT-DELIMITER line of the
                       ' loaded file.
                       Assert.Equal("-", Text("TextBoxJISHoleMark"))
                       Click("ButtonDisplay")
                       Click("ButtonApply")
                       ' A blank mark is refused on save: the file keeps its original bytes and
                       ' Refresh stays enabled.
                       Find(Of TextBox)("TextBoxJISHoleMark").Text = " "
                       Click("ButtonRefreshFile")
                       Assert.Equal(original, File.ReadAllBytes(calloutFormat))
                       Assert.True(Find(Of Button)("ButtonRefreshFile").Enabled)
                       Find(Of TextBox)("TextBoxJISHoleMark").Text = "×"
                       ' A successful save copies the old file to a timestamped backup, writes the
                       ' new one, and then disables Refresh.
                       Click("ButtonRefreshFile")
                       Assert.False(Find(Of Button)("ButtonRefreshFile").Enabled)
                   End Sub)
        Assert.Equal({"穴寸法テキスト編集ツール: JIS穴数表記が空白です。表記文字を入力して下さい。",
                      "穴寸法テキスト編集ツール: calloutformat.txt を更新しました。"}, dialogs.Messages)
        Dim backup = Directory.GetFiles(folder, "calloutformat_*.txt").Single()
        Assert.Matches("calloutformat_\d{8}_\d{6}\.txt$", backup)
        Assert.Equal(original, File.ReadAllBytes(backup))
        Dim expected = Sample.ToArray()
        ' Only the delimiter line changes, since the applied entry was displayed and applied
        ' without edits.
        expected(2) = "JIS-COUNT-DELIMITER=×"
        Assert.Equal(expected, SavedLines())
    End Sub

    <Fact>
    Public Sub OpenLoadsTheChosenFile()
        Dim other = OtherCalloutFormat({"[JIS]", "JIS-COUNT-DELIMITER=・", "HOLE-BLIND=<hw-diam> OTHER"})
        WithEditor(Sub()
                       ChooseHole(Blind)
                       Click("ButtonDisplay")
                       Click("ButtonApply")
                       ' "No" answers the unsaved-changes prompt, so the pending change is dropped
                       ' and the file on disk keeps the sample text.
                       dialogs.Answers.Enqueue("No")
                       dialogs.FileToOpen = other
                       ' While another handle holds the file with FileShare.None, the editor
                       ' reports that it cannot edit it and keeps the current path.
                       Using File.Open(other, FileMode.Open, FileAccess.Read, FileShare.None)
                           Click("ButtonOpenCalloutFormatText")
                           Assert.Equal(calloutFormat, Text("TextBoxCalloutFormatTextPath"))
                       End Using
                       ' Once that handle is closed, the same file opens with no new prompt, and
                       ' its delimiter and entry replace those of the first file.
                       Click("ButtonOpenCalloutFormatText")
                       Assert.Equal(other, Text("TextBoxCalloutFormatTextPath"))
                       Assert.Equal("・", Text("TextBoxJISHoleMark"))
                       Click("ButtonDisplay")
                       Assert.Equal("<hw-diam> OTHER", Text("TextBoxEditor"))
                   End Sub)
        Assert.Equal({"穴寸法テキスト編集ツール: 選択中の穴寸法テキストファイル保存されていません。穴寸法テキストファイルを更新しますか。",
                      "file dialog",
                      "穴寸法テキスト編集ツール: この穴寸法テキストファイル(calloutformat.txt)は、編集することができません。",
                      "file dialog"}, dialogs.Messages)
        Assert.Equal(Sample, SavedLines())
    End Sub

    <Fact>
    Public Sub ClearResetsTheForm()
        WithEditor(Sub()
                       Choose("ComboBox1_kikaku", "JIS")
                       Choose("ComboBox2_type", "皿穴")
                       Choose("ComboBox5_oshidashi", Blind)
                       Find(Of CheckBox)("CheckBoxSaraAnaHyomen").Checked = True
                       Find(Of CheckBox)("CheckBoxNejiSukima").Checked = True
                       Click("ButtonDisplay")
                       Choose("ComboBoxVariable", "<hw-diam>    <直径>")
                       Click("ButtonClear")
                       Assert.Equal(-1, Find(Of ComboBox)("ComboBox1_kikaku").SelectedIndex)
                       Assert.Equal("", Text("ComboBox2_type"))
                       Assert.False(Find(Of ComboBox)("ComboBox2_type").Enabled)
                       Assert.False(Find(Of CheckBox)("CheckBoxSaraAnaHyomen").Checked)
                       Assert.False(Find(Of CheckBox)("CheckBoxNejiSukima").Checked)
                       Assert.Equal("", Text("TextBoxEditor"))
                       Assert.Equal(-1, Find(Of ComboBox)("ComboBoxVariable").SelectedIndex)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CloseAsksFirstAndStoresThePath()
        Dim other = OtherCalloutFormat(Sample)
        WithEditor(Sub()
                       ChooseHole(Blind)
                       Click("ButtonDisplay")
                       Click("ButtonApply")
                       dialogs.FileToOpen = other
                       Click("ButtonOpenCalloutFormatText")
                       Click("ButtonDisplay")
                       Click("ButtonApply")
                       ' "No" to the discard prompt keeps the form open; "Yes" closes it and
                       ' stores the last opened path in the ini file.
                       dialogs.Answers.Enqueue("No")
                       Click("ButtonClose")
                       Assert.True(form.Visible)
                       dialogs.Answers.Enqueue("Yes")
                       Click("ButtonClose")
                       Assert.False(form.Visible)
                   End Sub)
        Assert.Equal(2, dialogs.Messages.Where(Function(m) m.EndsWith("変更を破棄して終了しますか。")).Count())
        Assert.Contains("lastCalloutFormatPath=" & other, File.ReadAllText(iniFile))
    End Sub
End Class
