''' <summary>
''' Helpers of the file work: the program's folder, the character set of a text file and whether a
''' value is in the stored (encrypted) form.
''' </summary>
Public Class User_Class

    'プログラムのフォルダ（末尾に\なし）
    Public Function GetAppPath() As String
        Return My.Application.Info.DirectoryPath
    End Function

    '****************************************************************************
    '* 文字コード判定
    '*  戻値：	"UTF8"、"SJIS" または "EUC"
    '*  Valid UTF-8 (ASCII included) is UTF8; otherwise text that is valid EUC-JP is EUC, and
    '*  anything else SJIS.
    '****************************************************************************
    Public Function GetCode(ByVal bytes() As Byte) As String
        Try
            Call New System.Text.UTF8Encoding(False, True).GetString(bytes)
            Return "UTF8"
        Catch ex As System.Text.DecoderFallbackException
        End Try

        Dim i As Integer = 0
        Do While i < bytes.Length
            Dim b As Byte = bytes(i)
            Dim n As Integer = If(b < &H80, 1, If(b = &H8F, 3, 2))
            If i + n > bytes.Length Or (b >= &H80 And b <> &H8E And b <> &H8F And (b < &HA1 Or b = &HFF)) Then
                Return "SJIS"
            End If
            For j As Integer = i + 1 To i + n - 1
                If bytes(j) < &HA1 Or bytes(j) = &HFF Then Return "SJIS"
            Next
            i += n
        Loop
        Return "EUC"
    End Function

    '暗号化された値か判定（1：復号できない　0：復号できる）
    Public Function Decrypt2Checked(ByVal Text As String) As Long
        Try
            PassKari_Class.Decrypt2(Text)
            Return 0
        Catch ex As Exception
            Return 1
        End Try
    End Function

End Class
