' Settings screen for the transfer CSV import. On first display it sets the header text, enables
' the F1, F3 and F12 function buttons, and then asks for a password. Physical F1 to F12 presses
' are forwarded to the function panel CntFP by key number. CntFP raises cntFkey_Down, and
' CntFP_cntFkey_Down acts on that number. A wrong password closes the form right after it is
' shown.
Option Strict Off
Option Explicit On

Namespace H0492MH
Public Class FrmH0492MH_設定
#Region "←[定数]"
    ''' <summary>
    ''' Function numbers match the F-key numbers, 1 for F1 up to 12 for F12, which is the same
    ''' number the KeyDown handler computes.
    ''' </summary>
    Private Const F終了 = 1
    Private Const F中止 = 3
    Private Const F実行 = 12
#End Region

    ''' <summary>
    ''' Indexes 0 to 24 exist, but only 1 to 24 are filled, as a copy of the panel's enabled flags
    ''' taken when the form is shown.
    ''' </summary>
    Private Fkey(24) As Boolean

#Region "←[フォームイベント]"
    '=====================================================================================
    ' ProcName      : FrmH0492MT_設定_Shown
    ' Parameter     : sender ：呼び出し元Object　e : イベント引数
    ' Description   : フォームが表示された時に発生する
    ' Create        : 
    '=====================================================================================
    Private Sub FrmH0492MT_設定_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim intI As Integer

        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        '----- ヘッダー情報
        CntHP.mcntHP_NAME(0) = "振替CSV取込　設定"
        CntHP.mcntHP_Disp()

        '=== ファンクションキーを表示
        '--------------------------------------------------------------------------------
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(F終了) = True : CntFP.mcntFPstrL_NAME(F終了) = "F1" : CntFP.mcntFPstrB_NAME(F終了) = "終了" : CntFP.mcntFPcolBColor(F終了) = Color.LightCoral : CntFP.mcntFPcolFColor(F終了) = Color.Black
        CntFP.mcntFPintF_FUNC(F中止) = True : CntFP.mcntFPstrL_NAME(F中止) = "F3" : CntFP.mcntFPstrB_NAME(F中止) = "中止" : CntFP.mcntFPcolBColor(F中止) = Color.LightPink : CntFP.mcntFPcolFColor(F中止) = Color.Red
        CntFP.mcntFPintF_FUNC(F実行) = True : CntFP.mcntFPstrL_NAME(F実行) = "F12" : CntFP.mcntFPstrB_NAME(F実行) = "実行" : CntFP.mcntFPcolBColor(F実行) = Color.WhiteSmoke : CntFP.mcntFPcolFColor(F実行) = Color.DarkGreen
        ' The copy runs after the three keys are enabled, so Fkey(1), Fkey(3) and Fkey(12) come
        ' out True along with any other key the panel already had enabled.
        For intI = 1 To 24
            Fkey(intI) = CntFP.mcntFPintF_FUNC(intI)
        Next

        Call CntFP.cntsubFP_Disp(1)

        ' The password prompt runs last, after the header and buttons have been set and displayed.
        Call sub処理開始()
    End Sub

    '=====================================================================================
    ' ProcName      : FrmH0492MT_設定_KeyDown
    ' Parameter     : sender ：呼び出し元Object　e : イベント引数
    '               ：Byval sender As System.Object, Byval e As System.Windows.Forms.KeyEventArgs
    ' Description   : キーが押された時に発生する
    ' Create        : 
    '=====================================================================================
    Private Sub FrmH0492MT_設定_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If (e.KeyCode >= System.Windows.Forms.Keys.F1) And (e.KeyCode <= System.Windows.Forms.Keys.F12) Then
            ' Keys.F1 is 112 in the Keys enumeration, so subtracting 111 gives 1 for F1 and 12 for
            ' F12, matching the function-key constants.
            Call CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
            Exit Sub
        End If


    End Sub

    '=====================================================================================
    ' ProcName      : FrmH0492MT_KeyUp
    ' Parameter     : sender ：呼び出し元Object　e : イベント引数
    '　　　　　　　：ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs
    ' Description   : キーが押されて離された時に発生する
    ' Create        : 
    '=====================================================================================
    Private Sub FrmH0492MT_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

    End Sub

#End Region

#Region "←[ファンクションキー操作]"
    '=====================================================================================
    ' ProcName      : CntFP_cntFkey_Down
    ' Parameter     : e : ファンクションキー番号
    ' Description   :
    ' Create        : 
    '=====================================================================================
    Private Sub CntFP_cntFkey_Down(e As Integer) Handles CntFP.cntFkey_Down

        If e = F終了 Then   '-------------------- F1：終了
            ' F1 closes the form directly.
            Close()
        ElseIf e = F中止 Then   '-------------------- F3中止
            Exit Sub

        ElseIf e = F実行 Then '-------------------- F12:実行 
        End If
    End Sub
#End Region


#Region "←[処理開始]"
    Private Sub sub処理開始()
        'パスワード入力画面を表示する。
        ModH0492MH_Main.gobjPassWord.ShowDialog()

        ' ShowDialog blocks until the password dialog closes, so mintPassWord is read only after
        ' input. Any value other than gintIniSuperPassWord ends the screen.
        If ModH0492MH_Main.gobjPassWord.mintPassWord <> ModH0492MH_Main.gintIniSuperPassWord Then
            MsgBox("パスワードが違います。処理を終了します。")
            ' Because this runs from the Shown handler, closing here ends the form right after it
            ' appears, before any function key can be used.
            Close()
            Exit Sub
        End If
    End Sub
#End Region
End Class
End Namespace
