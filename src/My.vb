Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            ' Starts the app on Form1's default instance.
            MainForm = Global.风量风速设计计算器.Form1
        End Sub
    End Class
End Namespace
