''' <summary>
''' An entry in TitleCombo: shows its title and keeps its ID.
''' </summary>
Public Class MyComboBoxItem
    Private m_Id As String
    Private m_Title As String

    Public Sub New(ByVal Id As String, ByVal Title As String)
        m_Id = Id
        m_Title = Title
    End Sub

    'データベースのID
    Public ReadOnly Property Id() As String
        Get
            Return m_Id
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return m_Title
    End Function
End Class
