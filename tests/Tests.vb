''' <summary>
''' Drives the default Form1 as a user would: it finds the button to the right of a box by position,
''' clicks it and checks what gets written back. All tests share one form instance, so values left
''' in boxes by one test remain for the next.
''' </summary>
Public Class 计算测试
    '模块所用的默认实例
    Shared Function F1() As Form1
        F1 = 风量风速设计计算器.My.MyProject.Forms.Form1 : F1.Show()
    End Function
    '控件右侧的按钮
    Shared Function Beside(c As Control) As Object
        ' A point 10 px right of and 5 px below a box's top hits the button Row places 5 px after
        ' it. Applied twice from a diameter or side box, it reaches the weight button.
        Return c.Parent.GetChildAtPoint(New Point(c.Right + 10, c.Top + 5))
    End Function
    '按下输入框右侧的计算按钮，返回该框的值
    Shared Function Calc(t As TextBox) As String
        Beside(t).PerformClick() : Return t.Text
    End Function

    <Fact> Sub 风量温度换算()
        Dim f = F1()
        f.TextBox1.Text = "1000" : f.TextBox2.Text = "20"
        Assert.Equal("1073", Calc(f.TextBox3))
        f.TextBox1.Text = "" : Assert.Equal("1000", Calc(f.TextBox1))
        f.TextBox2.Text = "" : Assert.Equal("20", Calc(f.TextBox2))
    End Sub

    <Fact> Sub 圆形风道()
        Dim f = F1()
        f.TextBox6.Text = "3600" : f.TextBox5.Text = "2.5"
        Assert.Equal("713", Calc(f.TextBox4))
        ' Both values are compared after rounding to 2 decimal places.
        Assert.Equal(2.5, Val(Calc(f.TextBox5)), 2)
        f.TextBox6.Text = "" : Assert.Equal("3600", Calc(f.TextBox6))
    End Sub

    <Fact> Sub 矩形风道()
        Dim f = F1()
        f.TextBox10.Text = "3600" : f.TextBox9.Text = "2.5" : f.TextBox7.Text = "500"
        Assert.Equal("800", Calc(f.TextBox8))
        f.TextBox7.Text = "" : Assert.Equal("500", Calc(f.TextBox7))
        f.TextBox9.Text = "" : Assert.Equal("2.5", Calc(f.TextBox9))
        f.TextBox10.Text = "" : Assert.Equal("3600", Calc(f.TextBox10))
    End Sub

    <Fact> Sub 多机合用主管()
        Dim f = F1()
        f.CheckBox1.Checked = True : f.ComboBox1.Text = "1000"
        f.CheckBox2.Checked = False : f.ComboBox2.Text = "5000"
        f.CheckBox10.Checked = True : f.ComboBox9.Text = "2600"
        f.TextBox12.Text = "2.5" : Calc(f.TextBox12)
        ' Fan 2 is unchecked, so its 5000 is left out. Adding 1000 and fan 9's 2600 makes 3600,
        ' which gives the same 713 mm as the round-duct test.
        Assert.Equal("3600", f.TextBox21.Text) : Assert.Equal("713", f.TextBox11.Text)
    End Sub

    <Fact> Sub 管道重量表()
        Dim g = F1().DataGridView1
        g.Rows.Add() : g.Rows.Add() : g.Rows.Add()
        g.Rows(2).Cells(0).Value = "400"
        Dim r = {"500", "1", "1000", "300", "0.5", "2000"}
        For i = 0 To 5 : g.Rows(i \ 3).Cells(i Mod 3).Value = r(i) : Next
        ' Row 0 is 500 mm, 1 mm, 1000 mm. Row 2 holds only a diameter and adds nothing to the
        ' 19.71 total.
        Assert.Equal("12.32", g.Rows(0).Cells(6).Value)
        Assert.Equal("7.39", g.Rows(1).Cells(6).Value)
        Assert.Equal("合计总重：19.71 kg", F1().Label40.Text)
    End Sub

    <Fact> Sub 单根风管重量()
        Dim f = F1()
        f.TextBox4.Text = "500" : f.TextBox7.Text = "500" : f.TextBox8.Text = "400"
        Beside(Beside(f.TextBox4)).PerformClick()
        Dim w = 风量风速设计计算器.My.MyProject.Forms.Form2
        Assert.True(w.Visible)
        w.ComboBox1.Text = "1" : w.ComboBox2.Text = "1000"
        Assert.Equal("12.32", Calc(w.TextBox1))
        Beside(Beside(f.TextBox7)).PerformClick()
        Assert.Equal("14.13", Calc(w.TextBox1))
        f.TextBox4.Text = "" : Beside(Beside(f.TextBox4)).PerformClick()
        ' With the diameter cleared, the weight box keeps 14.13.
        Assert.Equal("14.13", Calc(w.TextBox1))
    End Sub
End Class
