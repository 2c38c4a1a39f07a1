''' <summary>
''' Stored-form encryption of the entries and of the プロパティ values, and the trial limit on the
''' 登録 button of the main window.
''' </summary>
Public Class PassKari_Class

    '暗号キー（項目用・プロパティ用）
    Private Const DBKey As String = "PassKari.DBString"
    Private Const DBMasterKey As String = "PassKari.DBMasterString"

    '****************************************************************************
    '* 暗号化・復号
    '*  The same text always gives the same stored form, so stored values can be compared in SQL
    '*  (ErrCheck_PasskariDB, Search_PasskariDB). "" stays "".
    '****************************************************************************
    Private Shared Function Crypt(ByVal Text As String, ByVal Key As String, ByVal Encrypt As Boolean) As String
        If Text = "" Then Return ""

        Using aes As New System.Security.Cryptography.RijndaelManaged
            Using sha As New System.Security.Cryptography.SHA256Managed
                Dim hash() As Byte = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Key))
                aes.Key = hash
                aes.IV = hash.Take(16).ToArray()
            End Using

            If Encrypt Then
                Dim data() As Byte = System.Text.Encoding.UTF8.GetBytes(Text)
                Return Convert.ToBase64String(aes.CreateEncryptor().TransformFinalBlock(data, 0, data.Length))
            Else
                ' Throws for text that is not in the stored form.
                Dim data() As Byte = Convert.FromBase64String(Text)
                Return New System.Text.UTF8Encoding(False, True).GetString(aes.CreateDecryptor().TransformFinalBlock(data, 0, data.Length))
            End If
        End Using
    End Function

    ''' <summary>
    ''' 復号（項目用）。Throws when Text is not in the stored form.
    ''' </summary>
    Friend Shared Function Decrypt2(ByVal Text As String) As String
        Return Crypt(Text, DBKey, False)
    End Function

    '識別・パスワードの暗号化
    Public Function DBString_set(ByVal Text As String) As String
        Return Crypt(Text, DBKey, True)
    End Function

    '識別・パスワードの復号（復号できない値はそのまま返す）
    Public Function DBString_reed(ByVal Text As String) As String
        Try
            Return Decrypt2(Text)
        Catch ex As Exception
            Return Text
        End Try
    End Function

    'プロパティの暗号化
    Public Function DBMasterString_set(ByVal Text As String) As String
        Return Crypt(Text, DBMasterKey, True)
    End Function

    'プロパティの復号
    Public Function DBMasterString_reed(ByVal Text As String) As String
        Try
            Return Crypt(Text, DBMasterKey, False)
        Catch ex As Exception
            Return Text
        End Try
    End Function

    ''' <summary>
    ''' ボタン使用制限: in the trial edition with DB_limit entries stored, 登録 is disabled while
    ''' 新規作成 is chosen, so no further entry can be added; editing an entry still works.
    ''' </summary>
    Public Sub ADDBOTANLimit()
        If m_DBData.DB_product = 1 And m_DBData.DB_IDCount >= m_DBData.DB_limit And PassKari.TitleCombo.Text = "新規作成" Then
            PassKari.Button_Add.Enabled = False
        Else
            PassKari.Button_Add.Enabled = True
        End If
    End Sub

End Class
