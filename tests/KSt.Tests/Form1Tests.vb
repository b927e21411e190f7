Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

''' <summary>The program's jobs through Form1, run unregistered (trial: rows 2 to 6).</summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets a fresh, shown
    ''' Form1 from User.Start, and Dispose closes it afterwards.
    ''' </summary>
    Private ReadOnly form As KSt.Form1 = User.Start()

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ''' <summary>
    ''' The User is created before the click so its timer already runs while PerformClick blocks
    ''' inside modal dialogs, answering them in the order they open. Messages stays readable after
    ''' Dispose, which only stops the timer.
    ''' </summary>
    Private Function Click(ByVal button As String, ByVal ParamArray replies() As Action(Of Form)) As List(Of String)
        Using answers As New User(replies)
            CType(form.Controls(button), Button).PerformClick()
            Return answers.Messages
        End Using
    End Function

    ''' <summary>
    ''' Button1 opens a file dialog, and Choose types the path into it and clicks Open.
    ''' </summary>
    Private Sub Import(ByVal file As String)
        Click("Button1", User.Choose(file))
    End Sub

    ''' <summary>Picks the grade and clicks 成绩评分评级; the licence dialog is cancelled.</summary>
    Private Function Score(ByVal grade As String) As List(Of String)
        ' First throws if no radio button in GroupBox1 carries exactly this grade text.
        form.Controls("GroupBox1").Controls.OfType(Of RadioButton)().First(Function(r) r.Text = grade).Checked = True
        ' Any dialog that opens after these two replies are used up is simply closed by User.
        Return Click("Button4", User.Click("Cancel_Button"), User.Click("OK"))
    End Function

    ''' <summary>
    ''' The row is 1-based and the column is found by its header text in row 1. A missing cell reads
    ''' as "".
    ''' </summary>
    Private Shared Function Text(ByVal sheet As ISheet, ByVal row As Integer, ByVal header As String) As String
        Dim cell As ICell = sheet.GetRow(row - 1).GetCell(User.Column(sheet, header))
        Return If(cell Is Nothing, "", New DataFormatter().FormatCellValue(cell))
    End Function

    <Fact>
    Sub Start_EnablesImportTemplateAndExit_ExitCloses()
        Assert.Equal("32_ZX_TY", form.Text)
        Assert.NotNull(form.BackgroundImage)
        Assert.NotNull(form.Icon)
        ' Only Button1, Button2 and Button6 start enabled, while scoring (Button4) and printing
        ' (Button5) wait for an import.
        Assert.Equal({True, True, True, False, False}, {"Button1", "Button2", "Button6", "Button4", "Button5"}.Select(Function(b) form.Controls(b).Enabled))
        Click("Button6")
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Sub Import_TakesTheFile_EnablesScoring()
        Dim file As String = User.Results({"110101200801010011", "肺活量", 3000})
        Import(file)
        ' The form keeps the chosen path in JFile_name, and the scoring tests below read the
        ' results back from that same file.
        Assert.Equal(file, form.JFile_name)
        Assert.False(form.Controls("Button1").Enabled)
        Assert.True(form.Controls("Button4").Enabled)
    End Sub

    <Fact>
    Sub Licence_WrongKey_Refused()
        Dim result As Integer
        ' Dialog1 has no msgbox_text field, so only the failure message box is recorded in
        ' Messages.
        Using answers As New User(User.Type("0123456789abcdef0123456789abcdef"), User.Click("OK"))
            result = form.Reg_ed()
            Assert.Equal({"注册失败！"}, answers.Messages)
        End Using
        ' A refused key makes Reg_ed return 0.
        Assert.Equal(0, result)
    End Sub

    <Fact>
    Sub TemplateDownload_CopiesTheShippedTemplate()
        Dim target As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xls")
        Click("Button2", User.Choose(target))
        ' The copy must match the template beside KSt.exe byte for byte.
        Assert.Equal(File.ReadAllBytes(Path.Combine(Path.GetDirectoryName(GetType(KSt.Form1).Assembly.Location), "体育测试记录模板2020.xls")), File.ReadAllBytes(target))
    End Sub

    <Fact>
    Sub Score_NoGrade_SaysSoAndLeavesTheFile()
        Dim file As String = User.Results({"110101200801010011", "肺活量", 3000})
        Dim before() As Byte = IO.File.ReadAllBytes(file)
        Import(file)
        ' With no grade chosen, the only output is this message, and the file bytes stay as they
        ' were before the click.
        Assert.Equal({"请选择年级！"}, Click("Button4"))
        Assert.Equal(before, IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Sub Score_AgainstTheShippedStandard_TrialRowsOnly()
        ' Seven students fill rows 2 to 8, one more than the trial covers, so row 7 checks that
        ' scoring stops at row 6.
        Dim file As String = User.Results(
            {"110101200801010011", "肺活量", 3000, "50米跑", 9.0, "1000米跑", "4'10", "一分钟仰卧起坐", 30},
            {"110101200801010022", "肺活量", 1000, "800米跑", "3'30"},
            {"11010120080101002X", "肺活量", 2300, "一分钟仰卧起坐", 30},
            {"110101200801010033", "肺活量", 2000, "50米跑", 11.0},
            {"110101200801010044", "肺活量", 1700},
            {"110101200801010055", "肺活量", 3300},
            {"110101200801010066", "肺活量", 3300})
        Import(file)
        ' The cancelled licence dialog yields this single message, yet the trial rows are still
        ' scored.
        Assert.Equal({"注册失败！"}, Score("初一"))
        Dim sheet As ISheet = User.Open(file).GetSheetAt(0)
        ' " " means both the 得分 and the 等级 cells are empty. Times such as "4'10" are given as
        ' text.
        Dim scored = Function(row As Integer, ev As String) Text(sheet, row, ev & "得分") & " " & Text(sheet, row, ev & "等级")
        Assert.Equal({"90 优秀", "80 良好", "80 良好", " "}, {"肺活量", "50米跑", "1000米跑", "一分钟仰卧起坐"}.Select(Function(ev) scored(2, ev)))
        Assert.Equal({"0 不及格", "100 优秀", " "}, {"肺活量", "800米跑", "50米跑"}.Select(Function(ev) scored(3, ev)))
        Assert.Equal({"80 良好", "60 及格"}, {"肺活量", "一分钟仰卧起坐"}.Select(Function(ev) scored(4, ev)))
        Assert.Equal({"60 及格", "40 不及格"}, {"肺活量", "50米跑"}.Select(Function(ev) scored(5, ev)))
        Assert.Equal("60 及格", scored(6, "肺活量"))
        Assert.Equal(" ", scored(7, "肺活量"))
        ' A boy's 一分钟仰卧起坐 is not tested in 初一: red font. A girl's empty 50米跑: light-blue fill.
        Dim palette As HSSFPalette = CType(sheet.Workbook, HSSFWorkbook).GetCustomPalette()
        Dim red As ICell = sheet.GetRow(1).GetCell(User.Column(sheet, "一分钟仰卧起坐"))
        ' An HSSF font colour is an index into the palette, so the RGB is read back through the
        ' palette to check it.
        Assert.Equal({255, 0, 0}, palette.GetColor(red.CellStyle.GetFont(sheet.Workbook).Color).RGB.Select(Function(b) CInt(b)))
        Dim empty As ICell = sheet.GetRow(2).GetCell(User.Column(sheet, "50米跑"))
        Assert.Equal(FillPattern.SolidForeground, empty.CellStyle.FillPattern)
        Dim fill() As Byte = palette.GetColor(empty.CellStyle.FillForegroundColor).RGB
        ' Restyle picks the nearest palette colour, so only a blue-dominant fill is required. The
        ' failure message shows the three bytes.
        Assert.True(fill(2) > 200 And fill(0) < fill(2), String.Join(",", fill))
    End Sub

    <Fact>
    Sub Analysis_WeightedTotalsAveragesAndPercentages()
        Dim file As String = User.Results(
            {"110101200801010011", "体重指数得分", 100, "体重指数等级", "正常", "肺活量", 3300, "50米跑", 8.0},
            {"110101200801010031", "肺活量", 2700},
            {"110101200801010022", "肺活量", 1800},
            {"110101200801010042", "肺活量", 1000},
            {"110101200801010051", "肺活量", 3000})
        Import(file)
        ' With CheckBox1 checked, scoring also writes the weighted column and the summary rows
        ' asserted below.
        CType(form.Controls("CheckBox1"), CheckBox).Checked = True
        Score("初一")
        Dim sheet As ISheet = User.Open(file).GetSheetAt(0)
        Assert.Equal({"100", "80", "60", "0", "90"}, Enumerable.Range(2, 5).Select(Function(r) Text(sheet, r, "成绩(权重)")))
        ' The summary is read from one row across 1-based columns first to last, as the sheet
        ' displays them.
        Dim summary = Function(row As Integer, first As Integer, last As Integer) Enumerable.Range(first, last - first + 1).Select(Function(c) New DataFormatter().FormatCellValue(sheet.GetRow(row - 1).GetCell(c - 1)))
        ' The average is over five students, and 66 is their total of 330 divided by 5.
        Assert.Equal({"肺活量得分平均分", "66"}, summary(9, 1, 2))
        ' Row 2's 等级 "正常" is none of the four levels, so every percentage is 0.
        Assert.Equal({"体重指数等级百分比", "优秀：0%", "良好：0%", "及格：0%", "不及格：0%"}, summary(8, 4, 8))
        ' Each level's share is taken over the five students: 40% is 2 of 5.
        Assert.Equal({"肺活量等级百分比", "优秀：40%", "良好：20%", "及格：20%", "不及格：20%"}, summary(9, 4, 8))
        ' Only row 2 has a 50米跑 value, so its 优秀 counts as 1 of 1, which is 100%.
        Assert.Equal({"50米跑等级百分比", "优秀：100%", "良好：0%", "及格：0%", "不及格：0%"}, summary(10, 4, 8))
    End Sub

    <Fact>
    Sub GradeMissingFromTheStandard_PfSaysSo_FxAddsNothing()
        Dim file As String = User.Results({"110101200801010011", "肺活量", 3000})
        ' Pf_pf and Fx_fx are called directly here, with the workbooks and grade set on the form
        ' by hand instead of through its buttons.
        Dim excel As New Microsoft.Office.Interop.Excel.Application
        form.Axbo = excel.Workbooks.Open(file)
        form.Axsh = form.Axbo.Worksheets(1)
        form.Bxbo = excel.Workbooks.Open(Path.Combine(Path.GetDirectoryName(GetType(KSt.Form1).Assembly.Location), "体质健康标准.xlsx"))
        ' The standard has no rows for this grade.
        form.m_nj = "大二"
        Using answers As New User(User.Click("OK"))
            form.Pf_pf(1)
            form.Fx_fx(1)
            ' Pf_pf reports the mismatch once, and Fx_fx adds no message of its own.
            Assert.Equal({"测试项目与年级不匹配！请检查年级是否选择正确！"}, answers.Messages)
        End Using
        ' The workbook is saved and closed before NPOI reopens the file.
        form.Axbo.Save()
        excel.Workbooks.Close()
        Dim sheet As ISheet = User.Open(file).GetSheetAt(0)
        ' The header row still has 32 cells, so no analysis columns were added.
        Assert.Equal(32, CInt(sheet.GetRow(0).LastCellNum))
        Assert.Equal("", Text(sheet, 2, "肺活量得分"))
    End Sub

    <Fact>
    Sub Print_ConfirmedPrintsTheResultsSheet()
        Dim file As String = User.Results({"110101200801010011", "肺活量", 3000})
        Import(file)
        Score("初一")
        Dim printed As New StringWriter
        Dim console_out As TextWriter = Console.Out
        ' PrintOut writes the sheet to standard output, which is captured here. Finally restores
        ' the console even if the click throws.
        Console.SetOut(printed)
        Try
            Click("Button5", User.Click("OK_Button"))
        Finally
            Console.SetOut(console_out)
        End Try
        ' StartsWith ignores any trailing carriage return left by splitting on vbLf.
        Dim lines() As String = printed.ToString().Split({vbLf}, StringSplitOptions.None)
        Assert.StartsWith("学籍号" & vbTab & "姓名" & vbTab & "体重指数", lines(0))
        ' The empty fields are the cells with no value between 学籍号 and 肺活量, followed by the score
        ' 90 and the level 优秀 that scoring wrote.
        Assert.StartsWith("110101200801010011" & vbTab & vbTab & vbTab & vbTab & vbTab & "3000" & vbTab & "90" & vbTab & "优秀", lines(1))
    End Sub
End Class
