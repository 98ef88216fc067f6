Public Class InfoWindow

    ' CAPTION AND MESSAGE TO SHOW
    Public Sub New(ByVal Caption As String, ByVal Msg As String)
        InitializeComponent()
        Me.Text = Caption
        txtMsg.Text = Msg
    End Sub

End Class
