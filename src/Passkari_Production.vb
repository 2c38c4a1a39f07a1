''' <summary>
''' Shows a title that depends on the shared product value and closes when OK is pressed.
''' </summary>
Public Class Passkari_Production

    '終了プロシージャ時実行
    Private Sub Passkari_Production_Disposed(sender As System.Object, e As System.EventArgs) Handles MyBase.Disposed
        Me.Close()
    End Sub

    '初期起動時実行
    Private Sub Passkari_Production_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '体験版の場合表示を変える
        Select Case m_DBData.DB_product
            ' A product value of 1 shows the trial title and 2 shows the full title; any other
            ' value keeps the label text set in the designer.
            Case 1  '体験版
                Title_Label.Text = "とってもパスかります 試用版"
            Case 2  'product
                Title_Label.Text = "とってもパスかります"
        End Select

    End Sub

    '終了ボタン押下時起動
    Private Sub Button_Ok_Click(sender As System.Object, e As System.EventArgs) Handles Button_Ok.Click
        Close()
        ' 消去前に呼ぶ
        Dispose() ' MyBase.Disposed()が呼ばれる
    End Sub

End Class
