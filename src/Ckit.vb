''' <summary>
''' Licence menus shared by the kit's add-ins: 残日数表示 and ライセンス返却.
''' </summary>
Module Ckit
    ''' <summary>
    ''' 1 while the shared licence menus still have to be added; 0 once an earlier add-in added them.
    ''' </summary>
    Public g_AddinMenuSW As Integer

    'DLL関連
    Private Declare Function sShowCountDownDialog Lib "btm64si.dll" _
    (ByVal szProgramID As String, ByVal sMode As String) As Boolean

    Private Declare Function sReturnLicense Lib "btm64si.dll" _
      (ByVal szProgramID As String) As Boolean

    ''' <summary>
    ''' 残日数表示: shows the licence's remaining days, as LicCheck shows its countdown.
    ''' </summary>
    Public Sub Lkcheck()
        If sShowCountDownDialog(PROGRAM_ID, "0") Then Exit Sub
        MsgBox("ライセンスの残日数を取得できません。", vbExclamation, "ＣＡＤ便利ツール")
    End Sub

    ''' <summary>
    ''' ライセンス返却: returns the licence and tells the user whether it was returned.
    ''' </summary>
    Public Sub Henkyaku()
        If sReturnLicense(PROGRAM_ID) Then
            MsgBox("ライセンスを返却しました。", vbInformation, "ＣＡＤ便利ツール")
        Else
            MsgBox("ライセンスを返却できませんでした。", vbExclamation, "ＣＡＤ便利ツール")
        End If
    End Sub
End Module
