''' <summary>
''' Records a version choice in the shared INI data. OK stores 1 or 2 in VERSIONCheck according to
''' the checked radio button and sets VERSIONFlg to 1, while Cancel only sets VERSIONFlg to 2.
''' Callers read these fields after the dialog closes.
''' </summary>
Public Class Type_Select

    '終了ボタン押下時実行
    Private Sub Button_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Button_Cancel.Click
        '暗号化確認用ビットフラグの追加
        m_INIData.VERSIONFlg = 2
        Me.Close()
        ' 消去前に呼ぶ
        Me.Dispose() ' MyBase.Disposed()が呼ばれる

    End Sub

    '終了時決定データを戻す
    Private Sub Button_Ok_Click(sender As System.Object, e As System.EventArgs) Handles Button_Ok.Click
        '暗号化確認用ビットフラグの追加
        If Version_1_0_Radio.Checked = True Then
            m_INIData.VERSIONCheck = 1
        ElseIf Version_1_1_Radio.Checked = True Then
            m_INIData.VERSIONCheck = 2
        End If
        ' Set after the radio check, so a VERSIONFlg of 1 means VERSIONCheck holds this dialog's
        ' choice; with neither radio checked, VERSIONCheck keeps its old value.
        m_INIData.VERSIONFlg = 1
        Me.Close()
        ' 消去前に呼ぶ
        Me.Dispose() ' MyBase.Disposed()が呼ばれる
    End Sub

    '終了プロシージャ時起動
    Private Sub Type_Select_Disposed(sender As System.Object, e As System.EventArgs) Handles MyBase.Disposed
        Me.Close()
    End Sub

    'フォームロード時に実行
    Private Sub Type_Select_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Defaults to 1.1, so pressing OK without a click yields a VERSIONCheck of 2.
        Version_1_0_Radio.Checked = False
        Version_1_1_Radio.Checked = True

    End Sub

    'ラジオボタンのラベル
    Private Sub Version_1_0_Radio_Click(sender As System.Object, e As System.EventArgs) Handles Version_1_0_Radio.Click
        ' Each click handler sets both buttons explicitly, so exactly one of the two stays
        ' checked.
        Version_1_0_Radio.Checked = True
        Version_1_1_Radio.Checked = False
    End Sub

    Private Sub Version_1_1_Radio_Click(sender As System.Object, e As System.EventArgs) Handles Version_1_1_Radio.Click
        Version_1_0_Radio.Checked = False
        Version_1_1_Radio.Checked = True
    End Sub
End Class
