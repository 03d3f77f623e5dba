' SolidWorks add-in entry class. COM registration writes the add-in's registry entries.
' ConnectToSW checks the host revision and the license before it adds menu items, and SolidWorks
' calls the menu callbacks by name. ConnectToSW stores the application and cookie that later calls
' rely on. A rejected revision stamps value "99", so a reconnect within 30 seconds fails silently
' instead of repeating the message. EditCalloutFormat rechecks the license on each use before
' opening FormMain modally, and the other two callbacks hand off to Ckit.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports SolidWorksTools
Imports System.Runtime.InteropServices
Imports Microsoft.Win32


<ComVisible(True)>
<Guid("D2CC26BE-8357-4B0B-AED6-A1E42238D66E")>
<SwAddin(Description:="LorlaVik description", Title:="LorlaVik", LoadAtStartup:=True)>
Public Class SwAddin
    Implements SolidWorks.Interop.swpublished.SwAddin

    ''' <summary>
    ''' Set in ConnectToSW, so every member that uses it assumes a prior connect.
    ''' </summary>
    Private WithEvents iSwApp As SldWorks
    Private addinID As Integer
    Public Const TOOLNAME As String = "穴寸法テキスト編集ツール"

    Public ReadOnly Property SwApp As SldWorks
        Get
            Return iSwApp
        End Get
    End Property

#Region "ComRegister and ComUnregister"
    ' 注意:COMRegisterとComUnregisterの二つの関数は ’必ず’ コンパイルする必要があります。
    ' アプリケーション設定によっては、登録/解除は一回しか実行されないので
    ' 注意:アセンブリをCOM2のみに登録した場合、登録のために管理者権限を取得する必要があります。

    <ComRegisterFunction()>
    Public Shared Sub RegisterFunction(ByVal t As Type)
        ' SWattr stays Nothing if the attribute is absent; reading it below then raises
        ' NullReferenceException, which the first catch handles.
        Dim attributes() As Object, SWattr As SwAddinAttribute = Nothing

        attributes = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))

        ''' 先ず属性を取得します。
        If (attributes.Length > 0) Then
            SWattr = CType(attributes(0), SwAddinAttribute)
        End If

        ''' 実行時にはtry-catchが推奨されます。
        Try

            ''' ローカルコンピュータのレジストリを開きます。
            Dim keyAddinLocal As RegistryKey = Registry.LocalMachine
            ' Description and title go under LocalMachine, while the load-at-startup flag goes
            ' under CurrentUser.
            Dim keySolidWorksAddins As RegistryKey = Registry.CurrentUser

            ''' SolidWorksアドインに必要なすべての情報を含むsubKey を生成します。
            Dim subKey As String = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString & "}"
            Dim addinkey As RegistryKey = keyAddinLocal.CreateSubKey(subKey)

            ''' デフォルトでアドインをロードするよう設定します。
            addinkey.SetValue(Nothing, 0)
            addinkey.SetValue("Description", SWattr.Description)
            addinkey.SetValue("Title", SWattr.Title)

            ''' アドインのsub keyをSWのアドインリストに追加します。
            subKey = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString & "}"
            Dim swAddinKey As RegistryKey = keySolidWorksAddins.CreateSubKey(subKey)
            ' LoadAtStartup is stored as a DWord, 1 for True and 0 for False.
            swAddinKey.SetValue(Nothing, SWattr.LoadAtStartup, RegistryValueKind.DWord)

        Catch ex As System.NullReferenceException
            Console.WriteLine("There was a problem registering this dll: SWattr is null.\n " & ex.Message)
            MessageBox.Show("There was a problem registering this dll: SWattr is null.\n" & ex.Message)
        Catch ex As System.Exception
            Console.WriteLine("There was a problem registering this dll: " & ex.Message)
            MessageBox.Show("There was a problem registering this dll: " & ex.Message)
        End Try
    End Sub

    <ComUnregisterFunction()>
    Public Shared Sub UnregisterFunction(ByVal t As Type)
        ' DeleteSubKey throws when a key is missing, which lands in the general catch and skips
        ' the second deletion.
        Try
            Dim keyHKLM As RegistryKey = Registry.LocalMachine
            Dim keySW As RegistryKey = Registry.CurrentUser
            Dim subKey As String = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString & "}"

            ''' 登録からアドインを削除します。
            keyHKLM.DeleteSubKey(subKey)

            ''' SWのアドインリストからアドインを削除します。
            subKey = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString & "}"
            keySW.DeleteSubKey(subKey)

        Catch nl As System.NullReferenceException
            Console.WriteLine("There was a problem unregistering this dll: SWattr is null.\n " & nl.Message)
            MessageBox.Show("There was a problem unregistering this dll: SWattr is null.\n" & nl.Message)
        Catch e As System.Exception
            Console.WriteLine("There was a problem unregistering this dll: " & e.Message)
            MessageBox.Show("There was a problem unregistering this dll: " & e.Message)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Returning False tells SolidWorks the add-in did not load; each early exit below returns
    ''' before any menu exists.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        Dim strMessages As String
        Dim AVersion As Double
        Dim lastRejectedDate As Date

        Dim subMenuCount As Integer
        Dim subMenus As Object

        iSwApp = CType(ThisSW, SldWorks)
        addinID = Cookie
        lastRejectedDate = DefautDate

        '//Setup callbacks
        iSwApp.SetAddinCallbackInfo(0, Me, addinID)
        ' The major revision comes from the first two characters of RevisionNumber; e.g. "32.1.0"
        ' gives 32, which is accepted, while 30 or 34 is rejected.
        AVersion = Val(Left(iSwApp.RevisionNumber, 2))
        If AVersion < 31 Or AVersion > 33 Then
            Dim Reg As RegistryKey
            Reg = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
            Dim TotalSecond As TimeSpan
            If Reg IsNot Nothing Then
                ' A missing "99" defaults to now, giving a difference near zero, below the
                ' 0.5-second floor, so the message still shows.
                lastRejectedDate = CDate(CStr(Reg.GetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))))
                TotalSecond = CDate(Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss")) - lastRejectedDate
                ' A rejection stamped 0.5 to 30 seconds ago exits quietly, so repeated connects
                ' don't stack messages.
                If TotalSecond.TotalSeconds >= 0.5 And TotalSecond.TotalSeconds <= 30 Then
                    ConnectToSW = False
                    Exit Function
                End If
            End If

            strMessages = "現在、使用中のツールはSolidWorks2025対応版です。" & vbCr & vbCr
            If AVersion = 34 Then
                strMessages = strMessages + "SolidWorks2026は、未対応バージョンのため、組込を中止します。"
            Else
                strMessages = strMessages + "未対応バージョンのため、組込を中止します。"
            End If
            MsgBox(strMessages, vbExclamation, "ＣＡＤ便利ツール")
            ' Reg is only opened above, so it may still be Nothing here; both branches stamp "99".
            If Reg Is Nothing Then
                Reg = Registry.CurrentUser.CreateSubKey("Software\CKIT\BTKIT0010100SWCK2010")
                Reg.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            Else
                Reg.SetValue("99", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
            End If

            ConnectToSW = False
            Exit Function
        End If
        ' True marks a startup check, which lets a recent failure short-circuit inside LicCheck.
        If LicCheck(True) = False Then
            ConnectToSW = False
            Exit Function
        End If

        'メニューとツールバーを追加
        iSwApp.AddMenuItem4(swDocumentTypes_e.swDocNONE, addinID, "穴寸法テキスト編集ツール@コレクションキットR", 0, "EditCalloutFormat", "", TOOLNAME, "")

        ' 1 means the license menu items still need adding; an existing "ライセンス返却" submenu entry
        ' sets it to 0 so they are not added twice.
        Ckit.g_AddinMenuSW = 1 ''表示

        subMenuCount = iSwApp.Frame.GetSubMenuCount(swDocumentTypes_e.swDocNONE, "コレクションキットR")

        If (subMenuCount > 0) Then
            subMenus = iSwApp.Frame.GetSubMenus(swDocumentTypes_e.swDocNONE, "コレクションキットR")
            Dim myIndex As Integer
            For myIndex = 0 To subMenuCount - 1
                If (subMenus(myIndex) = "ライセンス返却") Then
                    Ckit.g_AddinMenuSW = 0
                    Exit For
                End If
            Next
        End If

        If (Ckit.g_AddinMenuSW = 1) Then
            ' The empty-callback item creates the submenu itself; the next two entries call the
            ' public Subs below by name.
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "@コレクションキットR", -1, "", "", "コレクションキットR", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "ライセンス返却@コレクションキットR", -1, "PririmexLHenkyaku", "", "コレクションキット", "")
            iSwApp.AddMenuItem3(swDocumentTypes_e.swDocNONE, addinID, "残日数表示@コレクションキットR", -1, "PririmexLkcheck", "", "コレクションキット", "")
        End If


        ConnectToSW = True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        'メニューとツールバーを除去
        iSwApp.RemoveMenu(swDocumentTypes_e.swDocNONE, "ライセンス返却@コレクションキットR", "")

        DisconnectFromSW = True
    End Function

    Public Sub EditCalloutFormat()
        ' Errors from the license check or the form are skipped rather than raised to SolidWorks.
        On Error Resume Next
        ' False is not a startup check, so the 30-second shortcut never applies here.
        If LicCheck(False) = False Then
            MsgBox("ライセンスの取得ができないため実行できません。", vbExclamation, "ＣＡＤ便利ツール")
            Exit Sub
        End If
        Dim form As FormMain = New FormMain()
        form.ShowDialog()
        ' Disposing after the modal form closes releases its window resources.
        form.Dispose()
    End Sub

    Public Sub PririmexLkcheck()
        Call Ckit.Lkcheck()
    End Sub

    Public Sub PririmexLHenkyaku()
        Call Ckit.Henkyaku()
    End Sub
End Class
