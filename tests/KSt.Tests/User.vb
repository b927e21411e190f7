Imports System.Reflection
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

''' <summary>
''' Answers the program's modal dialogs as a user would: one reply a dialog, in the order they
''' open, from a timer that ticks in the dialog's own message loop. Keeps what each message box said.
''' </summary>
Friend Class User
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly replies As Queue(Of Action(Of Form))
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents Timer1 As New Timer With {.Interval = 100}

    Sub New(ByVal ParamArray replies() As Action(Of Form))
        Me.replies = New Queue(Of Action(Of Form))(replies)
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso answered.Add(f) Then
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then Messages.Add(text.GetValue(f))
                If replies.Count = 0 Then f.Close() Else replies.Dequeue()(f)
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer1.Dispose()
    End Sub

    Private Shared Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) Controls(c).Concat({c}))
    End Function

    ''' <summary>Clicks the button with this name or text ("OK" in a message box).</summary>
    Shared Function Click(ByVal button As String) As Action(Of Form)
        Return Sub(f) Controls(f).OfType(Of Button)().First(Function(b) b.Name = button Or b.Text = button).PerformClick()
    End Function

    ''' <summary>Types the text into Dialog1's box and clicks 确定.</summary>
    Shared Function Type(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls("TextBox1").Text = text
                   Click("OK_Button")(f)
               End Sub
    End Function

    ''' <summary>Writes the path as the file name in an open or save dialog and confirms it.</summary>
    Shared Function Choose(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   Controls(f).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) And c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Controls(f).OfType(Of Button)().First(Function(b) b.Text = "Open" Or b.Text = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Form1 as the program starts it. The test host has no entry assembly, so My.Application.Info
    ''' would name the VB runtime's folder: it is pointed at KSt.exe, as when KSt.exe is started.
    ''' </summary>
    Shared Function Start() As KSt.Form1
        Dim app As Object = GetType(KSt.Form1).Assembly.GetType("KSt.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, New ApplicationServices.AssemblyInfo(GetType(KSt.Form1).Assembly))
        Dim form As New KSt.Form1
        form.Show()
        Return form
    End Function

    Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(KSt.Form1).Assembly.Location)

    ''' <summary>
    ''' A results file made from the shipped template: one row a student, each given as 学籍号
    ''' followed by pairs of column header and value.
    ''' </summary>
    Shared Function Results(ByVal ParamArray students()() As Object) As String
        Dim book As IWorkbook = Open(Path.Combine(Folder, "体育测试记录模板2020.xls"))
        Dim sheet As ISheet = book.GetSheetAt(0)
        For r As Integer = 0 To students.Length - 1
            Dim row As IRow = sheet.CreateRow(r + 1)
            row.CreateCell(0).SetCellValue(CStr(students(r)(0)))
            For i As Integer = 1 To students(r).Length - 1 Step 2
                Dim cell As ICell = row.CreateCell(Column(sheet, students(r)(i)))
                If TypeOf students(r)(i + 1) Is String Then cell.SetCellValue(CStr(students(r)(i + 1))) Else cell.SetCellValue(CDbl(students(r)(i + 1)))
            Next
        Next
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xls")
        Using stream As New FileStream(file, FileMode.Create)
            book.Write(stream)
        End Using
        Return file
    End Function

    Shared Function Open(ByVal file As String) As IWorkbook
        Using stream As New FileStream(file, FileMode.Open, FileAccess.Read)
            Return New HSSFWorkbook(stream)
        End Using
    End Function

    ''' <summary>The 0-based column of a header in row 1.</summary>
    Shared Function Column(ByVal sheet As ISheet, ByVal header As String) As Integer
        Return sheet.GetRow(0).Cells.First(Function(c) c.StringCellValue = header).ColumnIndex
    End Function
End Class
