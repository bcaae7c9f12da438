Imports System.IO
Imports System.Reflection
Imports System.Text

' Every export writes to the same <exe folder>\<ProductName>.txt, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' MainForm の各機能を、利用者と同じくボタンから実行して確かめます。
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Shift_JIS is used both to write the input files and to read the outputs, because the layout
    ''' positions count Shift_JIS bytes, where "あ" takes two bytes and "A" takes one.
    ''' </summary>
    Private Shared ReadOnly mencSjis As Encoding = Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own work folder under the
    ''' temp path, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly mstrWork As String = Path.Combine(Path.GetTempPath(), "fwe_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly mfrmMain As New MainForm

    Public Sub New()
        Directory.CreateDirectory(mstrWork)
        ' Exports land in the exe folder and not in the work folder, so leftovers from an earlier
        ' test are removed here, including split files such as FixedWidthExport_0.txt; otherwise
        ' the OutputExists checks could see them.
        For Each strOld As String In Directory.GetFiles(Application.StartupPath, "FixedWidthExport*.txt")
            File.Delete(strOld)
        Next
        ' Showing the form creates its handle and puts it in Application.OpenForms, which the
        ' BeginInvoke calls and the form-count check in the start test rely on.
        mfrmMain.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mfrmMain.Dispose()
        Directory.Delete(mstrWork, True)
    End Sub

    ''' <summary>
    ''' Searches nested containers too; a missing name fails on the (0) index, and a control of
    ''' another type fails the cast.
    ''' </summary>
    Private Function Find(Of T As Control)(ByVal strName As String) As T
        Return CType(mfrmMain.Controls.Find(strName, True)(0), T)
    End Function

    Private Function Grid() As DataGridView
        Return Find(Of DataGridView)("dgvList")
    End Function

    ''' <summary>Shift_JIS の入力ファイルを作り、その場所をファイル欄に入れます。</summary>
    Private Sub SetInput(ByVal ParamArray istrLines() As String)
        Dim strFile As String = Path.Combine(mstrWork, "input.txt")
        File.WriteAllLines(strFile, istrLines, mencSjis)
        Find(Of TextBox)("txtLoadFile").Text = strFile
    End Sub

    ''' <summary>ボタンを押し、出てくるダイアログに答えて、表示された文言を返します。</summary>
    Private Function ClickWithAnswers(ByVal strButton As String, ByVal ParamArray istrFiles() As String) As List(Of String)
        ' The answerer must be running before the click, because PerformClick does not return
        ' until every dialog the button opens is closed; the files are handed to the file dialogs
        ' in the order they appear.
        Using dlgAnswer As New DialogAnswerer(istrFiles)
            Find(Of Button)(strButton).PerformClick()
            Return dlgAnswer.Messages
        End Using
    End Function

    Private Shared Function Output(ByVal strName As String) As String()
        Return File.ReadAllLines(Path.Combine(Application.StartupPath, strName & ".txt"), mencSjis)
    End Function

    Private Shared Function OutputExists(ByVal strName As String) As Boolean
        Return File.Exists(Path.Combine(Application.StartupPath, strName & ".txt"))
    End Function

    <Fact>
    Public Sub Start_OpensMainFormWithCancelAndProgressHidden()
        ' Main blocks in its own message loop until the form it opens closes, so the timer below
        ' reads that form's state and then closes it to let Main return.
        Dim typApp As Type = GetType(MainForm).Assembly.GetType("FixedWidthExport.My.MyApplication")
        Dim frmOpened As Form = Nothing
        Dim bolCancelVisible, bolProgressVisible, bolTabChecked As Boolean
        Using tmrCheck As New Timer With {.Interval = 50}
            AddHandler tmrCheck.Tick,
                Sub()
                    ' The test's own MainForm is the first open form, the one the start opens the second.
                    If Application.OpenForms.Count = 2 Then
                        tmrCheck.Stop()
                        frmOpened = Application.OpenForms(1)
                        bolCancelVisible = frmOpened.Controls.Find("btnCancel", True)(0).Visible
                        bolProgressVisible = CType(frmOpened.Controls.Find("stsMain", True)(0), StatusStrip).Items("tsProg").Visible
                        bolTabChecked = CType(frmOpened.Controls.Find("chkCSV", True)(0), CheckBox).Checked
                        frmOpened.Close()
                    End If
                End Sub
            tmrCheck.Start()
            ' The compiler's Sub Main of My.MyApplication, as the program starts.
            typApp.GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(Nothing, {New String() {}})
        End Using

        Assert.IsType(Of MainForm)(frmOpened)
        Assert.Equal("TextSelOut", frmOpened.Text)
        Assert.False(bolCancelVisible)
        Assert.False(bolProgressVisible)
        Assert.False(bolTabChecked)
    End Sub

    <Theory>
    <InlineData(False, "BBBBあいAAAA")>
    <InlineData(True, "BBBB" & vbTab & "あい" & vbTab & "AAAA")>
    Public Sub Export_WritesLayoutSlicesOfEachLine(ByVal bolTab As Boolean, ByVal strExpected As String)
        ' Layout rows are (start byte, 1-based; length, 0 = to end of line). Tracing "AAAAあいBBBB":
        ' AAAA is bytes 1-4, あい is 5-8 and BBBB is 9-12, so 9/0 gives BBBB, 5/4 gives あい and 1/4
        ' gives AAAA. The empty second line gives three empty fields: "" without tabs, or two tabs
        ' with them.
        SetInput("AAAAあいBBBB", "")
        Grid.Rows.Add("9", "0")
        Grid.Rows.Add("5", "4")
        Grid.Rows.Add("1", "4")
        Find(Of CheckBox)("chkCSV").Checked = bolTab

        ' The first message is the confirmation; the answerer presses its first button (はい) before
        ' the export runs.
        Assert.Equal({"開始します。" & vbCrLf & "よろしいですか？", "完了しました"}, ClickWithAnswers("btnStart"))
        Assert.Equal({strExpected, If(bolTab, vbTab & vbTab, "")}, Output("FixedWidthExport"))
    End Sub

    ''' <summary>"L0", "L1", … の行を作ります。</summary>
    Private Shared Function Numbered(ByVal intCount As Integer) As String()
        Return Enumerable.Range(0, intCount).Select(Function(i) "L" & i).ToArray()
    End Function

    <Fact>
    Public Sub Export_SplitsEveryNLinesWithoutEmptyTrailingFile()
        ' An empty input with a split of 1000 must not create an empty _0 file.
        SetInput()
        Grid.Rows.Add("1", "0")
        Find(Of NumericUpDown)("nudRowSplit").Value = 1000
        Assert.Equal("完了しました", ClickWithAnswers("btnStart").Last)
        Assert.False(OutputExists("FixedWidthExport_0"))

        ' 2500 lines split by 1000 give files of 1000, 1000 and 500 lines, with no _3 file and no
        ' unsplit file.
        SetInput(Numbered(2500))
        Assert.Equal("完了しました", ClickWithAnswers("btnStart").Last)
        Assert.Equal(Numbered(1000), Output("FixedWidthExport_0"))
        Assert.Equal(Numbered(2000).Skip(1000), Output("FixedWidthExport_1"))
        Assert.Equal(Numbered(2500).Skip(2000), Output("FixedWidthExport_2"))
        Assert.False(OutputExists("FixedWidthExport_3"))
        Assert.False(OutputExists("FixedWidthExport"))
    End Sub

    <Fact>
    Public Sub Export_StopsOnMissingFileEmptyLayoutOrWriteFailure()
        ' Each of the three cases breaks only one condition: here the file is missing but the
        ' layout has a row.
        Find(Of TextBox)("txtLoadFile").Text = Path.Combine(mstrWork, "none.txt")
        Grid.Rows.Add("1", "0")
        Assert.Equal("ファイルがありません", ClickWithAnswers("btnStart").Last)
        Assert.False(OutputExists("FixedWidthExport"))

        SetInput("AAAA")
        Grid.Rows.Clear()
        Assert.Equal("出力設定を行ってください", ClickWithAnswers("btnStart").Last)
        Assert.False(OutputExists("FixedWidthExport"))

        ' A folder in the output file's place makes the write fail: an error, not 完了しました.
        Grid.Rows.Add("1", "0")
        ' The constructor deletes only files, so the Finally block must remove this folder or it
        ' would keep blocking the exports of later tests.
        Dim strBlocked As String = Path.Combine(Application.StartupPath, "FixedWidthExport.txt")
        Directory.CreateDirectory(strBlocked)
        Try
            Dim lstMessages As List(Of String) = ClickWithAnswers("btnStart")
            ' The two messages are the confirmation and the error; btnStart must be enabled again
            ' after the failure.
            Assert.Equal(2, lstMessages.Count)
            Assert.NotEqual("完了しました", lstMessages.Last)
            Assert.True(Find(Of Button)("btnStart").Enabled)
        Finally
            Directory.Delete(strBlocked)
        End Try
    End Sub

    <Fact>
    Public Sub Export_WritesOnlyLinesMeetingCondition()
        ' The condition column is byte 3: after "あ" (two bytes) in the third line.
        SetInput("01X-a", "01Y-b", "あX-c", "X1X-d", "02X-e")
        Grid.Rows.Add("1", "0")
        ' Lines are kept when "X-" starts at byte 3. "01X-a" and "あX-c" match at byte 3, "X1X-d"
        ' has "X-" in bytes 3-4, and "01Y-b" is dropped.
        Find(Of CheckBox)("chkJoken").Checked = True
        Find(Of NumericUpDown)("npdJoken").Value = 3
        Find(Of TextBox)("txtJoken").Text = "X-"

        Assert.Equal("完了しました", ClickWithAnswers("btnStart").Last)
        Assert.Equal({"01X-a", "あX-c", "X1X-d", "02X-e"}, Output("FixedWidthExport"))

        ' The split counts only the written lines. The three kept lines (01X-a, あX-c, 04X-f) give
        ' a file of 2 lines and a file of 1 line.
        Find(Of NumericUpDown)("nudRowSplit").Value = 2
        SetInput("01X-a", "01Y-b", "あX-c", "02Y-d", "03Y-e", "04X-f", "05Y-g")
        Assert.Equal("完了しました", ClickWithAnswers("btnStart").Last)
        Assert.Equal({"01X-a", "あX-c"}, Output("FixedWidthExport_0"))
        Assert.Equal({"04X-f"}, Output("FixedWidthExport_1"))
        Assert.False(OutputExists("FixedWidthExport_2"))
    End Sub

    <Fact>
    Public Sub Cancel_StopsExportAtNextThousandLines()
        SetInput(Numbered(2500))
        Grid.Rows.Add("1", "0")
        Dim btnCancel As Button = Find(Of Button)("btnCancel")
        ' The click is queued as soon as the cancel button shows, and arrives while the export runs.
        AddHandler btnCancel.VisibleChanged,
            Sub()
                ' The click is queued on mfrmMain's message loop and not performed inside the
                ' VisibleChanged handler.
                If btnCancel.Visible Then mfrmMain.BeginInvoke(New MethodInvoker(AddressOf btnCancel.PerformClick))
            End Sub

        Assert.Equal("キャンセルされました", ClickWithAnswers("btnStart").Last)
        ' Only the first 1000 of the 2500 lines are written, so the cancel took effect at the
        ' first thousand-line boundary; the cancel button is hidden again afterwards.
        Assert.Equal(Numbered(1000), Output("FixedWidthExport"))
        Assert.False(btnCancel.Visible)
    End Sub

    <Fact>
    Public Sub SliceByBytes_CountsShiftJisBytes()
        ' In "AAあいB", A is byte 1, A is byte 2, あ is bytes 3-4, い is bytes 5-6 and B is byte 7. So
        ' 3/0 gives the rest, "あいB", and 5/2 gives "い". A start past the end gives "", and a
        ' length that runs past the end is clipped: 4/10 gives "DE".
        Assert.Equal("あいB", mfrmMain.SliceByBytes("AAあいB", 3, 0))
        Assert.Equal("い", mfrmMain.SliceByBytes("AAあいB", 5, 2))
        Assert.Equal("", mfrmMain.SliceByBytes("ABCDE", 6, 1))
        Assert.Equal("DE", mfrmMain.SliceByBytes("ABCDE", 4, 10))
        Assert.Equal("", mfrmMain.SliceByBytes("", 1, 4))
    End Sub

    <Fact>
    Public Sub ToText_TurnsEmptyValuesIntoEmptyField()
        Assert.Equal("", mfrmMain.ToText(Nothing))
        Assert.Equal("", mfrmMain.ToText(DBNull.Value))
        ' Text that is only whitespace counts as empty, like Nothing and DBNull.
        Assert.Equal("", mfrmMain.ToText("  "))
        Assert.Equal("12", mfrmMain.ToText(12))
    End Sub

    <Fact>
    Public Sub SetSave_ReplacesFileWithLayoutRows()
        Dim strFile As String = Path.Combine(mstrWork, "layout.tso")
        File.WriteAllText(strFile, "old" & vbTab & "line" & vbCrLf)
        Grid.Rows.Add("1", "4")
        ' A row with no length is saved as the start followed by a tab and an empty field. The old
        ' file content is replaced, not appended to.
        Grid.Rows.Add("5", Nothing)
        Grid.Rows.Add("あ", "0")

        ' The file exists, so the dialog asks whether to overwrite it before 保存しました.
        Assert.Equal("保存しました", ClickWithAnswers("btnSetSave", strFile).Last)
        Assert.Equal({"1" & vbTab & "4", "5" & vbTab, "あ" & vbTab & "0"}, File.ReadAllLines(strFile, mencSjis))
    End Sub

    <Fact>
    Public Sub SetLoad_ReplacesGridRowsSkippingShortLines()
        Dim strFile As String = Path.Combine(mstrWork, "layout.tso")
        ' "junk" has no tab and is skipped, and the third field of the last line is ignored. The
        ' 7/7 row is replaced, leaving the two loaded rows plus the grid's trailing new row, three
        ' in all.
        File.WriteAllLines(strFile, {"1" & vbTab & "4", "junk", "9" & vbTab & "0" & vbTab & "extra"}, mencSjis)
        Grid.Rows.Add("7", "7")

        ClickWithAnswers("btnSetLoad", strFile)
        Assert.Equal(3, Grid.RowCount)
        Assert.Equal({"1", "4", "9", "0"}, {Grid.Item(0, 0).Value, Grid.Item(1, 0).Value, Grid.Item(0, 1).Value, Grid.Item(1, 1).Value})
    End Sub

    <Fact>
    Public Sub Open_PutsChosenFileInFileBox()
        ' The input file is created first so the open dialog chooses a file that exists.
        SetInput("A")
        Dim strChosen As String = Path.Combine(mstrWork, "input.txt")
        Find(Of TextBox)("txtLoadFile").Text = "before"

        ClickWithAnswers("btnOpen", strChosen)
        Assert.Equal(strChosen, Find(Of TextBox)("txtLoadFile").Text)

        Find(Of TextBox)("txtLoadFile").Text = "before"
        ' CStr makes this an array holding one Nothing, not a Nothing array, so the answerer
        ' presses Cancel and the file box keeps "before".
        ClickWithAnswers("btnOpen", CStr(Nothing))
        Assert.Equal("before", Find(Of TextBox)("txtLoadFile").Text)
    End Sub

    <Fact>
    Public Sub End_ClosesWindow()
        ' btnEnd closes the shown form, which disposes it.
        Find(Of Button)("btnEnd").PerformClick()
        Assert.True(mfrmMain.IsDisposed)
    End Sub
End Class
