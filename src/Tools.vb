''' <summary>
''' Shared constants and helpers: the INI file location and keys, drawing standard names, Japanese
''' hole-type and option labels, English callout search words, and short keys. fncSysIniRead reads
''' through GetPrivateProfileString and, when a key is absent, writes the default back so later
''' reads find it. fncWriteValueString wraps the ANSI write. IsFileWritable probes write access by
''' opening the file exclusively.
''' </summary>
Module Tools

    Public Const FILE_NAME_INI As String = "LorlaVik.ini"
    '*** ファイル名の定数宣言 ***
    Public Const CALLOUT_FORMAT_NAME As String = "calloutformat.txt"

    ''' <summary>
    ''' Three outcomes for the callout format file: writable, absent, or present but not writable.
    ''' </summary>
    Enum CalloutFormatState
        Writable
        NotExists
        NotWritable
    End Enum

    '** INIファイルの定数 **
    Public Const INI_SECTION_GENERAL As String = "General"
    Public Const INI_KEY_LAST_CALLOUT_FORMAT_PATH As String = "lastCalloutFormatPath"

    ''' <summary>
    ''' The INI file sits in the add-in assembly's directory, so writes need access to that
    ''' directory.
    ''' </summary>
    Public ReadOnly Property GetIniFilePath As String
        Get
            Return My.Application.Info.DirectoryPath & "\" & FILE_NAME_INI
        End Get

    End Property


    Public Const STANDARD_JIS As String = "JIS"
    Public Const STANDARD_ISO As String = "ISO"
    Public Const STANDARD_ANSI_INCH As String = "ANSI INCH"
    Public Const STANDARD_ANSI_METRIC As String = "ANSI METRIC"


    Public Const JIS_HOLE_MARK_KEY As String = "JIS-COUNT-DELIMITER="


    Public Const TYPE_ZAGURIANA As String = "座ぐり穴"
    Public Const TYPE_SARAANA As String = "皿穴"
    Public Const TYPE_ANA As String = "穴"
    Public Const TYPE_NEJIANA_TAPER As String = "ねじ穴-テーパ"
    Public Const TYPE_SLOT As String = "スロット"
    Public Const TYPE_ZAGURI_SLOT As String = "座ぐりスロット"
    Public Const TYPE_SARAANA_SLOT As String = "皿穴スロット"
    Public Const TYPE_NEJIANA_STRAIGHT As String = "ねじ穴-ストレート"


    Public Const SYURUI_HAMEAI_NASHI As String = "ねじすきま/ねじ下穴ドリル/ドリルサイズ/ダウエル穴(はめあい無し)"
    Public Const SYURUI_HAMEAI As String = "ダウエル穴(はめあい)"

    Public Const HAMEAI_USER As String = "ユーザー定義"
    Public Const HAMEAI_SUKIMA As String = "すきまばめ"
    Public Const HAMEAI_TYUKAN As String = "中間ばめ"
    Public Const HAMEAI_SHIMARI As String = "しまりばめ"

    Public Const OSHIDASHI_BLIND As String = "ブラインド/頂点指定/端サーフェス指定/オフセット開始サーフェス指定"

    Public Const OSHIDASHI_ZENKANTSU As String = "全貫通/次サーフェスまで"

    Public Const NEJI_BLIND As String = "ブラインド"
    ''' <summary>
    ''' Same text as OSHIDASHI_ZENKANTSU, kept as a separate constant.
    ''' </summary>
    Public Const NEJI_ZENKANTSU As String = "全貫通/次サーフェスまで"

    Public Const NEJIYAMA_SAKUJO As String = "ねじ山削除"
    Public Const NEJIYAMA_DRILL_NEJIYAMA As String = "ねじ下穴ドリル直径/ねじ山"
    Public Const NEJIYAMA_SAKUJO_DRILL As String = "ねじ山削除/ねじ下穴ドリル直径"
    Public Const NEJIYAMA_NEJIYAMA As String = "ねじ山"

    Public Const SEARCHTEXT1_COUNTERBORE As String = "COUNTERBORE"

    Public Const SEARCHTEXT1_COUNTERSINK As String = "COUNTERSINK"

    Public Const SEARCHTEXT1_DOWEL_CLEARANCE As String = "DOWEL-CLEARANCE"
    Public Const SEARCHTEXT1_DOWEL_NOMINAL As String = "DOWEL-NOMINAL"
    Public Const SEARCHTEXT1_DOWEL_PRESS As String = "DOWEL-PRESS"
    Public Const SEARCHTEXT1_DOWEL_TRANSITIONAL As String = "DOWEL-TRANSITIONAL"

    Public Const SEARCHTEXT1_HOLE As String = "HOLE"

    Public Const SEARCHTEXT1_PTAP As String = "PTAP"

    Public Const SEARCHTEXT1_SLOT As String = "SLOT"

    Public Const SEARCHTEXT1_SLOT_COUNTERBORE As String = "SLOT-COUNTERBORE"
    Public Const SEARCHTEXT1_SLOT_COUNTERSINK As String = "SLOT-COUNTERSINK"

    Public Const SEARCHTEXT1_TAP As String = "TAP"

    Public Const SEARCHTEXT2_BLIND As String = "BLIND"
    Public Const SEARCHTEXT2_THRU As String = "THRU"
    Public Const SEARCHTEXT2_DRILLTHRU As String = "DRILLTHRU"

    ''' <summary>
    ''' KEY_URAMEN and KEY_ZOUKA_SARAANA_URAMEN share the value "csfs", so a lookup by value cannot
    ''' tell them apart.
    ''' </summary>
    Public Const KEY_HYOMEN As String = "csns"
    Public Const KEY_URAMEN As String = "csfs"
    Public Const KEY_KUBISHITA As String = "csms"

    Public Const KEY_HYOMEN_KUBISHITA As String = "csnm"
    Public Const KEY_HYOMEN_URAMEN As String = "csnf"
    Public Const KEY_KUBISHITA_URAMEN As String = "csmf"
    Public Const KEY_HYOMEN_KUBISHITA_URAMEN As String = "csal"


    Public Const KEY_ZOUKA_ZAGURI As String = "headclr"  ''座ぐり穴
    Public Const KEY_ZOUKA_ZAGURI_URAMEN As String = "hcfs"  ''座ぐり穴
    Public Const KEY_ZOUKA_SARAANA_URAMEN As String = "csfs"


    Public Const KEY_SUFFIX_TAP_ZEN_ZEN_SAKU As String = "tt"  ''ｼﾞﾝｾﾞﾝ
    Public Const KEY_SUFFIX_TAP_ALL_BLI_YAMA As String = "ct"  ''ｼﾞﾝｾﾞﾝ


    Public Const KEY_TAP_ZEN_ZEN_NASHI As String = "cstt"  ''ｼﾞﾝｾﾞﾝ無し
    Public Const KEY_TAP_ZEN_ZEN_HYO As String = "cttcsns"  ''ｼﾞﾝｾﾞﾝ表面
    Public Const KEY_TAP_ZEN_ZEN_URA As String = "ctcsfs"  ''ｼﾞﾝｾﾞﾝ浦面
    Public Const KEY_TAP_ZEN_ZEN_HYO_URA As String = "ctcsnf"



    ''' <summary>
    ''' ANSI variants, so non-ASCII keys or values pass through the system code page.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Function IsFileWritable(ByVal filePath As String) As Boolean
        Try
            ' Opening for write with FileShare.None fails if the file is missing, read-only, or
            ' open elsewhere; any exception means False, and the stream closes at once.
            Using stream As System.IO.Stream = New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Write, System.IO.FileShare.None)
                Return True
            End Using
        Catch ex As System.IO.IOException
            Return False
        Catch

            Return False
        End Try
    End Function

    Public Function fncSysIniRead(strWkKbn As String, strWkKey As String, strIniFileName As String, defaultValue As String) As String
        Dim returnedString As String
        Dim bufferSize As Short, missingMark As String
        ''*** データ読み出し ***
        returnedString = New String(Chr(0), 512)
        bufferSize = 512
        ' "ERR" serves as the default, so a stored value of exactly "ERR" is treated as missing
        ' too.
        missingMark = "ERR"
        ' Chr(0) is appended to the file name as an explicit terminator.
        GetPrivateProfileString(strWkKbn, strWkKey, missingMark, returnedString, bufferSize, strIniFileName + Chr(0))
        ' The text up to the first NUL is the value; e.g. "abc" followed by NULs gives InStr 4 and
        ' Left 3, so "abc". Trim drops surrounding spaces.
        returnedString = Trim(Left(returnedString, InStr(returnedString, Chr(0)) - 1))
        'コピー
        If returnedString = missingMark Then
            ' For a missing key, the default is written back to the INI and then returned; a
            ' failed write is ignored.
            fncWriteValueString(strWkKbn, strWkKey, defaultValue, strIniFileName)
            fncSysIniRead = defaultValue
        Else
            fncSysIniRead = returnedString
        End If
    End Function

    Public Function fncWriteValueString(garSection As String, garKey As String, garValue As String, garFileName As String) As Integer
        ' Returns the API's result, which is nonzero on success.
        fncWriteValueString = WritePrivateProfileString(garSection, garKey, garValue, garFileName)
    End Function


End Module
