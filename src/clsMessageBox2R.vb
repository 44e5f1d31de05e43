'MessageBox2表示クラス: プログラム名を表題にしてメッセージボックスを表示する
Friend Class clsMessageBox2R
    ''' <summary>
    ''' Defaults to a single OK button and no icon, and returns the button the user pressed.
    ''' </summary>
    Friend Function Show(ByVal strText As String,
                         Optional ByVal objButtons As MessageBoxButtons = MessageBoxButtons.OK,
                         Optional ByVal objIcon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Return MessageBox.Show(strText, g_cnsProgTitle, objButtons, objIcon)
    End Function
End Class
