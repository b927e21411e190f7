' Scores a workbook of student fitness-test results against a standards workbook and can add
' weighted totals and class statistics, driving Excel through COM interop. The buttons enforce an
' order: pick the results file (Button1), choose a grade and score it (Button4), then optionally
' print (Button5). Button4 opens both workbooks in a fresh Excel instance and calls Reg_ed, whose
' 1 or 0 result becomes the mode for Pf_pf and Fx_fx; it then saves both workbooks and quits
' Excel. Pf_pf writes a score and grade beside each event column. Fx_fx reads those scores back,
' so it must run after Pf_pf, and it does nothing once Pf_pf has cleared m_bol.
Imports System.IO
Imports Microsoft.Office.Interop.Excel
Public Class Form1

    Public excel_b_name(2) As String
    Public J_filename As String '成绩档文件名
    Public SFile_path As String
    Public JFile_name As String   '选择的成绩Excel表文件
    Public MFile_name As String
    ''' <summary>
    ''' Shared Excel instance; Button4 and Button5 each create their own and quit it when they
    ''' finish.
    ''' </summary>
    Public ExApp As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    ''' Results workbook chosen in Button1; Axsh is its first sheet, with headers in row 1, a
    ''' per-student text in column 1 and students from row 2 down. Pf_pf and Fx_fx write into this
    ''' sheet.
    ''' </summary>
    Public Axbo As Microsoft.Office.Interop.Excel.Workbook
    ''' <summary>
    ''' Standards workbook 体质健康标准.xlsx from the application folder, with one sheet per gender and
    ''' event.
    ''' </summary>
    Public Bxbo As Microsoft.Office.Interop.Excel.Workbook
    Public Axsh As Microsoft.Office.Interop.Excel.Worksheet
    ''' <summary>
    ''' Bxsh and Gxsh hold the "男生" and "女生" standards sheets for the event Pf_pf is currently
    ''' scoring.
    ''' </summary>
    Public Bxsh As Microsoft.Office.Interop.Excel.Worksheet
    Public Gxsh As Microsoft.Office.Interop.Excel.Worksheet
    Public books As Integer '打开文件时的记录数
    Public Tb_name As String
    Public print1 As Integer, print2 As Integer, print3 As Integer, print4 As Integer
    Public quanx_m As Boolean
    ''' <summary>
    ''' Set True before scoring and cleared by Pf_pf when the chosen grade has no column in a
    ''' standards sheet; Fx_fx returns at once while it is False.
    ''' </summary>
    Public m_bol As Boolean  '宏运行中脱离处理保留标记
    ''' <summary>
    ''' Text of the checked grade radio button. Pf_pf looks for a standards column whose row-1
    ''' header equals exactly this text.
    ''' </summary>
    Public m_nj As String
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenFileDialog1.Title = "请选择体测数据Excel文件"
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Filter = "Excel (*.xls;*.xlsx)|*.xls;*.xlsx"
        ' VB's And evaluates both operands, so the dialog is shown whatever FileName holds. The
        ' file is taken only when the dialog returns OK and the name is non-empty. Enabling
        ' Button4 here is what lets scoring start.
        If OpenFileDialog1.FileName <> "" And OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            JFile_name = OpenFileDialog1.FileName
            Button1.Enabled = False
            Button4.Enabled = True
            Button5.Enabled = False
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim nj As Integer
        Dim r As RadioButton
        m_nj = ""
        ' Every control in GroupBox1 is read as a RadioButton. If more than one were checked, the
        ' last one in collection order would win.
        For Each r In GroupBox1.Controls
            If r.Checked Then m_nj = r.Text
        Next
        If m_nj = "" Then
            MsgBox("请选择年级！", , "提示！")
            Exit Sub
        End If
        ' Each click starts its own Excel instance and quits it at the end, also when scoring
        ' fails.
        ExApp = CreateObject("Excel.Application")
        Try
            ' Only the first worksheet of the chosen file is scored.
            Axbo = ExApp.Workbooks.Open(JFile_name)
            Axsh = Axbo.Worksheets(1)
            Bxbo = ExApp.Workbooks.Open(My.Application.Info.DirectoryPath & "\体质健康标准.xlsx")
            Button6.Enabled = False
            m_bol = True
            ' nj is 1 when the registration check passes and 0 otherwise. In mode 0, Pf_pf and
            ' Fx_fx handle only student rows 2 to 6.
            nj = Reg_ed()
            Label1.Visible = True
            Cursor = Cursors.WaitCursor
            Label1.Text = "正在进行数据评分，请稍候..."
            Pf_pf(nj)
            If CheckBox1.Checked = True Then
                Label1.Text = "正在进行得分分析，请稍候..."
                Fx_fx(nj)
            End If

            ' Both workbooks are saved even when Pf_pf stopped on a grade mismatch, so columns
            ' scored before the stop stay in the file.
            Axbo.Save()

            Bxbo.Save()
            ' These lines run only when no exception occurred. After a failure, Button1 and
            ' Button4 keep the states set in Button1_Click and Button5 stays disabled.
            Button1.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = True
        Finally
            ' Runs on success and on exception alike. Button6 was disabled for the run, so the
            ' form cannot be closed while Excel is working.
            Cursor = Cursors.Default
            Label1.Visible = False
            ExApp.Workbooks.Close()
            ExApp.Quit()
            ExApp = Nothing
            Button6.Enabled = True
        End Try
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Dialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ExApp = CreateObject("Excel.Application")
            ' Printing reopens the saved results file in a new Excel instance and prints its first
            ' sheet, so the printout shows what Button4 saved.
            Axbo = ExApp.Workbooks.Open(JFile_name)
            Axsh = Axbo.Worksheets(1)
            Axsh.PrintOut()
            ExApp.Workbooks.Close()
            ExApp.Quit()
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a key from the CPU id wrapped in "c" and "j", hashed with Class1.MD5 at length 32,
    ''' and compares it with the first line of SN.rej in the application folder. On a match it
    ''' returns 1 at once. Otherwise Dialog1 asks for a key. If the typed key equals the computed
    ''' one and SN.rej exists, the key is written back and 1 is returned. Every other path yields 0.
    ''' </summary>
    Function Reg_ed() As Integer 'zc=能否通一台计算机建立系统，即采用电脑CPU序列号
        Dim Dialog_zc As New Dialog1
        Dim cpu As New Class1
        Dim sn_file_path As String
        Dim M_id As String
        Dim md5_bs As String
        Dim zc As String = ""
        M_id = "c" + cpu.GetCPU_ID + "j"
        md5_bs = cpu.MD5(M_id, 32)
        sn_file_path = My.Application.Info.DirectoryPath & "\SN.rej"
        If System.IO.File.Exists(sn_file_path) Then ' 路径文件中是否存在指定文件
            ' Only the first line of the file is read; if the file does not exist, zc keeps its
            ' initial value.
            Dim sn_fs As New FileStream(sn_file_path, FileMode.Open)
            Dim sn_fr As New StreamReader(sn_fs)
            zc = sn_fr.ReadLine()
            sn_fr.Close()
            sn_fs.Close()
        End If
        If zc = md5_bs Then '如果初始目录文件中的序列等于cpu序列转换的MD5码 
            Return 1  '返回 "1"，通过
        End If
        ' Both sides of And are evaluated; zc_text is read from the dialog even when it was
        ' cancelled. If the key matches but SN.rej does not exist, no message is shown and the
        ' function ends with 0.
        If Dialog_zc.ShowDialog() = Windows.Forms.DialogResult.OK And Dialog_zc.zc_text = md5_bs Then
            Dialog_zc.Close()
            If System.IO.File.Exists(sn_file_path) Then ' 路径文件中是否存在指定文件
                ' FileMode.Open writes the key from the start of the existing file.
                Dim sn_fs As New FileStream(sn_file_path, FileMode.Open)
                Dim sn_fw As New StreamWriter(sn_fs)
                sn_fw.WriteLine(md5_bs)
                sn_fw.Close()
                sn_fs.Close()
                MsgBox("注册成功！")
                Return 1 '返回"1"时,注册成功！
            End If
        Else
            MsgBox("注册失败！")
            Return 0 '返回"0"时,注册不成功！
        End If
    End Function

    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Start state: only Button1 is enabled in the choose, score, print chain.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(Button1, "提示！选择学生体质测试数据表！")
        ToolTip1.SetToolTip(Button4, "学生体质测试数据评分！")
        ToolTip1.SetToolTip(Button5, "可进行打印！如现在不打印也可以后打开结果EXCEL表进行打印")
        ToolTip1.SetToolTip(RadioButton13, "大一、大二  两个年级评分标准相同！")
        ToolTip1.SetToolTip(RadioButton14, "大三、大四  两个年级评分标准相同！")
        ToolTip1.SetToolTip(CheckBox1, "加权总分、项目平均分、项目等级百分比")
        Label1.Visible = False
        Button1.Enabled = True
        Button4.Enabled = False
        Button5.Enabled = False
    End Sub


    ''' <summary>
    ''' Scores each recognised event column in place. For each event it finds the standards column
    ''' for the chosen grade, then, for each student, takes the first standards row the result
    ''' reaches. The score goes one column to the right of the result and the grade text two columns
    ''' to the right. zc is the mode from Reg_ed: 0 stops at student row 7.
    ''' </summary>
    Sub Pf_pf(ByVal zc As Integer)  '开始评分   zc=标表参数评分 zc=0  标准表生成表及成绩  zc=1 
        Dim gds, tm_b As Integer
        Dim gd1 As Integer, cs_xmbs As Integer, gd As Integer
        Dim xs_xjh, fbhs_dy, fbhs_zy As String
        cs_xmbs = 3
        m_bol = True
        Axsh.Cells.Interior.ColorIndex = 0
        gds = zc
        ' Scans row-1 headers from column 3 until one is empty. Only the nine event names listed
        ' get scored; other columns are passed over.
        While Axsh.Cells(1, cs_xmbs).Value <> ""
            If Axsh.Cells(1, cs_xmbs).Value = "肺活量" Or Axsh.Cells(1, cs_xmbs).Value = "50米跑" Or Axsh.Cells(1, cs_xmbs).Value = "立定跳远" Or Axsh.Cells(1, cs_xmbs).Value = "坐位体前屈" Or
                    Axsh.Cells(1, cs_xmbs).Value = "1000米跑" Or Axsh.Cells(1, cs_xmbs).Value = "引体向上" Or Axsh.Cells(1, cs_xmbs).Value = "800米跑" Or
                    Axsh.Cells(1, cs_xmbs).Value = "一分钟仰卧起坐" Or Axsh.Cells(1, cs_xmbs).Value = "50米×8往返跑" Then '分表为：性别+项目名
                Dim xmmc As String ' 库中的项目名xmmc
                xmmc = Axsh.Cells(1, cs_xmbs).Value
                ' Sheet names are the gender prefix plus the header text. If a sheet is missing,
                ' the exception leaves through Button4's Finally block.
                Bxsh = Bxbo.Worksheets("男生" & Axsh.Cells(1, cs_xmbs).Value)
                Gxsh = Bxbo.Worksheets("女生" & Axsh.Cells(1, cs_xmbs).Value)
                ' Looks along row 1 of the male sheet from column 3 for the header equal to m_nj.
                ' The female sheet is read at the same column index. Reaching the last non-empty
                ' header without a match clears m_bol and leaves the Sub; events scored before
                ' that keep their results.
                tm_b = 3
                While Bxsh.Cells(1, tm_b).Value <> ""  ' 体测表中的项目位置
                    ' 检查测试项目与年级是否对应 2020/1/14
                    If Bxsh.Cells(1, tm_b).Value = m_nj Then Exit While
                    If Bxsh.Cells(1, tm_b + 1).Value = "" Then
                        m_bol = False
                        MsgBox("测试项目与年级不匹配！请检查年级是否选择正确！")
                        Exit Sub
                    End If
                    tm_b = tm_b + 1
                End While
                ' Students run from row 2 until column 1 is empty; in mode 0 the loop stops before
                ' row 7.
                gd = 2
                While Axsh.Cells(gd, 1).Value <> ""
                    fbhs_dy = Nothing
                    gd1 = 3  '新表结构 20200114 
                    If gds = 0 And gd = 7 Then Exit While  '当zc=0时只处理前几行
                    xs_xjh = Axsh.Cells(gd, 1).Value
                    ' The 18th character of column 1 chooses the standards sheet: an odd digit
                    ' uses the 男生 sheet, and anything else, including text shorter than 18
                    ' characters, uses the 女生 sheet.
                    fbhs_zy = Mid(xs_xjh, 18, 1)
                    Select Case fbhs_zy
                        Case "1", "3", "5", "7", "9"
                            ' Walks the standards rows from row 3 until a cell reads "e". Column 2
                            ' holds the score and column tm_b the threshold. Because the first row
                            ' reached wins, rows must run from the best threshold to the worst.
                            While Bxsh.Cells(gd1, tm_b).Value.ToString() <> "e"  '判断等级
                                ' A "0" in row 3 of the grade column means this event is not
                                ' scored for the grade: a non-empty result gets a red font and
                                ' nothing is written.
                                If Bxsh.Cells(3, tm_b).Value.ToString() = "0" Then
                                    If IsDBNull(Axsh.Cells(gd, cs_xmbs).Value) Then Exit While
                                    Axsh.Cells(gd, cs_xmbs).Font.Color = RGB(220, 0, 0)
                                    Exit While  '跳出while循环 学生成绩标为红色
                                End If
                                fbhs_dy = Axsh.Cells(gd, cs_xmbs).Value
                                ' An empty result is shaded light blue. The loop exits before gd1
                                ' reaches "e", so no 0 score is written for it.
                                If fbhs_dy = Nothing Then Axsh.Cells(gd, cs_xmbs).Interior.Color = RGB(170, 227, 247) : Exit While
                                If xmmc = "肺活量" Or xmmc = "立定跳远" Or xmmc = "坐位体前屈" Or xmmc = "引体向上" Or xmmc = "一分钟仰卧起坐" Then
                                    ' Larger is better. Example: thresholds 3000 (score 100) and
                                    ' 2800 (score 90) with a result of 2900; row one fails, row
                                    ' two matches, so the score is 90 and the grade 优秀.
                                    If Axsh.Cells(gd, cs_xmbs).Value >= Bxsh.Cells(gd1, tm_b).Value Then  ' 优秀
                                        Axsh.Cells(gd, cs_xmbs + 1).Value = Bxsh.Cells(gd1, 2).Value
                                        ' Grade bands on the matched score: 90 and above 优秀, 80 to
                                        ' 89 良好, 60 to 79 及格, below 60 不及格.
                                        If Bxsh.Cells(gd1, 2).Value >= 90 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "优秀"
                                            Exit While  '跳出while循环
                                        ElseIf Bxsh.Cells(gd1, 2).Value >= 80 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "良好"
                                            Exit While  '跳出while循环
                                        ElseIf Bxsh.Cells(gd1, 2).Value >= 60 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "及格"
                                            Exit While  '跳出while循环
                                        Else
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                                            Exit While  '跳出while循环
                                        End If
                                    End If
                                ElseIf xmmc = "50米跑" Then  ' 成绩越小分数越高
                                    ' Smaller is better here: the first row whose threshold is at
                                    ' or above the time matches.
                                    If Axsh.Cells(gd, cs_xmbs).Value <= Bxsh.Cells(gd1, tm_b).Value Then   ' 优秀
                                        Axsh.Cells(gd, cs_xmbs + 1).Value = Bxsh.Cells(gd1, 2).Value
                                        If Bxsh.Cells(gd1, 2).Value >= 90 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "优秀"
                                            Exit While  '跳出while循环
                                        ElseIf Bxsh.Cells(gd1, 2).Value >= 80 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "良好"
                                            Exit While  '跳出while循环
                                        ElseIf Bxsh.Cells(gd1, 2).Value >= 60 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "及格"
                                            Exit While  '跳出while循环
                                        Else
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                                            Exit While  '跳出while循环
                                        End If

                                    End If
                                ElseIf xmmc = "1000米跑" Or xmmc = "800米跑" Or xmmc = "50米×8往返跑" Then
                                    If fbhs_dy = Nothing Then Exit While ' 如果学生成绩为空，则不判定等级，跳出
                                    Dim h_m, h_m1 As String
                                    Dim M_cj, M_bz As Integer
                                    ' Run results are compared as integers. Apostrophes are
                                    ' removed from both texts, and the standard also loses its
                                    ' last character. Example: a student text 3'45 becomes 345; a
                                    ' standard whose digits read 3501 becomes 350; 345 ≤ 350
                                    ' matches.
                                    fbhs_dy = Replace(fbhs_dy, "'", "")
                                    h_m1 = Bxsh.Cells(gd1, tm_b).Value '初始化标准表中的成绩格式
                                    h_m1 = Replace(h_m1, "'", "")
                                    h_m = Mid(h_m1, 1, Len(h_m1) - 1)  '  Len()函数计算文本文字的长度 舍弃一位数
                                    M_cj = Int(fbhs_dy) '取fbhs_dy 的整数部分
                                    M_bz = Int(h_m)
                                    If M_cj <= M_bz Then  ' 优秀
                                        Axsh.Cells(gd, cs_xmbs + 1).Value = Bxsh.Cells(gd1, 2).Value
                                        If Bxsh.Cells(gd1, 2).Value >= 90 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "优秀"
                                            Exit While  '跳出while循环
                                        ElseIf Bxsh.Cells(gd1, 2).Value >= 80 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "良好"
                                            Exit While  '跳出while循环
                                        ElseIf Bxsh.Cells(gd1, 2).Value >= 60 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "及格"
                                            Exit While  '跳出while循环
                                        Else
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                                            Exit While  '跳出while循环
                                        End If
                                    End If
                                End If
                                gd1 = gd1 + 1
                            End While
                            ' The walk reached "e" without a match, so the student gets score 0
                            ' and 不及格. Rows left early (red, blue or matched) never point at "e"
                            ' and are unaffected.
                            If Bxsh.Cells(gd1, tm_b).Value.ToString = "e" Then
                                Axsh.Cells(gd, cs_xmbs + 1).Value = 0
                                Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                            End If
                        Case Else
                            ' Same procedure as the branch above, reading the female sheet; a
                            ' change to one branch must be repeated in the other.
                            While Gxsh.Cells(gd1, tm_b).Value.ToString() <> "e"  '判断等级
                                If Gxsh.Cells(3, tm_b).Value.ToString() = "0" Then
                                    If IsDBNull(Axsh.Cells(gd, cs_xmbs).Value) Then Exit While
                                    Axsh.Cells(gd, cs_xmbs).Font.Color = RGB(220, 0, 0)
                                    Exit While
                                End If
                                fbhs_dy = Axsh.Cells(gd, cs_xmbs).Value
                                If fbhs_dy = Nothing Then Axsh.Cells(gd, cs_xmbs).Interior.Color = RGB(170, 227, 247) : Exit While
                                If xmmc = "肺活量" Or xmmc = "立定跳远" Or xmmc = "坐位体前屈" Or xmmc = "引体向上" Or xmmc = "一分钟仰卧起坐" Then
                                    If Axsh.Cells(gd, cs_xmbs).Value >= Gxsh.Cells(gd1, tm_b).Value Then  ' 优秀
                                        Axsh.Cells(gd, cs_xmbs + 1).Value = Gxsh.Cells(gd1, 2).Value
                                        If Gxsh.Cells(gd1, 2).Value >= 90 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "优秀"
                                            Exit While  '跳出while循环
                                        ElseIf Gxsh.Cells(gd1, 2).Value >= 80 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "良好"
                                            Exit While  '跳出while循环
                                        ElseIf Gxsh.Cells(gd1, 2).Value >= 60 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "及格"
                                            Exit While  '跳出while循环
                                        Else
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                                            Exit While  '跳出while循环
                                        End If
                                    End If
                                ElseIf xmmc = "50米跑" Then  ' 成绩越小分数越高
                                    If Axsh.Cells(gd, cs_xmbs).Value <= Gxsh.Cells(gd1, tm_b).Value Then   ' 优秀
                                        Axsh.Cells(gd, cs_xmbs + 1).Value = Gxsh.Cells(gd1, 2).Value
                                        If Gxsh.Cells(gd1, 2).Value >= 90 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "优秀"
                                            Exit While  '跳出while循环
                                        ElseIf Gxsh.Cells(gd1, 2).Value >= 80 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "良好"
                                            Exit While  '跳出while循环
                                        ElseIf Gxsh.Cells(gd1, 2).Value >= 60 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "及格"
                                            Exit While  '跳出while循环
                                        Else
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                                            Exit While  '跳出while循环
                                        End If

                                    End If
                                ElseIf xmmc = "1000米跑" Or xmmc = "800米跑" Or xmmc = "50米×8往返跑" Then
                                    If fbhs_dy = Nothing Then Exit While ' 如果学生成绩为空，则不判定等级，跳出
                                    Dim h_m, h_m1 As String
                                    Dim M_cj, M_bz As Integer
                                    fbhs_dy = Replace(fbhs_dy, "'", "")
                                    h_m1 = Gxsh.Cells(gd1, tm_b).Value '初始化标准表中的成绩格式
                                    h_m1 = Replace(h_m1, "'", "")
                                    h_m = Mid(h_m1, 1, Len(h_m1) - 1)  '  Len()函数计算文本文字的长度 舍弃一位数
                                    M_cj = Int(fbhs_dy) '取fbhs_dy 的整数部分
                                    M_bz = Int(h_m)
                                    If M_cj <= M_bz Then  ' 优秀
                                        Axsh.Cells(gd, cs_xmbs + 1).Value = Gxsh.Cells(gd1, 2).Value
                                        If Gxsh.Cells(gd1, 2).Value >= 90 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "优秀"
                                            Exit While  '跳出while循环
                                        ElseIf Gxsh.Cells(gd1, 2).Value >= 80 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "良好"
                                            Exit While  '跳出while循环
                                        ElseIf Gxsh.Cells(gd1, 2).Value >= 60 Then
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "及格"
                                            Exit While  '跳出while循环
                                        Else
                                            Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                                            Exit While  '跳出while循环
                                        End If

                                    End If
                                End If
                                gd1 = gd1 + 1
                            End While
                            If Gxsh.Cells(gd1, tm_b).Value.ToString = "e" Then
                                Axsh.Cells(gd, cs_xmbs + 1).Value = 0
                                Axsh.Cells(gd, cs_xmbs + 2).Value = "不及格"
                            End If
                    End Select
                    ' Next student; after all students, the outer loop moves to the next header
                    ' column.
                    gd = gd + 1
                End While
            End If
            cs_xmbs = cs_xmbs + 1
        End While
    End Sub

    ''' <summary>
    ''' Weighted total per student: 肺活量 and 体重指数 weigh 0.15, the runs 0.2, and the other events 0.1.
    ''' The sum is divided by the weights of the events actually scored, so missing events do not
    ''' lower the total; with none scored the total is 0. Example: 80 in 肺活量 and 90 in 50米跑
    ''' gives (12 + 18) / 0.35 = 85.7.
    ''' </summary>
    Sub Fx_fx(ByVal zs As Integer)  '分析统计 20200115 zs =0 测试用 zs=1 现场使用
        Dim xx_nj As Integer
        Dim gd_A_nj As Integer, cs_xmbs As Integer
        Dim fbhs_zs, fbhs_xj, zl As Single
        Dim gds, gdm, gd_dj As Integer
        Dim bfb_text As String
        gd_A_nj = 2
        cs_xmbs = 3
        fbhs_zs = 0
        fbhs_xj = 0
        zl = 0
        gds = zs
        ' Nothing is added when Pf_pf stopped on a grade mismatch.
        If m_bol = False Then Exit Sub
        ' Finds the first empty header. "成绩(权重)" is appended only when the last header is not
        ' already that text, so a rerun reuses the same column.
        While Axsh.Cells(1, cs_xmbs).value <> ""
            cs_xmbs = cs_xmbs + 1
        End While
        If Axsh.Cells(1, cs_xmbs - 1).value <> "成绩(权重)" Then
            Axsh.Cells(1, cs_xmbs).value = "成绩(权重)"
        End If
        cs_xmbs = 3
        ' For each student, the headers are swept left to right, summing the score in the column
        ' to the right of each event, the column Pf_pf filled. When the sweep reaches "成绩(权重)" it
        ' writes the result there and stops. Because that column is last, every event to its left
        ' is counted.
        While Axsh.Cells(gd_A_nj, 1).value <> ""
            If gds = 0 And gd_A_nj = 7 Then Exit While
            While Axsh.Cells(1, cs_xmbs).Value <> ""
                If Axsh.Cells(1, cs_xmbs).Value = "成绩(权重)" Then
                    If fbhs_zs > 0 Then zl = fbhs_xj / fbhs_zs  ' 计算加权数值


                    If zl = 0 Then
                        Axsh.Cells(gd_A_nj, cs_xmbs).Value = "0"
                    Else
                        ' The Format mask ".#" keeps one decimal, as in 85.7.
                        Axsh.Cells(gd_A_nj, cs_xmbs).Value = Format(zl, ".#")
                    End If
                    Exit While
                End If
                If Axsh.Cells(1, cs_xmbs).Value = "肺活量" Or Axsh.Cells(1, cs_xmbs).Value = "体重指数" Then
                    ' A student with no score for this event adds neither points nor weight, so
                    ' the event drops out of that student's divisor.
                    If Axsh.Cells(gd_A_nj, cs_xmbs + 1).Text = "" Then
                        cs_xmbs = cs_xmbs + 1
                        Continue While
                    Else
                        fbhs_xj = fbhs_xj + Axsh.Cells(gd_A_nj, cs_xmbs + 1).Value * 0.15
                        fbhs_zs = fbhs_zs + 0.15
                    End If
                ElseIf Axsh.Cells(1, cs_xmbs).Value = "50米跑" Or
                          Axsh.Cells(1, cs_xmbs).Value = "1000米跑" Or Axsh.Cells(1, cs_xmbs).Value = "800米跑" Or
                          Axsh.Cells(1, cs_xmbs).Value = "50米×8往返跑" Then

                    If Axsh.Cells(gd_A_nj, cs_xmbs + 1).Text = "" Then   ' 条件判断:如果单元格为空则保留列标到下个单元格
                        cs_xmbs = cs_xmbs + 1
                        Continue While
                    Else
                        fbhs_xj = fbhs_xj + Axsh.Cells(gd_A_nj, cs_xmbs + 1).Value * 0.2
                        fbhs_zs = fbhs_zs + 0.2
                    End If
                ElseIf Axsh.Cells(1, cs_xmbs).Value = "坐位体前屈" Or Axsh.Cells(1, cs_xmbs).Value = "立定跳远" Or
                            Axsh.Cells(1, cs_xmbs).Value = "引体向上" Or Axsh.Cells(1, cs_xmbs).Value = "一分钟仰卧起坐" Then
                    If Axsh.Cells(gd_A_nj, cs_xmbs + 1).Text = "" Then  ' 条件判断:如果单元格为空则保留列标到下个单元格
                        cs_xmbs = cs_xmbs + 1
                        Continue While
                    Else
                        fbhs_xj = fbhs_xj + Axsh.Cells(gd_A_nj, cs_xmbs + 1).Value * 0.1
                        fbhs_zs = fbhs_zs + 0.1
                    End If
                End If   ' 条件判断结束
                cs_xmbs = cs_xmbs + 1
            End While
            ' Accumulators are reset so each student's total starts from zero.
            gd_A_nj = gd_A_nj + 1
            cs_xmbs = 3
            fbhs_zs = 0
            fbhs_xj = 0
            zl = 0
        End While
        ' gdm is the first row after the students, or 7 in mode 0. The summary starts at gdm+1,
        ' leaving one blank row, and statistics use rows 2 to gdm-1.
        gdm = gd_A_nj
        gd_A_nj = gd_A_nj + 1
        ' Grade-percentage rows start at the same row as the averages but use columns 4 to 8, so
        ' the two summaries sit side by side.
        gd_dj = gd_A_nj  ' gd_dj = 等级统计所在行
        fbhs_zs = 0
        fbhs_xj = 0
        cs_xmbs = 3
        Dim fbhs_ahb, fbhs_bhb, fbhs_hhb, fbhs_bghb As Integer
        fbhs_ahb = 0
        fbhs_bhb = 0
        fbhs_hhb = 0
        fbhs_bghb = 0
        ' Second sweep over all headers. Each header containing "等级" gets one percentage row: its
        ' label in column 4 and the 优秀, 良好, 及格 and 不及格 shares in columns 5 to 8.
        While Axsh.Cells(1, cs_xmbs).Value <> ""
            ' Columns whose header contains "得分" get an average over non-empty cells in rows 2 to
            ' gdm-1, or 0 when all are empty. It is written in columns 1 and 2 of the next summary
            ' row.
            If InStr(1, (Axsh.Cells(1, cs_xmbs).Text), "得分") > 0 Then  '计算平均分
                Axsh.Cells(gd_A_nj, 1).Value = Axsh.Cells(1, cs_xmbs).Value & "平均分"
                For xx_nj = 2 To gdm - 1
                    If Axsh.Cells(xx_nj, cs_xmbs).Text = "" Then Continue For
                    fbhs_zs = fbhs_zs + 1
                    fbhs_xj = fbhs_xj + Axsh.Cells(xx_nj, cs_xmbs).value
                Next
                If fbhs_zs > 0 Then fbhs_xj = fbhs_xj / fbhs_zs
                Axsh.Cells(gd_A_nj, 2).Value = fbhs_xj
                gd_A_nj = gd_A_nj + 1
            ElseIf InStr(1, (Axsh.Cells(1, cs_xmbs).Text), "等级") > 0 Then
                Axsh.Cells(gd_dj, 4).Value = Axsh.Cells(1, cs_xmbs).Value & "百分比"
                For xx_nj = 2 To gdm - 1
                    If Axsh.Cells(xx_nj, cs_xmbs).Text = "" Then Continue For
                    Dim fbhs_dj As String
                    fbhs_dj = Axsh.Cells(xx_nj, cs_xmbs).Text

                    ' Only these four exact texts are counted; empty cells were skipped above.
                    Select Case fbhs_dj
                        Case "优秀"
                            fbhs_ahb = fbhs_ahb + 1
                        Case "良好"
                            fbhs_bhb = fbhs_bhb + 1
                        Case "及格"
                            fbhs_hhb = fbhs_hhb + 1
                        Case "不及格"
                            fbhs_bghb = fbhs_bghb + 1
                    End Select
                    ' The percentages are recomputed after each counted student, so the last pass
                    ' leaves the totals for the whole column. Other texts (体重指数's 正常, say) aren't
                    ' counted: a column with none of the four grades shows 0%.
                    fbhs_zs = fbhs_ahb + fbhs_bhb + fbhs_hhb + fbhs_bghb
                    ' Example: 3 优秀 and 1 不及格 give a count of 4, so 优秀 is 75%, 不及格 25%, and the
                    ' other two 0%.
                    If fbhs_zs > 0 Then fbhs_xj = (fbhs_ahb / fbhs_zs) * 100
                    bfb_text = "优秀："
                    If fbhs_xj = 0 Then
                        bfb_text = bfb_text + "0%"
                    Else
                        bfb_text = bfb_text + Format(fbhs_xj, ".#") + "%"
                    End If
                    Axsh.Cells(gd_dj, 5).Value = bfb_text

                    If fbhs_zs > 0 Then fbhs_xj = (fbhs_bhb / fbhs_zs) * 100
                    bfb_text = "良好："
                    If fbhs_xj = 0 Then
                        bfb_text = bfb_text + "0%"
                    Else
                        bfb_text = bfb_text + Format(fbhs_xj, ".#") + "%"
                    End If
                    Axsh.Cells(gd_dj, 6).Value = bfb_text
                    If fbhs_zs > 0 Then fbhs_xj = (fbhs_hhb / fbhs_zs) * 100
                    bfb_text = "及格："
                    If fbhs_xj = 0 Then
                        bfb_text = bfb_text + "0%"
                    Else
                        bfb_text = bfb_text + Format(fbhs_xj, ".#") + "%"
                    End If
                    Axsh.Cells(gd_dj, 7).Value = bfb_text
                    If fbhs_zs > 0 Then fbhs_xj = (fbhs_bghb / fbhs_zs) * 100
                    bfb_text = "不及格："
                    If fbhs_xj = 0 Then
                        bfb_text = bfb_text + "0%"
                    Else
                        bfb_text = bfb_text + Format(fbhs_xj, ".#") + "%"
                    End If
                    Axsh.Cells(gd_dj, 8).Value = bfb_text
                Next
                ' Counters are cleared so each grade column is tallied on its own.
                fbhs_ahb = 0
                fbhs_bhb = 0
                fbhs_hhb = 0
                fbhs_bghb = 0
                gd_dj = gd_dj + 1
            End If '等级统计结束
            cs_xmbs = cs_xmbs + 1
            ' fbhs_zs and fbhs_xj are shared by the average and percentage code, so they are
            ' cleared after every column.
            fbhs_zs = 0
            fbhs_xj = 0
        End While
    End Sub
    Sub njs_x(ByVal zs As Integer) '年级数据更新

    End Sub
    Sub bjs_x(ByVal zs As Integer) '年级数据更新

    End Sub
    Private Sub Button1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseMove

    End Sub

    Private Sub Button1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave

    End Sub

    ''' <summary>
    ''' Copies the blank template 体育测试记录模板2020.xls from the application folder to the path chosen in
    ''' the save dialog; nothing is copied if the dialog is cancelled.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click '下载模板
        SaveFileDialog1.Title = "选择下载模板到指定文件夹并命名"
        SaveFileDialog1.Filter = "Excel|*.xls"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileCopy(My.Application.Info.DirectoryPath & "\体育测试记录模板2020.xls", SaveFileDialog1.FileName)
        End If

    End Sub
End Class
