' Gates the add-in on a license that is kept partly in a current-user registry key and partly in
' the native library. LicCheck calls the library's environment setup and then its license check.
' It writes "Collection Kit" to "02" on success and "Colection Kit" on failure. It then asks
' NeedShowCountDown whether the remaining-days dialog is due, based on the "03" stamp. Every call
' rewrites "01" with the current time.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Module MTimeCheck
    ''' <summary>
    ''' Passed to each native call as the program identifier.
    ''' </summary>
    Public Const PROGRAM_ID As String = "BTKIT0010100SWCK2010" '←登録コード

    Public Const FLAG_TRIAL As String = "0"  ''' 1:体験版 0:正規版[通常0固定で呼び出す]
    Public Const SW_TERGET_VERSION As String = "SW2023/SW2024/SW2025"   '使用SolidWorksバージョン
    Public Const TRIAL_DURATION As String = "30"   ' 体験期間（日数）
    ''' <summary>
    ''' Fallback when a stamp is missing; being an old date, it makes the countdown due.
    ''' </summary>
    Public ReadOnly DefautDate As Date = "2010/03/01"


    'DLL関連
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" _
    (ByVal szProgramID As String, ByVal sMode As String) As Boolean

    Private Declare Function swRegularLicenseCheck2 Lib "btm64si.dll" _
      (ByVal szProgramID As String) As Boolean

    Private Declare Function sEnviromentInitialize Lib "btm64si.dll" _
  (ByVal szProgramID As String, ByVal szTrialOnly As String, ByVal szTarget As String, _
   ByVal szUseDay As String) As Boolean

''2020.03.01 追加
    Public Function LicCheck(isBootSequence As Boolean) As Boolean
        ' Catch marks "02" as failed and returns False; Finally stamps "01" on every path, and the
        ' next startup check measures from that stamp.
        Try
            Dim Reg As RegistryKey
            Dim strFirstUseDate As String, strProduct As String, strEndDate As String
            ''2020.03.01
            Reg = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            Dim beforeDate As Date, TotalSecond As TimeSpan
            If Reg Is Nothing Then
                ' First Use Setting -- To ensure that this program can be managed
                Reg = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                Reg.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                Reg.SetValue("02", "Collection Kit")
                Reg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                ' No "03" stamp exists yet, so the fallback date forces the countdown dialog.
                strEndDate = DefautDate
            Else
                ' Despite the variable's name, "01" holds the last check time, because Finally
                ' rewrites it.
                strFirstUseDate = CStr(Reg.GetValue("01", DefautDate))
                strProduct = CStr(Reg.GetValue("02", "Colection Kit"))
                strEndDate = CStr(Reg.GetValue("03", DefautDate))

                beforeDate = CDate(strFirstUseDate)
                TotalSecond = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - beforeDate
                ' At startup, a failure recorded 0 to 30 seconds ago returns False without calling
                ' the library; e.g. "01" stamped 10 s ago gives 10, which is inside the range.
                If isBootSequence AndAlso (strProduct = "Colection Kit") AndAlso TotalSecond.TotalSeconds >= 0 And TotalSecond.TotalSeconds <= 30 Then
                    LicCheck = False
                    Exit Function
                End If
            End If

            'for behind compatibility;
            If Registry.CurrentUser.OpenSubKey("Software\BRAVINOR\BTKIT0010100SWCK2010", True) Is Nothing Then
                With Registry.CurrentUser.CreateSubKey("Software\BRAVINOR\BTKIT0010100SWCK2010")
                    .SetValue("SupressCountDownMessage", "1")
                End With
            End If

            Dim Ret As Boolean
            ' Either native failure stores the failed marker and returns False.
            Ret = sEnviromentInitialize(PROGRAM_ID, FLAG_TRIAL, SW_TERGET_VERSION, TRIAL_DURATION)
            If Not Ret Then
                Reg.SetValue("02", "Colection Kit")
                LicCheck = False
                Exit Function
            Else
                Ret = swRegularLicenseCheck2(PROGRAM_ID)
                If Ret = False Then
                    Reg.SetValue("02", "Colection Kit")
                    LicCheck = False
                    Exit Function
                End If
            End If
            My.Computer.FileSystem.CreateDirectory("c:\Pririmex_SWUtility")

            Reg.SetValue("02", "Collection Kit")
            'Genuine License Flow ;

            If NeedShowCountDown(CDate(strEndDate)) = False Then
                '' do not show the avaiable days countdown ;
                LicCheck = True

            Else
                Reg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
                ' Stamping "03" first limits the dialog to once per calendar day; the dialog's
                ' return value becomes the result.
                LicCheck = sShowCountDownDialog(PROGRAM_ID, "0")
            End If

            'ライセンスチェックの終了
        Catch
            Dim Reg As RegistryKey
            Reg = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Reg IsNot Nothing Then
                Reg.SetValue("02", "Colection Kit")

            End If

            LicCheck = False
        Finally

            Dim Reg As RegistryKey
            Reg = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            If Reg IsNot Nothing Then
                Reg.SetValue("01", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If

        End Try

    End Function
    ''2020.03.01
    Private Function NeedShowCountDown(lastCheckdate As Date) As Boolean

        ' Subtracting the stamp's midnight makes any later calendar day count: stamp 23:50, now
        ' 00:05 next day gives 1 day 0:05, so True.
        Dim localdate = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
        Dim totalMinute As TimeSpan = localdate - lastCheckdate.Date
        Return totalMinute.Days > 0

    End Function

End Module
