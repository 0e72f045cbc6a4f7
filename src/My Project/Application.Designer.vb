Namespace My
    Partial Friend Class MyApplication
        'Form1 をメインフォームとして起動
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WindowsApplication2020.Form1
        End Sub
    End Class
End Namespace
