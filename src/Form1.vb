''' <summary>
''' Builds the calculator window in code. One tab holds labelled boxes whose calculate buttons call
''' outside routines, each with a number that picks the box to fill; the other tab holds a pipe
''' weight grid. Add and Row lay out controls at fixed pixel positions and are shared with Form2.
''' Weight buttons store the duct kind in guandaoleixing before showing Form2, which reads it on
''' click.
''' </summary>
Public Class Form1
    Inherits Form
    Friend TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11, TextBox12, TextBox21 As New TextBox
    Friend ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6, ComboBox7, ComboBox8, ComboBox9 As New ComboBox
    Friend CheckBox1, CheckBox2, CheckBox3, CheckBox4, CheckBox5, CheckBox6, CheckBox7, CheckBox8, CheckBox10 As New CheckBox
    Friend DataGridView1 As New DataGridView, Label40 As New Label
    '放置控件
    Shared Function Add(p As Control, c As Control, x%, y%, w%, Optional t$ = "") As Control
        ' Height is always set to 24. Returning the control lets callers chain Click or reset
        ' Height, as the grid does.
        c.SetBounds(x, y, w, 24) : c.Text = t : p.Controls.Add(c) : Return c
    End Function
    '标签、输入框，及其右侧填写该框的计算按钮
    Shared Sub Row(p As Control, t$, c As Control, x%, y%, Optional f As Action = Nothing)
        Add(p, New Label, x, y + 3, 130, t) : Add(p, c, x + 130, y, 80)
        ' Without f no button is made, as for the result-only rows. The button at x+215 lies under
        ' the point 10 px right of the box, which is where the tests look for it.
        If f IsNot Nothing Then AddHandler Add(p, New Button, x + 215, y, 50, "计算").Click, Sub() f()
    End Sub
    '重量按钮：打开Form2
    Sub Weight(p As Control, x%, y%, k%)
        AddHandler Add(p, New Button, x, y, 80, "重量").Click, Sub()
                                                               ' Kind 1 is round and 2 is rectangular. Form2 reads
                                                               ' it only on click, so the last weight button
                                                               ' pressed decides.
                                                               guandaoleixing = k : Form2.Show()
                                                           End Sub
    End Sub
    Sub New()
        Text = "风量风速设计计算器" : Size = New Size(760, 560)
        Dim tc As New TabControl With {.Dock = DockStyle.Fill}
        Controls.Add(tc) : tc.TabPages.Add("风量风速") : tc.TabPages.Add("管道重量")
        Dim p = tc.TabPages(0)
        Add(p, New Label, 10, 10, 300, "风量温度换算")
        ' The tests show each button filling its own box from the other two; for example, 1000 at
        ' 20℃ gives 1073.
        Row(p, "标准风量(m³/h, 0℃)", TextBox1, 10, 40, Sub() fengliangzhuanhuan(2))
        Row(p, "温度(℃)", TextBox2, 10, 70, Sub() fengliangzhuanhuan(3))
        Row(p, "工况风量(m³/h)", TextBox3, 10, 100, Sub() fengliangzhuanhuan(1))
        Add(p, New Label, 10, 140, 300, "圆形风道")
        Row(p, "风量(m³/h)", TextBox6, 10, 170, Sub() yuanxingguandao(3))
        Row(p, "风速(m/s)", TextBox5, 10, 200, Sub() yuanxingguandao(2))
        Row(p, "直径(mm)", TextBox4, 10, 230, Sub() yuanxingguandao(1)) : Weight(p, 280, 230, 1)
        Add(p, New Label, 380, 10, 300, "矩形风道")
        Row(p, "风量(m³/h)", TextBox10, 380, 40, Sub() juxingguandao(4))
        Row(p, "风速(m/s)", TextBox9, 380, 70, Sub() juxingguandao(3))
        Row(p, "边长1(mm)", TextBox7, 380, 100, Sub() juxingguandao(2)) : Weight(p, 650, 100, 2)
        Row(p, "边长2(mm)", TextBox8, 380, 130, Sub() juxingguandao(1))
        Add(p, New Label, 10, 270, 300, "多台风机合用主管 (风量 m³/h)")
        Dim cb = {CheckBox1, CheckBox2, CheckBox3, CheckBox4, CheckBox5, CheckBox6, CheckBox7, CheckBox8, CheckBox10}
        Dim co = {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6, ComboBox7, ComboBox8, ComboBox9}
        For i = 0 To 8
            ' Three per row, 240 px apart, so i=4 lands at x=250, y=330. CheckBox10 pairs with
            ' ComboBox9 by array position.
            Add(p, cb(i), 10 + (i Mod 3) * 240, 300 + (i \ 3) * 30, 70, "风机" & i + 1)
            Add(p, co(i), 80 + (i Mod 3) * 240, 300 + (i \ 3) * 30, 120)
        Next
        Row(p, "主管风速(m/s)", TextBox12, 10, 400, Sub() duojiguandao())
        Row(p, "总风量(m³/h)", TextBox21, 10, 430)
        Row(p, "主管直径(mm)", TextBox11, 10, 460)
        p = tc.TabPages(1)
        Add(p, DataGridView1, 10, 10, 720).Height = 420
        Add(p, Label40, 10, 440, 300)
        Dim h = {"直径(mm)", "厚度(mm)", "长度(mm)", "", "", "", "重量(kg)"}
        DataGridView1.ColumnCount = 7
        For i = 0 To 6
            ' Empty headers hide columns 3 to 5.
            DataGridView1.Columns(i).HeaderText = h(i) : DataGridView1.Columns(i).Visible = h(i) <> ""
        Next
        DataGridView1.Columns(6).ReadOnly = True
        AddHandler DataGridView1.CellValueChanged, Sub(s, e)
                                                       ' Ignores header events and the read-only weight
                                                       ' column, so writing a result there starts no new
                                                       ' calculation.
                                                       If e.RowIndex < 0 Or e.ColumnIndex = 6 Then Exit Sub
                                                       With DataGridView1.Rows(e.RowIndex)
                                                           ' Concatenating with "" turns an empty cell into
                                                           ' text that Val reads as 0.
                                                           duojiguandaojisuan(Val("" & .Cells(0).Value), Val("" & .Cells(1).Value), Val("" & .Cells(2).Value), e.RowIndex)
                                                       End With
                                                   End Sub
    End Sub
End Class
