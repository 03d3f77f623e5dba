<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ComboBox7_nejiyama = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New LorlaVik.LabelEx()
        Me.Label13 = New LorlaVik.LabelEx()
        Me.ComboBoxReplaceResultText = New System.Windows.Forms.ComboBox()
        Me.ComboBoxReplaceTarget = New System.Windows.Forms.ComboBox()
        Me.ButtonReplaceAll = New LorlaVik.ButtonEx()
        Me.RadioButtonReplaceTypeOshidashi = New LorlaVik.RadioButtonEx()
        Me.RadioButtonReplaceTypeAna = New LorlaVik.RadioButtonEx()
        Me.RadioButtonReplaceTypeKikaku = New LorlaVik.RadioButtonEx()
        Me.ComboBox4_hameai = New System.Windows.Forms.ComboBox()
        Me.ComboBox3_shyrui = New System.Windows.Forms.ComboBox()
        Me.TextBoxJISHoleMark = New System.Windows.Forms.TextBox()
        Me.ComboBoxVariable = New System.Windows.Forms.ComboBox()
        Me.TextBoxConvertResult = New System.Windows.Forms.TextBox()
        Me.TextBoxEditor = New System.Windows.Forms.TextBox()
        Me.ComboBox6_neji = New System.Windows.Forms.ComboBox()
        Me.ComboBox5_oshidashi = New System.Windows.Forms.ComboBox()
        Me.ComboBox2_type = New System.Windows.Forms.ComboBox()
        Me.ComboBox1_kikaku = New System.Windows.Forms.ComboBox()
        Me.TextBoxCalloutFormatTextPath = New System.Windows.Forms.TextBox()
        Me.Label14 = New LorlaVik.LabelEx()
        Me.CheckBoxNejiSukima = New LorlaVik.CheckBoxEx()
        Me.RadioButtonSaraZaguri = New LorlaVik.RadioButtonEx()
        Me.RadioButtonSaraZouka = New LorlaVik.RadioButtonEx()
        Me.Label11 = New LorlaVik.LabelEx()
        Me.Label10 = New LorlaVik.LabelEx()
        Me.CheckBoxSaraAnaUramen = New LorlaVik.CheckBoxEx()
        Me.CheckBoxSaraAnaKubiShita = New LorlaVik.CheckBoxEx()
        Me.CheckBoxSaraAnaHyomen = New LorlaVik.CheckBoxEx()
        Me.Label6 = New LorlaVik.LabelEx()
        Me.Label8 = New LorlaVik.LabelEx()
        Me.Label9 = New LorlaVik.LabelEx()
        Me.ButtonRefreshFile = New LorlaVik.ButtonEx()
        Me.Label7 = New LorlaVik.LabelEx()
        Me.ButtonClear = New LorlaVik.ButtonEx()
        Me.ButtonApply = New LorlaVik.ButtonEx()
        Me.ButtonClose = New LorlaVik.ButtonEx()
        Me.ButtonInsert = New LorlaVik.ButtonEx()
        Me.ButtonDisplay = New LorlaVik.ButtonEx()
        Me.Label5 = New LorlaVik.LabelEx()
        Me.Label4 = New LorlaVik.LabelEx()
        Me.Label3 = New LorlaVik.LabelEx()
        Me.Label2 = New LorlaVik.LabelEx()
        Me.ButtonOpenCalloutFormatText = New LorlaVik.ButtonEx()
        Me.Label1 = New LorlaVik.LabelEx()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboBox7_nejiyama
        '
        Me.ComboBox7_nejiyama.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7_nejiyama.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox7_nejiyama.FormattingEnabled = True
        Me.ComboBox7_nejiyama.Location = New System.Drawing.Point(79, 223)
        Me.ComboBox7_nejiyama.Name = "ComboBox7_nejiyama"
        Me.ComboBox7_nejiyama.Size = New System.Drawing.Size(372, 25)
        Me.ComboBox7_nejiyama.TabIndex = 8
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.ComboBoxReplaceResultText)
        Me.GroupBox2.Controls.Add(Me.ComboBoxReplaceTarget)
        Me.GroupBox2.Controls.Add(Me.ButtonReplaceAll)
        Me.GroupBox2.Controls.Add(Me.RadioButtonReplaceTypeOshidashi)
        Me.GroupBox2.Controls.Add(Me.RadioButtonReplaceTypeAna)
        Me.GroupBox2.Controls.Add(Me.RadioButtonReplaceTypeKikaku)
        Me.GroupBox2.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 361)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(805, 103)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "一括置換"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(293, 67)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 17)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "置換文字列"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(293, 36)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 17)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "置換対象"
        '
        'ComboBoxReplaceResultText
        '
        Me.ComboBoxReplaceResultText.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ComboBoxReplaceResultText.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxReplaceResultText.FormattingEnabled = True
        Me.ComboBoxReplaceResultText.Items.AddRange(New Object() {"-", "表面の皿穴", "裏面の皿穴", "表面の皿穴＋裏面の皿穴", "[座ぐり]表面の皿穴＋首下の皿穴", "[座ぐり]首下の皿穴", "[座ぐり]首下の皿穴＋裏面の皿穴", "[座ぐり]表面の皿穴＋首下の皿穴＋裏面の皿穴", "[皿穴]追加座ぐり穴", "[皿穴]追加座ぐり穴＋裏面の皿穴", "[ねじ穴]タイプ1", "[ねじ穴]タイプ2", "[ねじ穴]タイプ3", "[ねじ穴]タイプ4", "[ねじ穴]タイプ5", "[ねじ穴]タイプ6", "[ねじ穴]タイプ7", "[ねじ穴]タイプ8", "[ねじ穴]タイプ9", "[ねじ穴]タイプ10", "[ねじ穴]タイプ11", "[ねじ穴]タイプ12", "[ねじ穴]タイプ13"})
        Me.ComboBoxReplaceResultText.Location = New System.Drawing.Point(373, 64)
        Me.ComboBoxReplaceResultText.Name = "ComboBoxReplaceResultText"
        Me.ComboBoxReplaceResultText.Size = New System.Drawing.Size(306, 25)
        Me.ComboBoxReplaceResultText.TabIndex = 4
        '
        'ComboBoxReplaceTarget
        '
        Me.ComboBoxReplaceTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxReplaceTarget.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxReplaceTarget.FormattingEnabled = True
        Me.ComboBoxReplaceTarget.Items.AddRange(New Object() {"<MOD-DIAM>    Φ", "<MOD-DEG>    °", "<MOD-PM>    ±", "<MOD-CL>    CL", "<MOD-BOX>    □", "<HOLE-DEPTH>    ↓", "<HOLE-SPOT>    凵", "<HOLE-SINK>    ∨", "<hw-slot-length>    <スロット長さ>", "<hw-slot-width>    <スロット幅>", "<hw-drlang>    <ドリル角度>", "<hw-headclr>    <ねじのすきま>", "<hw-tapdrldepth>    <ねじ下穴ドリルの深さ>", "<hw-tapdrldia>    <ねじ下穴ドリル直径>", "<hw-threadsize>    <ねじ山サイズ>", "<hw-threadseries>    <ねじ山シリーズ>", "<hw-threadclass>    <ねじ山のクラス>", "<hw-threaddesc>    <ねじ山の詳細>", "<hw-threaddepth>    <ねじ山の深さ>", "<hw-threadang>    <ねじ山角度>", "<hw-threaddia>    <ねじ山直径>", "<hw-threaddiaonly>    <ねじ山直径のみ>", "<hw-fstsze>    <ファスナーサイズ>", "<hw-fsttyp>    <ファスナータイプ>", "<hw-thru>    全貫通", "<hw-holedepth>    <穴の深さ>", "<hw-holedia>    <穴の直径>", "<hw-counterbore>    <座ぐり穴ショルダ>", "<hw-cbdepth>    <座ぐり穴の深さ>", "<hw-cbdia>    <座ぐり穴の直径>", "<hw-csang>    <皿穴の角度>", "<hw-csdia>    <皿穴の直径>", "<hw-thrutapdrldp>    <次サーフェスまでのねじ下穴ドリルの深さ>", "<hw-thrutapdrldia>    <次サーフェスまでのねじ下穴ドリル直径>", "<hw-mjrdia>    <主要直径>", "<hw-depth>    <深さ>", "<hw-cdrlang>    <深座ぐり穴の角度>", "<hw-cdrldepth>    <深座ぐり穴の深さ>", "<hw-cdrldia>    <深座ぐり穴の直径>", "<NUM_INST>    <数>", "<hw-midcsang>    <中間面の皿穴の角度>", "<hw-midcsdia>    <中間面の皿穴の直径>", "<hw-msgmidside>    中央", "<hw-descrp>    <注記>", "<hw-diam>    <直径>", "<hw-thruholedepth>    <通し穴の深さ>", "<hw-thruholedia>    <通し穴の直径>", "<hw-std>    <標準>", "<hw-nscsang>    <表面の皿穴の角度>", "<hw-nscsdia>    <表面の皿穴の直径>", "<hw-msgnearside>    表面", "<hw-minordia>    <副次直径>", "<hw-fscsang>    <裏面の皿穴の角度>", "<hw-fscsdia>    <裏面の皿穴の直径>", "<hw-msgfarside>    裏面", "キリ", "きり", "リーマ", "通し", "通シ"})
        Me.ComboBoxReplaceTarget.Location = New System.Drawing.Point(373, 33)
        Me.ComboBoxReplaceTarget.Name = "ComboBoxReplaceTarget"
        Me.ComboBoxReplaceTarget.Size = New System.Drawing.Size(306, 25)
        Me.ComboBoxReplaceTarget.TabIndex = 3
        '
        'ButtonReplaceAll
        '
        Me.ButtonReplaceAll.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonReplaceAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonReplaceAll.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonReplaceAll.Location = New System.Drawing.Point(694, 60)
        Me.ButtonReplaceAll.Name = "ButtonReplaceAll"
        Me.ButtonReplaceAll.Size = New System.Drawing.Size(100, 30)
        Me.ButtonReplaceAll.TabIndex = 5
        Me.ButtonReplaceAll.Text = "一括置換"
        Me.ButtonReplaceAll.UseVisualStyleBackColor = True
        '
        'RadioButtonReplaceTypeOshidashi
        '
        Me.RadioButtonReplaceTypeOshidashi.AutoSize = True
        Me.RadioButtonReplaceTypeOshidashi.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonReplaceTypeOshidashi.Location = New System.Drawing.Point(17, 70)
        Me.RadioButtonReplaceTypeOshidashi.Name = "RadioButtonReplaceTypeOshidashi"
        Me.RadioButtonReplaceTypeOshidashi.Size = New System.Drawing.Size(251, 21)
        Me.RadioButtonReplaceTypeOshidashi.TabIndex = 2
        Me.RadioButtonReplaceTypeOshidashi.Text = "押出し状態 (規格～押出し状態選択必須)"
        Me.RadioButtonReplaceTypeOshidashi.UseVisualStyleBackColor = True
        '
        'RadioButtonReplaceTypeAna
        '
        Me.RadioButtonReplaceTypeAna.AutoSize = True
        Me.RadioButtonReplaceTypeAna.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonReplaceTypeAna.Location = New System.Drawing.Point(17, 47)
        Me.RadioButtonReplaceTypeAna.Name = "RadioButtonReplaceTypeAna"
        Me.RadioButtonReplaceTypeAna.Size = New System.Drawing.Size(218, 21)
        Me.RadioButtonReplaceTypeAna.TabIndex = 1
        Me.RadioButtonReplaceTypeAna.Text = "穴タイプ　(規格+穴タイプ選択必須)"
        Me.RadioButtonReplaceTypeAna.UseVisualStyleBackColor = True
        '
        'RadioButtonReplaceTypeKikaku
        '
        Me.RadioButtonReplaceTypeKikaku.AutoSize = True
        Me.RadioButtonReplaceTypeKikaku.Checked = True
        Me.RadioButtonReplaceTypeKikaku.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonReplaceTypeKikaku.Location = New System.Drawing.Point(17, 24)
        Me.RadioButtonReplaceTypeKikaku.Name = "RadioButtonReplaceTypeKikaku"
        Me.RadioButtonReplaceTypeKikaku.Size = New System.Drawing.Size(151, 21)
        Me.RadioButtonReplaceTypeKikaku.TabIndex = 0
        Me.RadioButtonReplaceTypeKikaku.TabStop = True
        Me.RadioButtonReplaceTypeKikaku.Text = "規格　(規格選択必須)"
        Me.RadioButtonReplaceTypeKikaku.UseVisualStyleBackColor = True
        '
        'ComboBox4_hameai
        '
        Me.ComboBox4_hameai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4_hameai.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox4_hameai.FormattingEnabled = True
        Me.ComboBox4_hameai.Location = New System.Drawing.Point(79, 130)
        Me.ComboBox4_hameai.Name = "ComboBox4_hameai"
        Me.ComboBox4_hameai.Size = New System.Drawing.Size(372, 25)
        Me.ComboBox4_hameai.TabIndex = 5
        '
        'ComboBox3_shyrui
        '
        Me.ComboBox3_shyrui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3_shyrui.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox3_shyrui.FormattingEnabled = True
        Me.ComboBox3_shyrui.Location = New System.Drawing.Point(79, 99)
        Me.ComboBox3_shyrui.Name = "ComboBox3_shyrui"
        Me.ComboBox3_shyrui.Size = New System.Drawing.Size(372, 25)
        Me.ComboBox3_shyrui.TabIndex = 4
        '
        'TextBoxJISHoleMark
        '
        Me.TextBoxJISHoleMark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxJISHoleMark.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxJISHoleMark.Location = New System.Drawing.Point(896, 6)
        Me.TextBoxJISHoleMark.Name = "TextBoxJISHoleMark"
        Me.TextBoxJISHoleMark.Size = New System.Drawing.Size(47, 25)
        Me.TextBoxJISHoleMark.TabIndex = 17
        Me.TextBoxJISHoleMark.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ComboBoxVariable
        '
        Me.ComboBoxVariable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxVariable.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxVariable.FormattingEnabled = True
        Me.ComboBoxVariable.Items.AddRange(New Object() {"<MOD-DIAM>    Φ", "<MOD-DEG>    °", "<MOD-PM>    ±", "<MOD-CL>    CL", "<MOD-BOX>    □", "<HOLE-DEPTH>    ↓", "<HOLE-SPOT>    凵", "<HOLE-SINK>    ∨", "<hw-slot-length>    <スロット長さ>", "<hw-slot-width>    <スロット幅>", "<hw-drlang>    <ドリル角度>", "<hw-headclr>    <ねじのすきま>", "<hw-tapdrldepth>    <ねじ下穴ドリルの深さ>", "<hw-tapdrldia>    <ねじ下穴ドリル直径>", "<hw-threadsize>    <ねじ山サイズ>", "<hw-threadseries>    <ねじ山シリーズ>", "<hw-threadclass>    <ねじ山のクラス>", "<hw-threaddesc>    <ねじ山の詳細>", "<hw-threaddepth>    <ねじ山の深さ>", "<hw-threadang>    <ねじ山角度>", "<hw-threaddia>    <ねじ山直径>", "<hw-threaddiaonly>    <ねじ山直径のみ>", "<hw-fstsze>    <ファスナーサイズ>", "<hw-fsttyp>    <ファスナータイプ>", "<hw-thru>    全貫通", "<hw-holedepth>    <穴の深さ>", "<hw-holedia>    <穴の直径>", "<hw-counterbore>    <座ぐり穴ショルダ>", "<hw-cbdepth>    <座ぐり穴の深さ>", "<hw-cbdia>    <座ぐり穴の直径>", "<hw-csang>    <皿穴の角度>", "<hw-csdia>    <皿穴の直径>", "<hw-thrutapdrldp>    <次サーフェスまでのねじ下穴ドリルの深さ>", "<hw-thrutapdrldia>    <次サーフェスまでのねじ下穴ドリル直径>", "<hw-mjrdia>    <主要直径>", "<hw-depth>    <深さ>", "<hw-cdrlang>    <深座ぐり穴の角度>", "<hw-cdrldepth>    <深座ぐり穴の深さ>", "<hw-cdrldia>    <深座ぐり穴の直径>", "<NUM_INST>    <数>", "<hw-midcsang>    <中間面の皿穴の角度>", "<hw-midcsdia>    <中間面の皿穴の直径>", "<hw-msgmidside>    中央", "<hw-descrp>    <注記>", "<hw-diam>    <直径>", "<hw-thruholedepth>    <通し穴の深さ>", "<hw-thruholedia>    <通し穴の直径>", "<hw-std>    <標準>", "<hw-nscsang>    <表面の皿穴の角度>", "<hw-nscsdia>    <表面の皿穴の直径>", "<hw-msgnearside>    表面", "<hw-minordia>    <副次直径>", "<hw-fscsang>    <裏面の皿穴の角度>", "<hw-fscsdia>    <裏面の皿穴の直径>", "<hw-msgfarside>    裏面", "キリ", "きり", "リーマ", "通し", "通シ"})
        Me.ComboBoxVariable.Location = New System.Drawing.Point(505, 38)
        Me.ComboBoxVariable.Name = "ComboBoxVariable"
        Me.ComboBoxVariable.Size = New System.Drawing.Size(312, 25)
        Me.ComboBoxVariable.TabIndex = 18
        '
        'TextBoxConvertResult
        '
        Me.TextBoxConvertResult.AcceptsReturn = True
        Me.TextBoxConvertResult.AcceptsTab = True
        Me.TextBoxConvertResult.Enabled = False
        Me.TextBoxConvertResult.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxConvertResult.Location = New System.Drawing.Point(457, 215)
        Me.TextBoxConvertResult.Multiline = True
        Me.TextBoxConvertResult.Name = "TextBoxConvertResult"
        Me.TextBoxConvertResult.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.TextBoxConvertResult.Size = New System.Drawing.Size(486, 140)
        Me.TextBoxConvertResult.TabIndex = 21
        '
        'TextBoxEditor
        '
        Me.TextBoxEditor.AcceptsReturn = True
        Me.TextBoxEditor.AcceptsTab = True
        Me.TextBoxEditor.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxEditor.Location = New System.Drawing.Point(457, 69)
        Me.TextBoxEditor.Multiline = True
        Me.TextBoxEditor.Name = "TextBoxEditor"
        Me.TextBoxEditor.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.TextBoxEditor.Size = New System.Drawing.Size(486, 140)
        Me.TextBoxEditor.TabIndex = 20
        '
        'ComboBox6_neji
        '
        Me.ComboBox6_neji.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6_neji.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox6_neji.FormattingEnabled = True
        Me.ComboBox6_neji.Location = New System.Drawing.Point(79, 192)
        Me.ComboBox6_neji.Name = "ComboBox6_neji"
        Me.ComboBox6_neji.Size = New System.Drawing.Size(372, 25)
        Me.ComboBox6_neji.TabIndex = 7
        '
        'ComboBox5_oshidashi
        '
        Me.ComboBox5_oshidashi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5_oshidashi.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox5_oshidashi.FormattingEnabled = True
        Me.ComboBox5_oshidashi.Location = New System.Drawing.Point(79, 161)
        Me.ComboBox5_oshidashi.Name = "ComboBox5_oshidashi"
        Me.ComboBox5_oshidashi.Size = New System.Drawing.Size(372, 25)
        Me.ComboBox5_oshidashi.TabIndex = 6
        '
        'ComboBox2_type
        '
        Me.ComboBox2_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2_type.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2_type.FormattingEnabled = True
        Me.ComboBox2_type.Location = New System.Drawing.Point(79, 68)
        Me.ComboBox2_type.Name = "ComboBox2_type"
        Me.ComboBox2_type.Size = New System.Drawing.Size(372, 25)
        Me.ComboBox2_type.TabIndex = 3
        '
        'ComboBox1_kikaku
        '
        Me.ComboBox1_kikaku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1_kikaku.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1_kikaku.FormattingEnabled = True
        Me.ComboBox1_kikaku.Location = New System.Drawing.Point(79, 37)
        Me.ComboBox1_kikaku.Name = "ComboBox1_kikaku"
        Me.ComboBox1_kikaku.Size = New System.Drawing.Size(372, 25)
        Me.ComboBox1_kikaku.TabIndex = 2
        '
        'TextBoxCalloutFormatTextPath
        '
        Me.TextBoxCalloutFormatTextPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBoxCalloutFormatTextPath.Enabled = False
        Me.TextBoxCalloutFormatTextPath.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxCalloutFormatTextPath.Location = New System.Drawing.Point(195, 6)
        Me.TextBoxCalloutFormatTextPath.Name = "TextBoxCalloutFormatTextPath"
        Me.TextBoxCalloutFormatTextPath.Size = New System.Drawing.Size(533, 25)
        Me.TextBoxCalloutFormatTextPath.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(9, 295)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 17)
        Me.Label14.TabIndex = 92
        Me.Label14.Text = "皿穴オプション"
        '
        'CheckBoxNejiSukima
        '
        Me.CheckBoxNejiSukima.AutoSize = True
        Me.CheckBoxNejiSukima.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxNejiSukima.Location = New System.Drawing.Point(97, 294)
        Me.CheckBoxNejiSukima.Name = "CheckBoxNejiSukima"
        Me.CheckBoxNejiSukima.Size = New System.Drawing.Size(78, 21)
        Me.CheckBoxNejiSukima.TabIndex = 12
        Me.CheckBoxNejiSukima.Text = "ねじすきま"
        Me.CheckBoxNejiSukima.UseVisualStyleBackColor = True
        '
        'RadioButtonSaraZaguri
        '
        Me.RadioButtonSaraZaguri.AutoSize = True
        Me.RadioButtonSaraZaguri.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonSaraZaguri.Location = New System.Drawing.Point(288, 293)
        Me.RadioButtonSaraZaguri.Name = "RadioButtonSaraZaguri"
        Me.RadioButtonSaraZaguri.Size = New System.Drawing.Size(100, 21)
        Me.RadioButtonSaraZaguri.TabIndex = 14
        Me.RadioButtonSaraZaguri.Text = "追加 座ぐり穴"
        Me.RadioButtonSaraZaguri.UseVisualStyleBackColor = True
        '
        'RadioButtonSaraZouka
        '
        Me.RadioButtonSaraZouka.AutoSize = True
        Me.RadioButtonSaraZouka.Checked = True
        Me.RadioButtonSaraZouka.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonSaraZouka.Location = New System.Drawing.Point(192, 293)
        Me.RadioButtonSaraZouka.Name = "RadioButtonSaraZouka"
        Me.RadioButtonSaraZouka.Size = New System.Drawing.Size(82, 21)
        Me.RadioButtonSaraZouka.TabIndex = 13
        Me.RadioButtonSaraZouka.TabStop = True
        Me.RadioButtonSaraZouka.Text = "増加 皿穴"
        Me.RadioButtonSaraZouka.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(9, 231)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 17)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "ねじ山"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(9, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 17)
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "オプション"
        '
        'CheckBoxSaraAnaUramen
        '
        Me.CheckBoxSaraAnaUramen.AutoSize = True
        Me.CheckBoxSaraAnaUramen.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxSaraAnaUramen.Location = New System.Drawing.Point(192, 263)
        Me.CheckBoxSaraAnaUramen.Name = "CheckBoxSaraAnaUramen"
        Me.CheckBoxSaraAnaUramen.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxSaraAnaUramen.TabIndex = 10
        Me.CheckBoxSaraAnaUramen.Text = "裏面の皿穴"
        Me.CheckBoxSaraAnaUramen.UseVisualStyleBackColor = True
        '
        'CheckBoxSaraAnaKubiShita
        '
        Me.CheckBoxSaraAnaKubiShita.AutoSize = True
        Me.CheckBoxSaraAnaKubiShita.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxSaraAnaKubiShita.Location = New System.Drawing.Point(288, 263)
        Me.CheckBoxSaraAnaKubiShita.Name = "CheckBoxSaraAnaKubiShita"
        Me.CheckBoxSaraAnaKubiShita.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxSaraAnaKubiShita.TabIndex = 11
        Me.CheckBoxSaraAnaKubiShita.Text = "首下の皿穴"
        Me.CheckBoxSaraAnaKubiShita.UseVisualStyleBackColor = True
        '
        'CheckBoxSaraAnaHyomen
        '
        Me.CheckBoxSaraAnaHyomen.AutoSize = True
        Me.CheckBoxSaraAnaHyomen.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxSaraAnaHyomen.Location = New System.Drawing.Point(96, 263)
        Me.CheckBoxSaraAnaHyomen.Name = "CheckBoxSaraAnaHyomen"
        Me.CheckBoxSaraAnaHyomen.Size = New System.Drawing.Size(90, 21)
        Me.CheckBoxSaraAnaHyomen.TabIndex = 9
        Me.CheckBoxSaraAnaHyomen.Text = "表面の皿穴"
        Me.CheckBoxSaraAnaHyomen.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(465, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 17)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "変数"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(9, 134)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 17)
        Me.Label8.TabIndex = 81
        Me.Label8.Text = "はめあい"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 103)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 17)
        Me.Label9.TabIndex = 80
        Me.Label9.Text = "種類"
        '
        'ButtonRefreshFile
        '
        Me.ButtonRefreshFile.Enabled = False
        Me.ButtonRefreshFile.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonRefreshFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonRefreshFile.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonRefreshFile.Location = New System.Drawing.Point(823, 398)
        Me.ButtonRefreshFile.Name = "ButtonRefreshFile"
        Me.ButtonRefreshFile.Size = New System.Drawing.Size(120, 30)
        Me.ButtonRefreshFile.TabIndex = 24
        Me.ButtonRefreshFile.Text = "ファイルを更新"
        Me.ButtonRefreshFile.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(815, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 17)
        Me.Label7.TabIndex = 79
        Me.Label7.Text = "JIS穴数記号"
        '
        'ButtonClear
        '
        Me.ButtonClear.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonClear.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonClear.Location = New System.Drawing.Point(245, 325)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(100, 30)
        Me.ButtonClear.TabIndex = 15
        Me.ButtonClear.Text = "クリア"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ButtonApply
        '
        Me.ButtonApply.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonApply.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonApply.Location = New System.Drawing.Point(823, 361)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.Size = New System.Drawing.Size(120, 30)
        Me.ButtonApply.TabIndex = 23
        Me.ButtonApply.Text = "適用"
        Me.ButtonApply.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonClose.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonClose.Location = New System.Drawing.Point(823, 434)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(120, 30)
        Me.ButtonClose.TabIndex = 25
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonInsert
        '
        Me.ButtonInsert.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonInsert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonInsert.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonInsert.Location = New System.Drawing.Point(823, 34)
        Me.ButtonInsert.Name = "ButtonInsert"
        Me.ButtonInsert.Size = New System.Drawing.Size(120, 30)
        Me.ButtonInsert.TabIndex = 19
        Me.ButtonInsert.Text = "カーソル位置に挿入"
        Me.ButtonInsert.UseVisualStyleBackColor = True
        '
        'ButtonDisplay
        '
        Me.ButtonDisplay.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonDisplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonDisplay.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDisplay.Location = New System.Drawing.Point(351, 325)
        Me.ButtonDisplay.Name = "ButtonDisplay"
        Me.ButtonDisplay.Size = New System.Drawing.Size(100, 30)
        Me.ButtonDisplay.TabIndex = 16
        Me.ButtonDisplay.Text = "表示 ≫"
        Me.ButtonDisplay.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 196)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 17)
        Me.Label5.TabIndex = 67
        Me.Label5.Text = "ねじ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 17)
        Me.Label4.TabIndex = 66
        Me.Label4.Text = "押出し状態"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 17)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "穴タイプ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 17)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "規格"
        '
        'ButtonOpenCalloutFormatText
        '
        Me.ButtonOpenCalloutFormatText.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.ButtonOpenCalloutFormatText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonOpenCalloutFormatText.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonOpenCalloutFormatText.Location = New System.Drawing.Point(734, 8)
        Me.ButtonOpenCalloutFormatText.Name = "ButtonOpenCalloutFormatText"
        Me.ButtonOpenCalloutFormatText.Size = New System.Drawing.Size(28, 23)
        Me.ButtonOpenCalloutFormatText.TabIndex = 1
        Me.ButtonOpenCalloutFormatText.Text = "..."
        Me.ButtonOpenCalloutFormatText.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 17)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "穴寸法テキストフォーマットファイル"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(953, 476)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.CheckBoxNejiSukima)
        Me.Controls.Add(Me.RadioButtonSaraZaguri)
        Me.Controls.Add(Me.RadioButtonSaraZouka)
        Me.Controls.Add(Me.ComboBox7_nejiyama)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CheckBoxSaraAnaUramen)
        Me.Controls.Add(Me.CheckBoxSaraAnaKubiShita)
        Me.Controls.Add(Me.CheckBoxSaraAnaHyomen)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ComboBox4_hameai)
        Me.Controls.Add(Me.ComboBox3_shyrui)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ButtonRefreshFile)
        Me.Controls.Add(Me.TextBoxJISHoleMark)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ButtonClear)
        Me.Controls.Add(Me.ButtonApply)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonInsert)
        Me.Controls.Add(Me.ComboBoxVariable)
        Me.Controls.Add(Me.TextBoxConvertResult)
        Me.Controls.Add(Me.TextBoxEditor)
        Me.Controls.Add(Me.ButtonDisplay)
        Me.Controls.Add(Me.ComboBox6_neji)
        Me.Controls.Add(Me.ComboBox5_oshidashi)
        Me.Controls.Add(Me.ComboBox2_type)
        Me.Controls.Add(Me.ComboBox1_kikaku)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonOpenCalloutFormatText)
        Me.Controls.Add(Me.TextBoxCalloutFormatTextPath)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain"
        Me.ShowIcon = False
        Me.Text = "穴寸法テキスト編集ツール "
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ComboBox7_nejiyama As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxReplaceResultText As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxReplaceTarget As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4_hameai As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3_shyrui As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxJISHoleMark As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxVariable As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxConvertResult As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEditor As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox6_neji As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5_oshidashi As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2_type As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1_kikaku As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxCalloutFormatTextPath As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As LorlaVik.LabelEx
    Friend WithEvents CheckBoxNejiSukima As LorlaVik.CheckBoxEx
    Friend WithEvents RadioButtonSaraZaguri As LorlaVik.RadioButtonEx
    Friend WithEvents RadioButtonSaraZouka As LorlaVik.RadioButtonEx
    Friend WithEvents Label11 As LorlaVik.LabelEx
    Friend WithEvents Label10 As LorlaVik.LabelEx
    Friend WithEvents CheckBoxSaraAnaUramen As LorlaVik.CheckBoxEx
    Friend WithEvents CheckBoxSaraAnaKubiShita As LorlaVik.CheckBoxEx
    Friend WithEvents CheckBoxSaraAnaHyomen As LorlaVik.CheckBoxEx
    Friend WithEvents Label6 As LorlaVik.LabelEx
    Friend WithEvents Label12 As LorlaVik.LabelEx
    Friend WithEvents Label13 As LorlaVik.LabelEx
    Friend WithEvents ButtonReplaceAll As LorlaVik.ButtonEx
    Friend WithEvents RadioButtonReplaceTypeOshidashi As LorlaVik.RadioButtonEx
    Friend WithEvents RadioButtonReplaceTypeAna As LorlaVik.RadioButtonEx
    Friend WithEvents RadioButtonReplaceTypeKikaku As LorlaVik.RadioButtonEx
    Friend WithEvents Label8 As LorlaVik.LabelEx
    Friend WithEvents Label9 As LorlaVik.LabelEx
    Friend WithEvents ButtonRefreshFile As LorlaVik.ButtonEx
    Friend WithEvents Label7 As LorlaVik.LabelEx
    Friend WithEvents ButtonClear As LorlaVik.ButtonEx
    Friend WithEvents ButtonApply As LorlaVik.ButtonEx
    Friend WithEvents ButtonClose As LorlaVik.ButtonEx
    Friend WithEvents ButtonInsert As LorlaVik.ButtonEx
    Friend WithEvents ButtonDisplay As LorlaVik.ButtonEx
    Friend WithEvents Label5 As LorlaVik.LabelEx
    Friend WithEvents Label4 As LorlaVik.LabelEx
    Friend WithEvents Label3 As LorlaVik.LabelEx
    Friend WithEvents Label2 As LorlaVik.LabelEx
    Friend WithEvents ButtonOpenCalloutFormatText As LorlaVik.ButtonEx
    Friend WithEvents Label1 As LorlaVik.LabelEx
End Class
