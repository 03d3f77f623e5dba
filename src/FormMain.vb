' Edits a hole-callout format file held in calloutFormatDatas, with one CalloutFormatData per file
' line, each tagged with the standard section it sits under. Cascading combo boxes and countersink
' options become a search prefix through GetHoleTypeOption, GetOshidashiOption and GetKeyText.
' SetConvertResult puts the first matching entry, with its ';\' continuation lines, into the
' editor, and ButtonApply_Click writes the editor lines back in its place. ButtonReplaceAll_Click
' rewrites tags over a chosen scope, ReplaceText keeps a symbol preview of the editor, and Save
' backs up the file and rewrites it in Shift_JIS. Any selection change clears the editor, so
' Display must run before Apply or Insert.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class FormMain
    ''' <summary>
    ''' Set when Apply, or a replace-all that changed at least one line, alters calloutFormatDatas;
    ''' cleared by Save and by opening a file. It drives the Enabled state of ButtonRefreshFile and
    ''' the unsaved-changes prompts in the open and close buttons.
    ''' </summary>
    Private Property NeedSaveCalloutFormat As Boolean
    ''' <summary>
    ''' True only while the editor holds an entry found by SetConvertResult. ResetSaraAnaOptions,
    ''' ClearForm and a failed lookup clear it, and Apply and Insert refuse to run without it, which
    ''' keeps the editor tied to EditorDisplayingSearchText.
    ''' </summary>
    Private Property EditorDisplayingData As Boolean
    ''' <summary>
    ''' The search key of the entry that Display put in the editor; Apply writes that entry.
    ''' </summary>
    Private Property EditorDisplayingSearchText As String
    ''' <summary>
    ''' The known standard names in combo order. GetCalloutFormatTextFromFile wraps each one in
    ''' brackets to recognise section header lines, so a name here must match the header text in the
    ''' file exactly.
    ''' </summary>
    Private Property KIKAKU_1 As String()
    ''' <summary>
    ''' Set by the editor's Enter event and cleared by Display and ClearForm, so Insert uses
    ''' SelectionStart only after the user has put the caret in the editor since the last Display.
    ''' </summary>
    Private Property EditorSeletedAtLeastOnce As Boolean
    ''' <summary>
    ''' One item per line of the file, in file order, including headers, comments and blank lines,
    ''' so Save can write the list back as the whole file. Apply, replace-all and ApplyJisHoleMark
    ''' edit it in place; TryLoadCalloutFormatText replaces it, dropping any unsaved edits.
    ''' </summary>
    Private Property calloutFormatDatas As List(Of CalloutFormatData)
    ''' <summary>
    ''' Tag-to-label pairs used only by ReplaceText to build the preview; the editor text and the
    ''' file keep the raw tags.
    ''' </summary>
    Private Property ReplaceTextList As List(Of ReplaceTextData)

    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts empty so GetJisHoleMark and the lookups run, finding nothing, before any file has
        ' been read.
        calloutFormatDatas = New List(Of CalloutFormatData)
        ' Each pair is applied with Replace in list order. Every tag keeps both angle brackets, so
        ' a short tag such as <hw-thru> does not match inside a longer one such as
        ' <hw-thruholedepth>.
        ReplaceTextList = New List(Of ReplaceTextData) From {
            New ReplaceTextData("<MOD-DIAM>", "Φ"),
            New ReplaceTextData("<MOD-DEG>", "°"),
            New ReplaceTextData("<MOD-PM>", "±"),
            New ReplaceTextData("<MOD-CL>", "CL"),
            New ReplaceTextData("<MOD-BOX>", "□"),
            New ReplaceTextData("<HOLE-DEPTH>", "↓"),
            New ReplaceTextData("<HOLE-SPOT>", "凵"),
            New ReplaceTextData("<HOLE-SINK>", "∨"),
            New ReplaceTextData("<hw-slot-length>", "<スロット長さ>"),
            New ReplaceTextData("<hw-slot-width>", "<スロット幅>"),
            New ReplaceTextData("<hw-drlang>", "<ドリル角度>"),
            New ReplaceTextData("<hw-headclr>", "<ねじのすきま>"),
            New ReplaceTextData("<hw-tapdrldepth>", "<ねじ下穴ドリルの深さ>"),
            New ReplaceTextData("<hw-tapdrldia>", "<ねじ下穴ドリル直径>"),
            New ReplaceTextData("<hw-threadsize>", "<ねじ山サイズ>"),
            New ReplaceTextData("<hw-threadseries>", "<ねじ山シリーズ>"),
            New ReplaceTextData("<hw-threadclass>", "<ねじ山のクラス>"),
            New ReplaceTextData("<hw-threaddesc>", "<ねじ山の詳細>"),
            New ReplaceTextData("<hw-threaddepth>", "<ねじ山の深さ>"),
            New ReplaceTextData("<hw-threadang>", "<ねじ山角度>"),
            New ReplaceTextData("<hw-threaddia>", "<ねじ山直径>"),
            New ReplaceTextData("<hw-threaddiaonly>", "<ねじ山直径のみ>"),
            New ReplaceTextData("<hw-fstsze>", "<ファスナーサイズ>"),
            New ReplaceTextData("<hw-fsttyp>", "<ファスナータイプ>"),
            New ReplaceTextData("<hw-thru>", "全貫通"),
            New ReplaceTextData("<hw-holedepth>", "<穴の深さ>"),
            New ReplaceTextData("<hw-holedia>", "<穴の直径>"),
            New ReplaceTextData("<hw-counterbore>", "<座ぐり穴ショルダ>"),
            New ReplaceTextData("<hw-cbdepth>", "<座ぐり穴の深さ>"),
            New ReplaceTextData("<hw-cbdia>", "<座ぐり穴の直径>"),
            New ReplaceTextData("<hw-csang>", "<皿穴の角度>"),
            New ReplaceTextData("<hw-csdia>", "<皿穴の直径>"),
            New ReplaceTextData("<hw-thrutapdrldp>", "<次サーフェスまでのねじ下穴ドリルの深さ>"),
            New ReplaceTextData("<hw-thrutapdrldia>", "<次サーフェスまでのねじ下穴ドリル直径>"),
            New ReplaceTextData("<hw-mjrdia>", "<主要直径>"),
            New ReplaceTextData("<hw-depth>", "<深さ>"),
            New ReplaceTextData("<hw-cdrlang>", "<深座ぐり穴の角度>"),
            New ReplaceTextData("<hw-cdrldepth>", "<深座ぐり穴の深さ>"),
            New ReplaceTextData("<hw-cdrldia>", "<深座ぐり穴の直径>"),
            New ReplaceTextData("<NUM_INST>", "<数>"),
            New ReplaceTextData("<hw-midcsang>", "<中間面の皿穴の角度>"),
            New ReplaceTextData("<hw-midcsdia>", "<中間面の皿穴の直径>"),
            New ReplaceTextData("<hw-msgmidside>", "中央"),
            New ReplaceTextData("<hw-descrp>", "<注記>"),
            New ReplaceTextData("<hw-diam>", "<直径>"),
            New ReplaceTextData("<hw-thruholedepth>", "<通し穴の深さ>"),
            New ReplaceTextData("<hw-thruholedia>", "<通し穴の直径>"),
            New ReplaceTextData("<hw-std>", "<標準>"),
            New ReplaceTextData("<hw-nscsang>", "<表面の皿穴の角度>"),
            New ReplaceTextData("<hw-nscsdia>", "<表面の皿穴の直径>"),
            New ReplaceTextData("<hw-msgnearside>", "表面"),
            New ReplaceTextData("<hw-minordia>", "<副次直径>"),
            New ReplaceTextData("<hw-fscsang>", "<裏面の皿穴の角度>"),
            New ReplaceTextData("<hw-fscsdia>", "<裏面の皿穴の直径>"),
            New ReplaceTextData("<hw-msgfarside>", "裏面"),
            New ReplaceTextData("キリ", "キリ"),
            New ReplaceTextData("きり", "きり"),
            New ReplaceTextData("リーマ", "リーマ"),
            New ReplaceTextData("通し", "通し"),
            New ReplaceTextData("通シ", "通シ")
        }

        '規格
        KIKAKU_1 = {Tools.STANDARD_JIS, Tools.STANDARD_ISO, Tools.STANDARD_ANSI_INCH, Tools.STANDARD_ANSI_METRIC}
        '穴タイプ
        Dim TYPE_0 As String() = {Tools.TYPE_ZAGURIANA, Tools.TYPE_SARAANA, Tools.TYPE_ANA, Tools.TYPE_NEJIANA_STRAIGHT, Tools.TYPE_NEJIANA_TAPER, Tools.TYPE_ZAGURI_SLOT, Tools.TYPE_SARAANA_SLOT, Tools.TYPE_SLOT}
        '種類
        Dim SHYURUI_0 As String() = {Tools.SYURUI_HAMEAI_NASHI, Tools.SYURUI_HAMEAI}
        'はめあい
        Dim HAMEAI_0 As String() = {Tools.HAMEAI_USER, Tools.HAMEAI_SUKIMA, Tools.HAMEAI_TYUKAN, Tools.HAMEAI_SHIMARI}
        '押出しタイプ：穴の場合
        Dim OSHIDASHI_0 As String() = {Tools.OSHIDASHI_BLIND, Tools.OSHIDASHI_ZENKANTSU}
        '押出しタイプ：ねじ穴の場合
        Dim NEJI_4 As String() = {Tools.NEJI_BLIND, Tools.NEJI_ZENKANTSU}

        '規格
        ComboBox1_kikaku.Items.Clear()
        ComboBox1_kikaku.Items.AddRange(KIKAKU_1)
        ' Only the standard combo starts enabled; each later combo is enabled by the handler of
        ' the combo before it.
        ComboBox1_kikaku.SelectedIndex = -1
        ComboBox1_kikaku.Enabled = True
        'タイプ
        ComboBox2_type.Items.Clear()
        ComboBox2_type.Items.AddRange(TYPE_0)
        ComboBox2_type.SelectedIndex = -1
        ComboBox2_type.Enabled = False
        '種類
        ComboBox3_shyrui.Items.Clear()
        ComboBox3_shyrui.Items.AddRange(SHYURUI_0)
        ComboBox3_shyrui.SelectedIndex = -1
        ComboBox3_shyrui.Enabled = False
        'はめあい
        ComboBox4_hameai.Items.Clear()
        ComboBox4_hameai.Items.AddRange(HAMEAI_0)
        ComboBox4_hameai.SelectedIndex = -1
        ComboBox4_hameai.Enabled = False
        '押出し状態
        ComboBox5_oshidashi.Items.Clear()
        ComboBox5_oshidashi.Items.AddRange(OSHIDASHI_0)
        ComboBox5_oshidashi.SelectedIndex = -1
        ComboBox5_oshidashi.Enabled = False
        'ねじ
        ComboBox6_neji.Items.Clear()
        ComboBox6_neji.Items.AddRange(NEJI_4)
        ComboBox6_neji.SelectedIndex = -1
        ComboBox6_neji.Enabled = False
        'ねじ山
        ComboBox7_nejiyama.Items.Clear()
        ' The crest combo gets no items here; the extrusion and thread handlers each fill it with
        ' the pair of choices that fits the path taken.
        ComboBox7_nejiyama.SelectedIndex = -1
        ComboBox7_nejiyama.Enabled = False
        'オプション初期化
        ResetSaraAnaOptions()
        'テキスト初期化
        TextBoxEditor.Text = ""
        TextBoxConvertResult.Text = ""
        '変数
        ComboBoxVariable.SelectedIndex = -1
        '一括置換フォーム
        ComboBoxReplaceTarget.SelectedIndex = -1
        'calloutformat.txtを前回からの引き継ぎで開く
        Dim lastCalloutFormatTxt = Tools.fncSysIniRead(Tools.INI_SECTION_GENERAL, Tools.INI_KEY_LAST_CALLOUT_FORMAT_PATH, Tools.GetIniFilePath, "")
        TextBoxCalloutFormatTextPath.Text = lastCalloutFormatTxt
        ' Loading also refreshes the JIS mark box through SetJisHoleMarkToTextBox, which leaves
        ' the box empty and disabled here because no standard is chosen yet.
        If TryLoadCalloutFormatText() Then
            TextBoxCalloutFormatTextPath.Text = ""
        End If
        NeedSaveCalloutFormat = False
        '開くときに単に開くだけではデータは変更されない
        EditorDisplayingData = False
        EditorSeletedAtLeastOnce = False
        isEnable_RefreshFileButton(NeedSaveCalloutFormat)
    End Sub

    ''' <summary>
    ''' 「規格」が選択されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ComboBox1_kikaku_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1_kikaku.SelectedIndexChanged
        '入力項目からの連鎖的クリア
        ComboBox2_type.SelectedIndex = -1
        ' Clearing a later combo's SelectedIndex can raise that combo's own handler, which clears
        ' further down again. Either way every later combo ends up empty and disabled, so only
        ' combos whose parent has a value can be used.
        ComboBox2_type.Enabled = False
        ComboBox3_shyrui.SelectedIndex = -1
        ComboBox3_shyrui.Enabled = False
        ComboBox4_hameai.SelectedIndex = -1
        ComboBox4_hameai.Enabled = False
        ComboBox5_oshidashi.SelectedIndex = -1
        ComboBox5_oshidashi.Enabled = False
        ComboBox6_neji.SelectedIndex = -1
        ComboBox6_neji.Enabled = False
        ComboBox7_nejiyama.SelectedIndex = -1
        ComboBox7_nejiyama.Enabled = False

        '規格が選択されたら、それ以降の項目が選択できる
        If ComboBox1_kikaku.Text <> "" Then
            ' Only the type combo opens here; kind, fit, extrusion, thread and crest open one at a
            ' time as each parent gets a value.
            ComboBox2_type.Enabled = True
        End If

        'オプション項目初期化
        ResetSaraAnaOptions()

        'JIS穴数表記をテキストボックスに表示
        SetJisHoleMarkToTextBox()
    End Sub

    ''' <summary>
    ''' 穴タイプが選択されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ComboBox2_type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2_type.SelectedIndexChanged
        '入力項目からの連鎖的クリア
        ComboBox3_shyrui.SelectedIndex = -1
        ComboBox3_shyrui.Enabled = False
        ComboBox4_hameai.SelectedIndex = -1
        ComboBox4_hameai.Enabled = False
        ComboBox5_oshidashi.SelectedIndex = -1
        ComboBox5_oshidashi.Enabled = False
        ComboBox6_neji.SelectedIndex = -1
        ComboBox6_neji.Enabled = False
        ComboBox7_nejiyama.SelectedIndex = -1
        ComboBox7_nejiyama.Enabled = False

        'オプション項目初期化
        ResetSaraAnaOptions()

        ' A plain hole goes through kind, and possibly fit, before extrusion; every other type
        ' goes straight to extrusion. This is why GetHoleTypeOption reads the fit only for
        ' TYPE_ANA.
        If ComboBox2_type.Text = Tools.TYPE_ANA Then

            ComboBox3_shyrui.SelectedIndex = -1
            ComboBox3_shyrui.Enabled = True

        Else

            ComboBox5_oshidashi.SelectedIndex = -1
            ComboBox5_oshidashi.Enabled = True

        End If

        ' Only the two countersink types may use the screw-clearance box; any other type unchecks
        ' and locks it. Or evaluates both comparisons, which only read Text.
        If ComboBox2_type.Text = Tools.TYPE_SARAANA Or
           ComboBox2_type.Text = Tools.TYPE_SARAANA_SLOT Then

            CheckBoxNejiSukima.Enabled = True
        Else
            CheckBoxNejiSukima.Checked = False
            CheckBoxNejiSukima.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 「種類」が選択されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ComboBox3_shyrui_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3_shyrui.SelectedIndexChanged
        '入力項目からの連鎖的クリア
        ComboBox4_hameai.SelectedIndex = -1
        ComboBox4_hameai.Enabled = False
        ComboBox5_oshidashi.SelectedIndex = -1
        ComboBox5_oshidashi.Enabled = False
        ComboBox6_neji.SelectedIndex = -1
        ComboBox6_neji.Enabled = False
        ComboBox7_nejiyama.SelectedIndex = -1
        ComboBox7_nejiyama.Enabled = False

        'オプション項目初期化
        ResetSaraAnaOptions()

        ' When fit is chosen, the fit combo must be filled before extrusion opens. Without fit,
        ' extrusion opens at once, and the empty fit combo makes GetHoleTypeOption fall to the
        ' plain-hole prefix.
        If ComboBox3_shyrui.Text = Tools.SYURUI_HAMEAI Then
            ComboBox4_hameai.SelectedIndex = -1
            ComboBox4_hameai.Enabled = True
        Else
            ComboBox5_oshidashi.SelectedIndex = -1
            ComboBox5_oshidashi.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 「はめあい」が選択されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ComboBox4_hameai_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4_hameai.SelectedIndexChanged
        '入力項目からの連鎖的クリア
        ComboBox5_oshidashi.SelectedIndex = -1
        ComboBox5_oshidashi.Enabled = False
        ComboBox6_neji.SelectedIndex = -1
        ComboBox6_neji.Enabled = False
        ComboBox7_nejiyama.SelectedIndex = -1
        ComboBox7_nejiyama.Enabled = False

        'オプション項目初期化
        ResetSaraAnaOptions()

        ' Any fit value opens extrusion; an empty value leaves it closed.
        If ComboBox4_hameai.Text <> "" Then
            ComboBox5_oshidashi.SelectedIndex = -1
            ComboBox5_oshidashi.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 「押出し状態」が選択されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ComboBox5_oshidashi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5_oshidashi.SelectedIndexChanged
        '入力項目からの連鎖的クリア
        ComboBox6_neji.SelectedIndex = -1
        ComboBox6_neji.Enabled = False
        ComboBox7_nejiyama.SelectedIndex = -1
        ComboBox7_nejiyama.Enabled = False

        'オプション項目初期化
        ResetSaraAnaOptions()

        ' ResetSaraAnaOptions has just disabled the clearance box, so it is enabled again here for
        ' countersink types; the type handler's enabling does not survive this reset.
        If ComboBox2_type.Text = Tools.TYPE_SARAANA Or
           ComboBox2_type.Text = Tools.TYPE_SARAANA_SLOT Then

            CheckBoxNejiSukima.Enabled = True
        End If

        ' Only a straight tapped hole goes further. Through opens the thread combo, while blind
        ' skips thread and fills the crest combo directly. Other types stop here, so their key
        ' depends only on the countersink options.
        If ComboBox5_oshidashi.Text = Tools.OSHIDASHI_ZENKANTSU And
            ComboBox2_type.Text = Tools.TYPE_NEJIANA_STRAIGHT Then
            ComboBox6_neji.SelectedIndex = -1
            ComboBox6_neji.Enabled = True
        Else
            If ComboBox5_oshidashi.Text = Tools.OSHIDASHI_BLIND And
                ComboBox2_type.Text = Tools.TYPE_NEJIANA_STRAIGHT Then
                ' The crest list is rebuilt on each visit because the thread handler fills the
                ' same combo with a different pair, SAKUJO_DRILL and NEJIYAMA.
                Dim NEJIYAMA_1 As String() = {Tools.NEJIYAMA_SAKUJO, Tools.NEJIYAMA_DRILL_NEJIYAMA}
                ComboBox7_nejiyama.Items.Clear()
                ComboBox7_nejiyama.Items.AddRange(NEJIYAMA_1)
                ComboBox7_nejiyama.SelectedIndex = -1
                ComboBox7_nejiyama.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 「ねじ」が選択されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ComboBox6_neji_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox6_neji.SelectedIndexChanged
        '入力項目からの連鎖的クリア
        ComboBox7_nejiyama.SelectedIndex = -1
        ComboBox7_nejiyama.Enabled = False

        'オプション項目初期化
        ResetSaraAnaOptions()

        ' Any thread value opens the crest combo. GetOshidashiOption and GetKeyText compare the
        ' crest text against these exact values, so the two pairs must stay distinct.
        If ComboBox6_neji.Text <> "" Then
            Dim NEJIYAMA_1 As String() = {Tools.NEJIYAMA_SAKUJO_DRILL, Tools.NEJIYAMA_NEJIYAMA}

            ComboBox7_nejiyama.Items.Clear()
            ComboBox7_nejiyama.Items.AddRange(NEJIYAMA_1)
            ComboBox7_nejiyama.SelectedIndex = -1
            ComboBox7_nejiyama.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 「ねじ山」が選択されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ComboBox7_nejiyama_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7_nejiyama.SelectedIndexChanged
        'オプション項目初期化
        ResetSaraAnaOptions()

        ' Crest is the last combo in the cascade, so nothing further down is cleared; only the
        ' option controls are reset before the radio buttons follow the clearance box.
        If CheckBoxNejiSukima.Checked Then
            RadioButtonSaraZaguri.Enabled = True
            RadioButtonSaraZouka.Enabled = True
        Else
            RadioButtonSaraZaguri.Enabled = False
            RadioButtonSaraZouka.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 「皿穴オプション」を全て無効化する
    ''' </summary>
    Private Sub ResetSaraAnaOptions()
        ' Zouka is left checked as the default radio, so the clearance keys in GetKeyText find one
        ' radio set once the box is enabled again.
        CheckBoxNejiSukima.Enabled = False
        CheckBoxNejiSukima.Checked = False
        RadioButtonSaraZouka.Checked = True
        RadioButtonSaraZouka.Enabled = False
        RadioButtonSaraZaguri.Enabled = False
        CheckBoxSaraAnaHyomen.Checked = False
        CheckBoxSaraAnaKubiShita.Checked = False
        CheckBoxSaraAnaUramen.Checked = False

        ' Clearing the editor and EditorDisplayingData here means every selection change discards
        ' the shown entry. Apply and Insert then need a fresh Display that matches the new
        ' selections.
        TextBoxEditor.Text = ""
        TextBoxConvertResult.Text = ""
        EditorDisplayingData = False
    End Sub

    ''' <summary>
    ''' 「文字列文法チェックファイルを開く」ボタンが押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonOpenCalloutFormatText_Click(sender As Object, e As EventArgs) Handles ButtonOpenCalloutFormatText.Click
        ' Offers to save pending edits before another file can replace calloutFormatDatas. If the
        ' user answers No, those edits are lost when a new file is loaded below.
        If NeedSaveCalloutFormat Then
            If MsgBox("選択中の穴寸法テキストファイル保存されていません。穴寸法テキストファイルを更新しますか。", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "穴寸法テキスト編集ツール") = MsgBoxResult.Yes Then
                Me.Save()
            End If
        End If

        ' The filter's description and pattern are both Tools.CALLOUT_FORMAT_NAME, so the dialog
        ' lists only files matching that name.
        Dim openFileDialog As System.Windows.Forms.OpenFileDialog = New OpenFileDialog With {
            .Filter = Tools.CALLOUT_FORMAT_NAME & "|" & Tools.CALLOUT_FORMAT_NAME
        }

        If openFileDialog.ShowDialog = DialogResult.OK Then
            ' 開く文字列寸法テキストファイルが変更されたので一旦バックアップ
            Dim srcPath As String = Me.TextBoxCalloutFormatTextPath.Text

            Me.TextBoxCalloutFormatTextPath.Text = openFileDialog.FileName

            ' When the new file is not writable, TryLoadCalloutFormatText leaves
            ' calloutFormatDatas untouched. Restoring the old path keeps the path box and the
            ' loaded data pointing at the same file.
            If TryLoadCalloutFormatText() = Tools.CalloutFormatState.NotWritable Then
                MsgBox("この穴寸法テキストファイル(calloutformat.txt)は、編集することができません。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
                Me.TextBoxCalloutFormatTextPath.Text = srcPath
            End If
            NeedSaveCalloutFormat = False
            isEnable_RefreshFileButton(NeedSaveCalloutFormat)
        End If
    End Sub

    ''' <summary>
    ''' [JIS穴数記号]に値をセット
    ''' </summary>
    Private Sub SetJisHoleMarkToTextBox()
        ' The box always shows the value from calloutFormatDatas, so a value typed but not yet
        ' saved is replaced when the standard changes or a file loads. ApplyJisHoleMark copies the
        ' box into the list only during Save.
        If ComboBox1_kikaku.Text = Tools.STANDARD_JIS Then
            TextBoxJISHoleMark.Text = GetJisHoleMark()
            TextBoxJISHoleMark.Enabled = True
        Else
            TextBoxJISHoleMark.Text = ""
            TextBoxJISHoleMark.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' calloutformat.txtを読み込み=書込可能状態である場合、読み込む
    ''' </summary>
    ''' <returns> Tools.CalloutFormatState </returns>
    Private Function TryLoadCalloutFormatText() As Tools.CalloutFormatState
        ' When the path is not writable, the file is not read at all, and the caller decides what
        ' to do with the path.
        If Not Tools.IsFileWritable(Me.TextBoxCalloutFormatTextPath.Text) Then
            Return Tools.CalloutFormatState.NotWritable
        Else
            ' Replaces the whole list, so unsaved edits to the previous list are lost, and then
            ' refreshes the JIS box from the new data.
            calloutFormatDatas = GetCalloutFormatTextFromFile(Me.TextBoxCalloutFormatTextPath.Text)
            SetJisHoleMarkToTextBox()
            Return Tools.CalloutFormatState.Writable
        End If
    End Function

    ''' <summary>
    ''' 「クリア」ボタンが押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click
        ClearForm()
    End Sub

    ''' <summary>
    ''' フォームの表示を初期化する
    ''' </summary>
    Private Sub ClearForm()
        ' Clearing the standard cascades through its handler when it had a selection, disabling
        ' every later combo. The option controls and editor are also reset directly, so the form
        ' clears even when no standard was selected. The loaded list and NeedSaveCalloutFormat are
        ' left alone, so unsaved edits survive Clear.
        ComboBox1_kikaku.SelectedIndex = -1

        CheckBoxNejiSukima.Enabled = False
        CheckBoxNejiSukima.Checked = False
        RadioButtonSaraZouka.Checked = True
        RadioButtonSaraZouka.Enabled = False
        RadioButtonSaraZaguri.Enabled = False
        CheckBoxSaraAnaHyomen.Checked = False
        CheckBoxSaraAnaKubiShita.Checked = False
        CheckBoxSaraAnaUramen.Checked = False

        TextBoxEditor.Text = ""
        TextBoxConvertResult.Text = ""
        EditorDisplayingData = False
        EditorSeletedAtLeastOnce = False

        ComboBoxVariable.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' 現在プログラム上で持っている<see cref="calloutFormatDatas"/>から、[JIS-COUNT-DELIMITER]の値を取得して返す
    ''' </summary>
    ''' <returns></returns>
    Private Function GetJisHoleMark() As String
        ' The first line anywhere in the file that contains the key is used, whatever standard
        ' section it sits in.
        Dim jisHoleMark = calloutFormatDatas.FirstOrDefault(Function(data) data.Text.Contains(Tools.JIS_HOLE_MARK_KEY)) 'JIS-COUNT-DELIMITERキーが含まれているデータを取得

        If jisHoleMark Is Nothing Then
            Return ""
        End If

        '[JIS-COUNT-DELIMITER=]以降の値を取得
        Return Trim(Replace(jisHoleMark.Text, Tools.JIS_HOLE_MARK_KEY, ""))
    End Function

    ''' <summary>
    ''' 「JIS穴数記号」テキストに入力された値をプログラム上で持っている<see cref="calloutFormatDatas"/>に反映させる
    ''' </summary>
    Private Sub ApplyJisHoleMark()
        ' Applies only while JIS is selected, matching SetJisHoleMarkToTextBox, which enables the
        ' box only then.
        If ComboBox1_kikaku.Text = Tools.STANDARD_JIS Then
            ' FindIndex uses the same Contains test as GetJisHoleMark, so the line written is the
            ' same line that was shown.
            Dim jisHoleMarkIndex = calloutFormatDatas.FindIndex(Function(data) data.Text.Contains(Tools.JIS_HOLE_MARK_KEY))

            If Not jisHoleMarkIndex = -1 Then '等しくないとき、つまりJIS-COUNT-DELIMITERキーが含まれているデータが見つかったとき
                ' The value after the key becomes the textbox text; the key itself is kept. Example:
                ' "JIS-COUNT-DELIMITER=-" with "×" typed becomes "JIS-COUNT-DELIMITER=×".
                calloutFormatDatas(jisHoleMarkIndex).Text = Strings.Left(calloutFormatDatas(jisHoleMarkIndex).Text, InStr(calloutFormatDatas(jisHoleMarkIndex).Text, Tools.JIS_HOLE_MARK_KEY) - 1) & Tools.JIS_HOLE_MARK_KEY & TextBoxJISHoleMark.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' 「表示≫」ボタンが押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonDisplay_Click(sender As Object, e As EventArgs) Handles ButtonDisplay.Click
        'calloutformat.txtの存在確認
        If TextBoxCalloutFormatTextPath.Text = "" Then
            MsgBox("calloutformat.txtを指定してください", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        ElseIf Not File.Exists(TextBoxCalloutFormatTextPath.Text) Then
            MsgBox("指定したcalloutformat.txtが存在しません。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        Else
            'calloutformat.txtを読み込む
            SetConvertResult()
            ' Reset after every Display, so Insert waits until the user clicks into the freshly
            ' filled editor to choose a position.
            EditorSeletedAtLeastOnce = False
        End If

    End Sub

    ''' <summary>
    ''' 「一括置換」ボタンが押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonReplaceAll_Click(sender As Object, e As EventArgs) Handles ButtonReplaceAll.Click
        'calloutformat.txtの存在確認
        If TextBoxCalloutFormatTextPath.Text = "" Then
            MsgBox("calloutformat.txtを指定してください", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        ElseIf Not File.Exists(TextBoxCalloutFormatTextPath.Text) Then
            MsgBox("指定したcalloutformat.txtが存在しません。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        End If
        '規格チェック
        If RadioButtonReplaceTypeKikaku.Checked AndAlso ComboBox1_kikaku.SelectedIndex < 0 Then
            MsgBox("規格を指定してから「一括置換」して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        ElseIf RadioButtonReplaceTypeAna.Checked AndAlso ComboBox2_type.SelectedIndex < 0 Then
            MsgBox("規格・穴タイプを指定してから「一括置換」して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        ElseIf RadioButtonReplaceTypeOshidashi.Checked AndAlso ComboBox5_oshidashi.SelectedIndex < 0 Then
            MsgBox("規格・穴タイプ・押出しを指定してから「一括置換」して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        End If
        If ComboBoxReplaceTarget.SelectedIndex < 0 Then
            MsgBox("「置換対象」を選択して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        End If
        If ComboBoxReplaceTarget.Text = ComboBoxReplaceResultText.Text Then
            MsgBox("「置換文字列」を変更して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        End If

        ' The standard from the combo limits every scope. Lines under sections that are not a
        ' known standard carry an empty Standard and are never touched by the replace loop.
        Dim kikaku As String = ComboBox1_kikaku.Text
        Dim SearchText As String = ""

        ' SearchText stays empty for the 規格 scope, which selects the branch that ignores prefixes.
        If RadioButtonReplaceTypeAna.Checked Then
            SearchText = GetHoleTypeOption()
        ElseIf RadioButtonReplaceTypeOshidashi.Checked Then
            SearchText = GetHoleTypeOption() & "-" & GetOshidashiOption()
        End If
        ' ExcludeLen is the prefix length compared with the start of each line. For the extrusion
        ' scope with prefixes P and Q it is the length of P-Q, so both P-Q= and every P-Q(key)=
        ' variant match.
        Dim ExcludeLen As Integer = Len(SearchText)

        ' Captured before the loop. The replace pass removes nothing, so this is still the list
        ' size when the blank-line pass starts from the end.
        Dim calloutFormatLen As Integer = calloutFormatDatas.Count
        ' Counts lines whose text changed, not occurrences: a line holding the tag twice counts
        ' once.
        Dim ReplaceCnt As Integer = 0
        Dim Before As String = ""

        ' Advancing i inside the inner loop makes the For statement resume after an entry's
        ' continuation lines, so each entry is processed once.
        For i = 0 To calloutFormatDatas.Count - 1
            If calloutFormatDatas(i).Standard = kikaku Then
                If SearchText <> "" Then
                    If Strings.Left(calloutFormatDatas(i).Text, ExcludeLen) = SearchText Then
                        Before = calloutFormatDatas(i).Text
                        calloutFormatDatas(i).Text = Replace(calloutFormatDatas(i).Text, GetReplaceText(), ComboBoxReplaceResultText.Text)
                        If Before <> calloutFormatDatas(i).Text Then
                            ReplaceCnt = ReplaceCnt + 1
                        End If
                        ' A matching first line and every following line joined to it by a
                        ' trailing ';\' form one entry. Replacement runs in each of them, and
                        ' continuation lines need not start with the prefix.
                        Do While Strings.Right(calloutFormatDatas(i).Text, 2) = ";\"
                            i = i + 1
                            Before = calloutFormatDatas(i).Text
                            calloutFormatDatas(i).Text = Replace(calloutFormatDatas(i).Text, GetReplaceText(), ComboBoxReplaceResultText.Text)
                            If Before <> calloutFormatDatas(i).Text Then
                                ReplaceCnt = ReplaceCnt + 1
                            End If
                        Loop
                    End If
                Else
                    ' In the standard-wide scope, lines starting with '*' are skipped; every other
                    ' line of that standard, including continuation lines and the section header,
                    ' is searched.
                    If Strings.Left(calloutFormatDatas(i).Text, 1) <> "*" Then
                        Before = calloutFormatDatas(i).Text
                        calloutFormatDatas(i).Text = Replace(calloutFormatDatas(i).Text, GetReplaceText(), ComboBoxReplaceResultText.Text)
                        If Before <> calloutFormatDatas(i).Text Then
                            ReplaceCnt = ReplaceCnt + 1
                        End If
                    End If
                End If
            End If
        Next

        ' A blank target triggers a cleanup pass over the whole list, not just the chosen standard
        ' or scope.
        If Trim(ComboBoxReplaceTarget.Text) = "" Then           '空白行を削除（置換対象が空白）
            ' Walking backwards keeps RemoveAt from shifting lines that have not been visited yet.
            Dim i As Integer = calloutFormatLen - 1
            Do While i >= 0
                ' Tabs become spaces because VB Trim removes only spaces; this lets tab-only lines
                ' count as blank.
                Before = Replace(calloutFormatDatas(i).Text, vbTab, " ")
                ' A blank line, or a line holding only ';\', is dropped. Example: lines 'A;\', '',
                ' 'B' lose the blank line and 'A;\' becomes 'A', so that entry ends where the
                ' blank was instead of joining 'B'.
                If Trim(Before) = "" Or Trim(Before) = ";\" Then
                    calloutFormatDatas.RemoveAt(i)
                    If Trim(Before) = "" And i > 0 Then
                        If Strings.Right(calloutFormatDatas(i - 1).Text, 2) = ";\" Then
                            calloutFormatDatas(i - 1).Text = Strings.Left(calloutFormatDatas(i - 1).Text, calloutFormatDatas(i - 1).Text.Length - 2)
                        End If
                    End If
                End If
                i = i - 1
            Loop
        End If

        ' The count covers only text replacements. Lines removed by the cleanup pass are not
        ' included, so a cleanup alone does not set NeedSaveCalloutFormat below.
        MsgBox(ReplaceCnt.ToString & "件の置換を行いました。", MsgBoxStyle.Information, "穴寸法テキスト編集ツール")

        ' Runs the lookup again so the editor and preview show the entry after replacement. This
        ' also replaces any editor text that was not yet applied with the list's version.
        If EditorDisplayingData Then
            SetConvertResult()
        End If

        If ReplaceCnt > 0 Then
            NeedSaveCalloutFormat = True
        End If
        isEnable_RefreshFileButton(NeedSaveCalloutFormat)
    End Sub

    ''' <summary>
    ''' 置換文字列取得
    ''' </summary>
    Private Function GetReplaceText() As String
        ' InStr is 1-based and gives the position of the first ">", so Left keeps the tag
        ' including its closing bracket. Example: "<MOD-DIAM>    Φ" gives "<MOD-DIAM>". A target
        ' with no tag, such as "キリ", is searched as its own text.
        Dim tagEnd As Integer = InStr(ComboBoxReplaceTarget.Text, ">")
        Return If(tagEnd = 0, ComboBoxReplaceTarget.Text, Strings.Left(ComboBoxReplaceTarget.Text, tagEnd))
    End Function

    ''' <summary>
    ''' 「カーソル位置に挿入」ボタンが押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonInsert_Click(sender As Object, e As EventArgs) Handles ButtonInsert.Click
        If EditorDisplayingData Then
            ' Requires a chosen variable and an editor entered since the last Display, so
            ' SelectionStart is a position the user picked rather than the default.
            If (Trim(ComboBoxVariable.Text) = "" OrElse Not EditorSeletedAtLeastOnce) Then
                MsgBox("変数を選択、または編集欄で挿入位置を指定してください", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
                Exit Sub
            End If

            Dim CaretPosition As Integer = TextBoxEditor.SelectionStart
            Dim TextLeft As String
            Dim TextRight As String
            TextLeft = Strings.Left(TextBoxEditor.Text, TextBoxEditor.SelectionStart)
            ' Mid is 1-based, so SelectionStart + 1 starts right at the caret. With the caret at 3
            ' in 'abcdef', the result is 'abc', then the name, then 'def'.
            TextRight = Mid(TextBoxEditor.Text, TextBoxEditor.SelectionStart + 1)

            ' Only the first word of the variable entry is inserted, so the editor and the file
            ' hold the variable name. Assigning Text moves the caret, so it is placed after the
            ' name again, and TextChanged has already refreshed the preview.
            TextBoxEditor.Text = TextLeft + GetComboBoxVariableText(True) + TextRight
            '挿入後サイレントがずれている
            TextBoxEditor.SelectionStart = CaretPosition + Len(GetComboBoxVariableText(True))
            ReplaceText()
        End If
    End Sub

    ''' <summary>
    ''' 変数を変換して取得する
    ''' </summary>
    ''' <param name="isForDisplay"> true: 変数名, false: 本来のDWGテキスト出力 </param>
    ''' <returns></returns>
    Private Function GetComboBoxVariableText(isForDisplay As Boolean) As String
        ' Splits on spaces and drops empty pieces, so a run of spaces acts as one separator: 'A
        ' B' gives A for display and B otherwise. Text with no space leaves only index 0, so the
        ' False form needs at least two words; blank text is rejected by the caller first.
        Dim variable() = ComboBoxVariable.Text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)

        If Not isForDisplay Then
            Return variable(1)
        End If

        Return variable(0)
    End Function

    Private Sub ButtonApply_Click(sender As Object, e As EventArgs) Handles ButtonApply.Click
        If TextBoxCalloutFormatTextPath.Text = "" Then
            MsgBox("calloutformat.txtを指定してください", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        ElseIf Not File.Exists(TextBoxCalloutFormatTextPath.Text) Then
            MsgBox("指定したcalloutformat.txtが存在しません。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        End If

        If Not EditorDisplayingData Then
            MsgBox("穴寸法テキストを「表示」してから「適用」して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        End If

        ' The standard cannot have changed since Display, because any selection change clears
        ' EditorDisplayingData.
        Dim kikaku As String = ComboBox1_kikaku.Text
        ' The countersink options do not clear the editor, so the key is the one Display used,
        ' not one rebuilt from the current selections.
        Dim SearchText As String = EditorDisplayingSearchText
        Dim ExcludeLen As Integer = Len(SearchText)

        For i = 0 To calloutFormatDatas.Count - 1
            If calloutFormatDatas(i).Standard = kikaku Then
                ' The entry shown is the first line of that standard starting with the Display
                ' key. Looking it up again by key stays correct after replace-all or an earlier
                ' Apply has moved lines.
                If Strings.Left(calloutFormatDatas(i).Text, ExcludeLen) = SearchText Then
                    Dim CalloutOriginalData As String = calloutFormatDatas(i).Text
                    ' The first line is removed, then each following line while the last one
                    ' removed ended in ';\', all at the same index, which drops the whole entry.
                    ' The For loop never continues after the list changes, because the method
                    ' exits right after the insert.
                    calloutFormatDatas.RemoveAt(i)
                    Do While Strings.Right(CalloutOriginalData, 2) = ";\"
                        CalloutOriginalData = calloutFormatDatas(i).Text
                        calloutFormatDatas.RemoveAt(i)
                    Loop
                    ' Writes the editor lines back with the key on the first line and ';\' after
                    ' every line but the last. Example: key K= and lines A, B, C become 'K=A;\',
                    ' 'B;\', 'C'. An empty editor has no lines, so the entry becomes the key
                    ' alone, and a trailing newline adds an empty last line.
                    calloutFormatDatas.Insert(i, New CalloutFormatData(kikaku, SearchText & TextBoxEditor.Lines.FirstOrDefault() & If(TextBoxEditor.Lines.Count > 1, ";\", "")))
                    If TextBoxEditor.Lines.Count > 1 Then
                        For j = 1 To TextBoxEditor.Lines.Count - 1
                            calloutFormatDatas.Insert(i + j, New CalloutFormatData(kikaku, TextBoxEditor.Lines(j) & If(TextBoxEditor.Lines.Count - 1 > j, ";\", "")))
                        Next
                    End If
                    ' Exits after the first match, so only one entry is replaced even if another
                    ' line of the same standard also starts with the key.
                    NeedSaveCalloutFormat = True
                    isEnable_RefreshFileButton(NeedSaveCalloutFormat)
                    Exit Sub
                End If
            End If
        Next

        ' Reached when no line of the chosen standard starts with the key; the list is unchanged
        ' and the flag keeps its value.
        MsgBox("目的の穴寸法テキストを特定できません", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
        TextBoxEditor.Focus()
        isEnable_RefreshFileButton(NeedSaveCalloutFormat)

    End Sub

    ''' <summary>
    ''' 「ファイルを更新」ボタンの「ファイルを更新」ボタンの有効状態を設定する
    ''' </summary>
    ''' <param name="isEnable"></param>
    Private Sub isEnable_RefreshFileButton(isEnable As Boolean)
        ButtonRefreshFile.Enabled = isEnable
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        ' Only this button asks about unsaved edits. FormMain_Closing is empty, so closing the
        ' window another way ends without the prompt.
        If NeedSaveCalloutFormat Then
            If MsgBox("編集内容がファイルに保存されていません。変更を破棄して終了しますか。", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "穴寸法テキスト編集ツール") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' 文法チェックファイルの行データを返す
    ''' </summary>
    ''' <returns></returns>
    Private Sub SetConvertResult()
        Dim pList As New List(Of String)
        ' Collects the name of every enabled combo that is still empty. Disabled combos are not
        ' part of the selected path and are skipped.
        Dim addPlistForNotSelectedError As Action(Of ComboBox, String) =
            Sub(cb As ComboBox, text As String)
                If cb.Enabled AndAlso cb.Text = "" Then
                    pList.Add(text)
                End If
            End Sub

        addPlistForNotSelectedError(ComboBox1_kikaku, "規格")
        addPlistForNotSelectedError(ComboBox2_type, "穴タイプ")
        addPlistForNotSelectedError(ComboBox3_shyrui, "種類")
        addPlistForNotSelectedError(ComboBox4_hameai, "はめあい")
        addPlistForNotSelectedError(ComboBox5_oshidashi, "押出し状態")
        addPlistForNotSelectedError(ComboBox6_neji, "ねじ")
        addPlistForNotSelectedError(ComboBox7_nejiyama, "ねじ山")

        If pList.Count > 0 Then
            ' The names are joined with '・' into one message, in cascade order.
            MsgBox(String.Join("・", pList) & "を指定してから「表示」して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Exit Sub
        End If

        Dim kikaku As String = ComboBox1_kikaku.Text
        Dim SearchText As String = GetSearchText()
        Dim ExcludeLen As Integer = Len(SearchText)

        TextBoxEditor.Text = ""
        TextBoxConvertResult.Text = ""

        For i = 0 To calloutFormatDatas.Count - 1
            ' Matches the first line of the chosen standard that starts with the key. A key with a
            ' countersink part and one without differ at the '(' or '=' after the extrusion, so
            ' P-Q= does not match P-Q(K)=.
            If calloutFormatDatas(i).Standard = kikaku AndAlso Strings.Left(calloutFormatDatas(i).Text, ExcludeLen) = SearchText Then
                ' Mid is 1-based, so ExcludeLen + 1 is the first character after the key.
                TextBoxEditor.Text = Mid(calloutFormatDatas(i).Text, ExcludeLen + 1)
                ' Continuation lines are appended whole, keeping each trailing ';\', which the
                ' Replace below turns into line breaks. Example: 'K=A;\' and 'B' give 'A;\B', then
                ' A and B on two lines.
                Do While Strings.Right(calloutFormatDatas(i).Text, 2) = ";\"
                    i = i + 1
                    TextBoxEditor.Text = TextBoxEditor.Text & calloutFormatDatas(i).Text
                Loop
                TextBoxEditor.Text = Replace(TextBoxEditor.Text, ";\", vbNewLine)
                ' TextChanged has already run ReplaceText on each assignment above; this call
                ' leaves the preview matching the final text.
                ReplaceText()
                EditorDisplayingData = True
                EditorDisplayingSearchText = SearchText
                Exit Sub
            End If
        Next
        ' When no entry is found, the editor is emptied and the flags are cleared, so Apply and
        ' Insert stay blocked.
        MsgBox("目的の穴寸法テキストを特定できません", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
        TextBoxEditor.Text = ""
        EditorDisplayingData = False
        EditorSeletedAtLeastOnce = False
        TextBoxEditor.Focus()
    End Sub

    ''' <summary>
    ''' 文法チェックファイルの検索用文字列を返す
    ''' </summary>
    ''' <returns></returns>
    Private Function GetSearchText() As String
        ' Builds type-extrusion= when there is no countersink key, or type-extrusion(key)=
        ' otherwise; prefixes P and Q with key K give 'P-Q=' or 'P-Q(K)='.
        Dim key As String = GetKeyText()
        If key = "" Then
            Return GetHoleTypeOption() & "-" & GetOshidashiOption() & "="
        End If

        Return GetHoleTypeOption() & "-" & GetOshidashiOption() & "(" & key & ")="
    End Function

    ''' <summary>
    ''' 「穴タイプ」により定義されている文字列を返す
    ''' </summary>
    ''' <returns></returns>
    Private Function GetHoleTypeOption() As String
        ' An empty or unknown type gives an empty prefix, so the key then starts with '-'.
        Select Case ComboBox2_type.Text
            Case Tools.TYPE_ZAGURIANA
                Return Tools.SEARCHTEXT1_COUNTERBORE

            Case Tools.TYPE_SARAANA
                Return Tools.SEARCHTEXT1_COUNTERSINK

            Case Tools.TYPE_ANA
                ' For a plain hole the fit decides the prefix; no fit leaves the combo empty, and
                ' Case Else gives the plain-hole prefix.
                Select Case ComboBox4_hameai.Text
                    Case Tools.HAMEAI_USER
                        Return Tools.SEARCHTEXT1_DOWEL_NOMINAL
                    Case Tools.HAMEAI_SUKIMA
                        Return Tools.SEARCHTEXT1_DOWEL_CLEARANCE
                    Case Tools.HAMEAI_TYUKAN
                        Return Tools.SEARCHTEXT1_DOWEL_TRANSITIONAL
                    Case Tools.HAMEAI_SHIMARI
                        Return Tools.SEARCHTEXT1_DOWEL_PRESS
                    Case Else
                        Return Tools.SEARCHTEXT1_HOLE
                End Select

            Case Tools.TYPE_NEJIANA_TAPER
                Return Tools.SEARCHTEXT1_PTAP

            Case Tools.TYPE_SLOT
                Return Tools.SEARCHTEXT1_SLOT

            Case Tools.TYPE_ZAGURI_SLOT
                Return Tools.SEARCHTEXT1_SLOT_COUNTERBORE

            Case Tools.TYPE_SARAANA_SLOT
                Return Tools.SEARCHTEXT1_SLOT_COUNTERSINK

            Case Tools.TYPE_NEJIANA_STRAIGHT
                Return Tools.SEARCHTEXT1_TAP

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 「押出し状態」により定義されている文字列を返す
    ''' </summary>
    ''' <returns></returns>
    Private Function GetOshidashiOption() As String
        Select Case ComboBox5_oshidashi.Text
            Case Tools.OSHIDASHI_BLIND
                Return Tools.SEARCHTEXT2_BLIND

            Case Tools.OSHIDASHI_ZENKANTSU
                ' A through straight tapped hole gets the drill-through prefix unless the thread
                ' is through and the crest is SAKUJO_DRILL. For example, a through thread with the
                ' NEJIYAMA crest still gives DRILLTHRU. Every other through hole gets THRU.
                If ComboBox2_type.Text = Tools.TYPE_NEJIANA_STRAIGHT AndAlso (ComboBox6_neji.Text <> Tools.NEJI_ZENKANTSU OrElse ComboBox7_nejiyama.Text <> Tools.NEJIYAMA_SAKUJO_DRILL) Then
                    Return Tools.SEARCHTEXT2_DRILLTHRU
                Else
                    Return Tools.SEARCHTEXT2_THRU
                End If

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' 文法チェックファイルのキー文字列を返す
    ''' </summary>
    ''' <returns></returns>
    Private Function GetKeyText() As String
        ' 'NoKeyWord' is the fallback for combinations no rule covers, such as a checked clearance
        ' box with options other than none or 裏面. The key P-Q(NoKeyWord)= is then searched as it
        ' is.
        Dim KeyText As String = "NoKeyWord"
        ' Without the clearance box, each of the eight SaraAnaOption values has exactly one rule
        ' below, so the fallback is always replaced in that case.
        If GetSaraAnaOption() = SaraAnaOption.OptionNashi AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = ""
        End If

        If GetSaraAnaOption() = SaraAnaOption.Hyomen AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = Tools.KEY_HYOMEN
        End If
        If GetSaraAnaOption() = SaraAnaOption.Uramen AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = Tools.KEY_URAMEN
        End If
        If GetSaraAnaOption() = SaraAnaOption.Kubishita AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = Tools.KEY_KUBISHITA
        End If
        If GetSaraAnaOption() = SaraAnaOption.HyomenUramen AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = Tools.KEY_HYOMEN_URAMEN
        End If
        If GetSaraAnaOption() = SaraAnaOption.HyomenKubishita AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = Tools.KEY_HYOMEN_KUBISHITA
        End If
        If GetSaraAnaOption() = SaraAnaOption.UramenKubishita AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = Tools.KEY_KUBISHITA_URAMEN
        End If
        If GetSaraAnaOption() = SaraAnaOption.HyomenUramenKubishita AndAlso CheckBoxNejiSukima.Checked = False Then
            KeyText = Tools.KEY_HYOMEN_KUBISHITA_URAMEN
        End If

        ' With the clearance box checked, the Zaguri or Zouka radio picks the counterbore or
        ' countersink variant; Zouka with no option means no key.
        If GetSaraAnaOption() = SaraAnaOption.OptionNashi AndAlso CheckBoxNejiSukima.Checked AndAlso RadioButtonSaraZaguri.Checked Then
            KeyText = Tools.KEY_ZOUKA_ZAGURI
        End If
        If GetSaraAnaOption() = SaraAnaOption.OptionNashi AndAlso CheckBoxNejiSukima.Checked AndAlso RadioButtonSaraZouka.Checked Then
            KeyText = ""
        End If
        If GetSaraAnaOption() = SaraAnaOption.Uramen AndAlso CheckBoxNejiSukima.Checked AndAlso RadioButtonSaraZaguri.Checked Then
            KeyText = Tools.KEY_ZOUKA_ZAGURI_URAMEN
        End If
        If GetSaraAnaOption() = SaraAnaOption.Uramen AndAlso CheckBoxNejiSukima.Checked AndAlso RadioButtonSaraZouka.Checked Then
            KeyText = Tools.KEY_ZOUKA_SARAANA_URAMEN
        End If

        ' Straight tapped holes then adjust the key, and prefixing keeps the countersink part.
        ' Blind with the DRILL_NEJIYAMA crest and option 表面 gives KEY_SUFFIX_TAP_ALL_BLI_YAMA
        ' followed by KEY_HYOMEN; with no option the prefix stands alone.
        If ComboBox2_type.Text = Tools.TYPE_NEJIANA_STRAIGHT Then
            If ComboBox5_oshidashi.Text = Tools.OSHIDASHI_BLIND Then
                If ComboBox7_nejiyama.Text = Tools.NEJIYAMA_DRILL_NEJIYAMA Then
                    If GetSaraAnaOption() = SaraAnaOption.OptionNashi OrElse GetSaraAnaOption() = SaraAnaOption.Hyomen Then
                        KeyText = Tools.KEY_SUFFIX_TAP_ALL_BLI_YAMA & KeyText
                    End If
                End If
            End If

            If ComboBox5_oshidashi.Text = Tools.OSHIDASHI_ZENKANTSU Then
                If ComboBox6_neji.Text = Tools.NEJI_ZENKANTSU Then
                    If ComboBox7_nejiyama.Text = Tools.NEJIYAMA_SAKUJO_DRILL Then
                        KeyText = Tools.KEY_SUFFIX_TAP_ZEN_ZEN_SAKU & KeyText
                    End If
                    ' A through thread with the NEJIYAMA crest replaces the key outright for four
                    ' options; any other option keeps the key built above.
                    If Me.ComboBox7_nejiyama.Text = Tools.NEJIYAMA_NEJIYAMA Then
                        Select Case Me.GetSaraAnaOption()
                            Case SaraAnaOption.OptionNashi
                                KeyText = Tools.KEY_TAP_ZEN_ZEN_NASHI
                            Case SaraAnaOption.Hyomen
                                KeyText = Tools.KEY_TAP_ZEN_ZEN_HYO
                            Case SaraAnaOption.Uramen
                                KeyText = Tools.KEY_TAP_ZEN_ZEN_URA
                            Case SaraAnaOption.HyomenUramen
                                KeyText = Tools.KEY_TAP_ZEN_ZEN_HYO_URA
                        End Select
                    End If
                End If

                ' A blind thread with the NEJIYAMA crest prefixes the key whatever the option.
                If Me.ComboBox6_neji.Text = Tools.NEJI_BLIND Then
                    If Me.ComboBox7_nejiyama.Text = Tools.NEJIYAMA_NEJIYAMA Then
                        KeyText = Tools.KEY_SUFFIX_TAP_ALL_BLI_YAMA & KeyText
                    End If
                End If
            End If
        End If

        Return KeyText
    End Function

    ''' <summary>
    ''' 皿穴オプションの値を返す
    ''' </summary>
    ''' <returns></returns>
    Public Function GetSaraAnaOption() As SaraAnaOption
        ' Tests each combination of the three boxes in turn, and the first match wins.
        If Not CheckBoxSaraAnaHyomen.Checked AndAlso Not CheckBoxSaraAnaUramen.Checked AndAlso Not CheckBoxSaraAnaKubiShita.Checked Then
            'なしは0
            Return SaraAnaOption.OptionNashi
        End If

        If CheckBoxSaraAnaHyomen.Checked AndAlso Not CheckBoxSaraAnaUramen.Checked AndAlso Not CheckBoxSaraAnaKubiShita.Checked Then
            '表面は1
            Return SaraAnaOption.Hyomen
        End If

        If CheckBoxSaraAnaHyomen.Checked AndAlso CheckBoxSaraAnaUramen.Checked AndAlso Not CheckBoxSaraAnaKubiShita.Checked Then
            '表面+裏面は4
            Return SaraAnaOption.HyomenUramen
        End If

        If CheckBoxSaraAnaHyomen.Checked AndAlso Not CheckBoxSaraAnaUramen.Checked AndAlso CheckBoxSaraAnaKubiShita.Checked Then
            '表面+首下は5
            Return SaraAnaOption.HyomenKubishita
        End If

        ' All three boxes count as HyomenUramenKubishita only with the clearance box unchecked.
        ' With it checked, no test matches and the result falls to OptionNashi at the end.
        If CheckBoxSaraAnaHyomen.Checked AndAlso CheckBoxSaraAnaUramen.Checked AndAlso CheckBoxSaraAnaKubiShita.Checked AndAlso Not CheckBoxNejiSukima.Checked Then
            '全部は7
            Return SaraAnaOption.HyomenUramenKubishita
        End If

        If Not CheckBoxSaraAnaHyomen.Checked AndAlso Not CheckBoxSaraAnaUramen.Checked AndAlso CheckBoxSaraAnaKubiShita.Checked Then
            '首下のみは3
            Return SaraAnaOption.Kubishita
        End If

        If Not CheckBoxSaraAnaHyomen.Checked AndAlso CheckBoxSaraAnaUramen.Checked AndAlso CheckBoxSaraAnaKubiShita.Checked Then
            '裏面+首下は6
            Return SaraAnaOption.UramenKubishita
        End If

        If Not CheckBoxSaraAnaHyomen.Checked AndAlso CheckBoxSaraAnaUramen.Checked AndAlso Not CheckBoxSaraAnaKubiShita.Checked Then
            '裏面のみは2
            Return SaraAnaOption.Uramen
        End If

        ' Reached only in the all-three-with-clearance case, since the seven tests above cover
        ' every other combination of the three boxes.
        Return SaraAnaOption.OptionNashi
    End Function

    ''' <summary>
    ''' calloutformat.txtファイルから行データに変換する
    ''' </summary>
    ''' <param name="path"></param>
    ''' <returns></returns>
    Private Function GetCalloutFormatTextFromFile(path As String) As List(Of CalloutFormatData)
        '前処理
        Dim calloutFormatList As New List(Of CalloutFormatData)
        '規格
        Dim KIKAKU_2 As List(Of String) = KIKAKU_1.Select(Function(kikaku) "[" & kikaku & "]").ToList
        ' Lines before the first header get an empty standard, so no selection can match them.
        Dim currentKikaku As String = ""

        '開く
        Using sr As New StreamReader(path, Encoding.GetEncoding("shift_jis"))
            ' Every line is kept, including headers, blanks and comments, so Save writes the file
            ' back in the same order apart from edits.
            While (sr.EndOfStream = False)
                Dim line As String = sr.ReadLine  '行読み込み
                ' Trim removes spaces only, so a header padded with spaces still names the section
                ' but one padded with tabs does not; Mid then strips the two brackets.
                If KIKAKU_2.Contains(Trim(line)) Then '規格
                    currentKikaku = Mid(Trim(line), 2, Trim(line).Length - 2)
                Else
                    ' Another bracketed header made only of letters, digits and whitespace ends
                    ' the known section, and its lines get an empty standard. Headers with other
                    ' characters do not match and leave the current standard in place.
                    If Regex.IsMatch(Trim(line), "^\[[0-9a-zA-Z\s]{1,}\]$") Then 'ユーザー定義
                        currentKikaku = ""
                    End If
                End If
                ' The header line itself is tagged with the standard it opens.
                calloutFormatList.Add(New CalloutFormatData(currentKikaku, line))
            End While
        End Using

        Return calloutFormatList
    End Function

    ''' <summary>
    ''' 「ねじすきま」チェックボックスが押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CheckBoxNejiSukima_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxNejiSukima.CheckedChanged
        ' The radio buttons matter only while the box is checked, which matches GetKeyText reading
        ' them only then.
        If CheckBoxNejiSukima.Checked Then
            RadioButtonSaraZaguri.Enabled = True
            RadioButtonSaraZouka.Enabled = True
        Else
            RadioButtonSaraZaguri.Enabled = False
            RadioButtonSaraZouka.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' <see cref="ReplaceTextList"/>に基づいて<see cref="TextBoxConvertResult"/>の値を書き換える
    ''' </summary>
    Private Sub ReplaceText()
        ' Works on a copy of the editor text and writes only the preview box, so the editor and
        ' the file keep the raw tags.
        Dim result = TextBoxEditor.Text

        For Each item In ReplaceTextList
            result = Replace(result, item.OriginalText, item.NewText)
        Next

        TextBoxConvertResult.Text = result
    End Sub

    ''' <summary>
    ''' 「ファイルを更新」が押されたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonRefreshFile_Click(sender As Object, e As EventArgs) Handles ButtonRefreshFile.Click
        Save()
        ' Refreshes the button after Save, which clears NeedSaveCalloutFormat only when the file
        ' was written.
        isEnable_RefreshFileButton(NeedSaveCalloutFormat)
    End Sub

    Private Sub Save()
        If Me.TextBoxCalloutFormatTextPath.Text = "" Then
            MsgBox("calloutformat.txtを指定してください", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Return
        End If

        If Not File.Exists(Me.TextBoxCalloutFormatTextPath.Text) Then
            MsgBox("指定したcalloutformat.txtが存在しません。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
            Return
        End If

        ' When Tools.IsFileWritable rejects the path, nothing is written and NeedSaveCalloutFormat
        ' keeps its value.
        If Tools.IsFileWritable(Me.TextBoxCalloutFormatTextPath.Text) Then
            ' A blank JIS mark is refused only while JIS is selected, because ApplyJisHoleMark
            ' writes the box into the list only then.
            If Me.ComboBox1_kikaku.Text = Tools.STANDARD_JIS AndAlso Trim(Me.TextBoxJISHoleMark.Text) = "" Then
                MsgBox("JIS穴数表記が空白です。表記文字を入力して下さい。", MsgBoxStyle.Critical, "穴寸法テキスト編集ツール")
                Return
            End If

            '更新を掛ける前にバックアップを取る
            Try
                If File.Exists(Me.TextBoxCalloutFormatTextPath.Text) Then
                    ' The backup goes next to the file, named calloutformat_ followed by the time
                    ' to the second as yyyyMMdd_HHmmss. Overwrite is on, so a second save within
                    ' the same second replaces the first backup.
                    File.Copy(Me.TextBoxCalloutFormatTextPath.Text, Path.GetDirectoryName(Me.TextBoxCalloutFormatTextPath.Text) & "\calloutformat_" & Now.ToString("yyyyMMdd_HHmmss") & ".txt", True)
                Else
                    MsgBox("「" & Me.TextBoxCalloutFormatTextPath.Text & "」が見つかりません。", MsgBoxStyle.OkOnly, "穴寸法テキスト編集ツール")
                End If
            Catch ex As FileNotFoundException
                MsgBox("「" + Me.TextBoxCalloutFormatTextPath.Text + "」が見つかりません。" + vbNewLine + ex.Message, MsgBoxStyle.OkOnly, "穴寸法テキスト編集ツール")
            Catch ex As UnauthorizedAccessException
                MsgBox("「calloutformat.txt」へのアクセス許可がありません。" + vbNewLine + ex.Message, MsgBoxStyle.OkOnly, "穴寸法テキスト編集ツール")
            Catch ex As IOException
                MsgBox("保存時に入出力エラーが発生しました。" + vbNewLine + ex.Message, MsgBoxStyle.OkOnly, "穴寸法テキスト編集ツール")
            Catch ex As Exception
                MsgBox("保存時に予期せぬエラーが発生しました。" + vbNewLine + ex.Message, MsgBoxStyle.OkOnly, "穴寸法テキスト編集ツール")
            End Try
            ' Backup errors are only reported, so execution reaches this point either way, and the
            ' file is rewritten even when the copy failed.
            ApplyJisHoleMark()

            ' False overwrites the file. Each item's Text becomes one line ended by the writer's
            ' newline, in Shift_JIS like the reader.
            Using sw As New StreamWriter(Me.TextBoxCalloutFormatTextPath.Text, False, Encoding.GetEncoding("shift_jis"))
                For Each data In calloutFormatDatas.Select(Function(d) d.Text).ToList
                    sw.WriteLine(data)
                Next
                ' Cleared inside the Using block, after every line has been written.
                NeedSaveCalloutFormat = False
                MsgBox("calloutformat.txt を更新しました。", MsgBoxStyle.OkOnly, "穴寸法テキスト編集ツール")
            End Using
        End If
    End Sub

    Private Sub FormMain_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Stores the current path, even an empty one, so the next FormMain_Load reopens the same
        ' file.
        Tools.fncWriteValueString(Tools.INI_SECTION_GENERAL, Tools.INI_KEY_LAST_CALLOUT_FORMAT_PATH, TextBoxCalloutFormatTextPath.Text, Tools.GetIniFilePath)
    End Sub

    Private Sub FormMain_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

    End Sub

    Private Sub TextBoxEditor_Enter(sender As Object, e As EventArgs) Handles TextBoxEditor.Enter
        ' Any focus into the editor counts, by click or keyboard, and unlocks Insert.
        EditorSeletedAtLeastOnce = True
    End Sub

    Private Sub TextBoxEditor_TextChanged(sender As Object, e As EventArgs) Handles TextBoxEditor.TextChanged
        ' Keeps the preview in step with every edit, including the text set by Display, Insert and
        ' the resets.
        ReplaceText()
    End Sub

    ''' <summary>
    ''' The numbers are plain codes, not bit flags: Hyomen (1) together with Uramen (2) is
    ''' HyomenUramen (4), not 3.
    ''' </summary>
    Public Enum SaraAnaOption As Integer
        OptionNashi = 0
        Hyomen = 1
        Uramen = 2
        Kubishita = 3
        HyomenUramen = 4
        HyomenKubishita = 5
        UramenKubishita = 6
        HyomenUramenKubishita = 7
    End Enum
End Class
