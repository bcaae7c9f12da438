Imports System.IO

Public Class MainForm

    Public Sub New()
        InitializeComponent()
        ' CancelButton's click handler is attached here, as btnCancel_Click carries no Handles
        ' clause.
        AddHandler CancelButton.Click, AddressOf btnCancel_Click
    End Sub

    ''' <summary>
    ''' 閉じるボタンの非表示
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or &H200
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Set by the cancel button, read inside the StartJoken loop and again by btnStart_Click to
    ''' choose the closing message; reset to False at the start of each run.
    ''' </summary>
    Private mbolCancel As Boolean

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        Try
            With OpenDialog
                .Filter = ""
                If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                ' The chosen path only goes into the text box; btnStart_Click trims it and checks
                ' that it exists before any processing.
                LoadFileBox.Text = .FileName
            End With
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        Try

            If MessageBox.Show("開始します。" & vbCrLf & "よろしいですか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            If My.Computer.FileSystem.FileExists(Trim(Me.LoadFileBox.Text)) = False Then
                MessageBox.Show("ファイルがありません", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.LoadFileBox.Focus()
                Exit Sub
            End If

            With LayoutGrid
                .EndEdit()
                ' A count of 1 means the grid holds only its blank new-row line, so there are no
                ' layout columns to cut.
                If .RowCount = 1 Then
                    MessageBox.Show("出力設定を行ってください", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .Focus()
                    Exit Sub
                End If
            End With

            ' An error raised inside StartJoken reaches the Catch below only after StartJoken's
            ' Finally has closed the files and re-enabled the controls.
            Call StartJoken()


            If mbolCancel = True Then
                MessageBox.Show("キャンセルされました", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("完了しました", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub StartJoken()

        ' Input controls are locked for the run because DoEvents in the loop lets the form handle
        ' clicks while lines are being processed.
        Me.LoadFileBox.Enabled = False
        Me.OpenButton.Enabled = False
        Me.StartButton.Enabled = False
        Me.EndButton.Enabled = False
        Me.LayoutGrid.Enabled = False
        Me.CancelButton.Visible = True
        Me.CountLabel.Text = String.Empty
        Me.ProgressBar.Visible = True

        Me.CsvCheck.Enabled = False
        Me.SetLoadButton.Enabled = False
        Me.SetSaveButton.Enabled = False
        Me.RowSplitBox.Enabled = False

        Me.Cursor = Cursors.WaitCursor

        Dim objWrite As System.IO.StreamWriter = Nothing
        Dim objRead As System.IO.StreamReader = Nothing
        Try
            Dim sbdLine As System.Text.StringBuilder
            ' Placeholder only; its shape is replaced by the ReDim below, which needs at least one
            ' layout row, guaranteed by the check in btnStart_Click.
            Dim lintRowSCol(,) As Integer = New Integer(1, 0) {}

            Dim lintNum As Integer
            Dim lintNum_Split As Integer
            Dim lintNum_SplitCnt As Integer

            mbolCancel = False

            With My.Computer.FileSystem
                ' The single output file is opened in append mode, so deleting it first keeps
                ' output from an earlier run out of this one.
                If .FileExists(Application.StartupPath & "\" & My.Application.Info.ProductName & ".txt") = True Then
                    .DeleteFile(Application.StartupPath & "\" & My.Application.Info.ProductName & ".txt")
                End If
            End With

            With LayoutGrid
                ' Row 0 of the array holds the 1-based start byte of each column and row 1 holds
                ' its byte width. Both are copied out once so the grid is not read for every line.
                ' The last row is the blank new-row line and is left out.
                ReDim Preserve lintRowSCol(1, .RowCount - 2)

                For lintLoop As Integer = 0 To .RowCount - 2
                    ' Grid values are converted implicitly to Integer; a value that cannot be
                    ' converted throws and ends the run.
                    lintRowSCol(0, lintLoop) = .Item(0, lintLoop).Value
                    lintRowSCol(1, lintLoop) = .Item(1, lintLoop).Value
                Next

            End With

            objRead = My.Computer.FileSystem.OpenTextFileReader(Trim(LoadFileBox.Text), System.Text.Encoding.GetEncoding("Shift-Jis"))
            Dim strLine As String

            ' A split size of 0 writes every line to one file, opened once before the loop.
            If RowSplitBox.Value = 0 Then
                objWrite = New System.IO.StreamWriter(Application.StartupPath & "\" & My.Application.Info.ProductName & ".txt", True, System.Text.Encoding.GetEncoding("Shift-Jis"))
            End If

            lintNum = 0
            lintNum_Split = 0
            lintNum_SplitCnt = 0

            While objRead.EndOfStream = False
                strLine = objRead.ReadLine

                ' With the output condition on, a line is written only when its text from the
                ' condition column (a 1-based Shift_JIS byte) on begins with the search string. A
                ' line left out is not counted and opens no split file.
                If ConditionCheck.Checked = True AndAlso SliceByBytes(strLine, ConditionBox.Value).StartsWith(ConditionText.Text, StringComparison.Ordinal) = False Then
                    Continue While
                End If

                ' In split mode a file opens on the first written line and on the first line after
                ' each boundary, named with a 0-based suffix; e.g. a size of 1000 and 2500 written
                ' lines give _0 (1000), _1 (1000) and _2 (500).
                If RowSplitBox.Value > 0 AndAlso lintNum_Split = 0 Then
                    objWrite = New System.IO.StreamWriter(Application.StartupPath & "\" & My.Application.Info.ProductName & "_" & lintNum_SplitCnt.ToString & ".txt", False, System.Text.Encoding.GetEncoding("Shift-Jis"))
                End If

                sbdLine = New System.Text.StringBuilder

                For lintLoop As Integer = 0 To UBound(lintRowSCol, 2)
                    ' Each layout row cuts one field by byte position and width; a width of 0
                    ' takes the rest of the line.
                    sbdLine.Append(SliceByBytes(strLine, lintRowSCol(0, lintLoop), lintRowSCol(1, lintLoop), "Shift_Jis"))

                    ' With the tab option on, a tab is placed between fields but not after the
                    ' last; otherwise the fields are joined with no separator.
                    If CsvCheck.Checked = True AndAlso lintLoop <> UBound(lintRowSCol, 2) Then
                        sbdLine.Append(vbTab)
                    End If
                Next

                objWrite.WriteLine(sbdLine.ToString)

                lintNum = lintNum + 1
                lintNum_Split = lintNum_Split + 1

                ' When the current file reaches the split size it is closed and the counter reset,
                ' so the next written line opens the following file.
                If RowSplitBox.Value > 0 AndAlso lintNum_Split = RowSplitBox.Value Then
                    lintNum_Split = 0
                    lintNum_SplitCnt = lintNum_SplitCnt + 1
                    objWrite.Close()
                End If
                CountLabel.Text = Format(lintNum, "#,##0") & "件出力..."

                ' Messages are pumped only every 1000 written lines, so the count label repaints
                ' and a cancel click is seen only then; lines skipped by the condition do not
                ' advance this count.
                If lintNum Mod 1000 = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If

                ' Checked after each written line, but the flag can only change during DoEvents,
                ' so cancelling stops right after a 1000-line mark.
                If mbolCancel = True Then
                    Exit While
                End If

            End While

        Finally
            ' Each control disabled at the start must be re-enabled here, and the files closed,
            ' also after an error, which goes on to the caller to be shown. A split file already
            ' closed at its boundary is closed again without effect.
            If objWrite IsNot Nothing Then objWrite.Close()
            If objRead IsNot Nothing Then objRead.Close()
            Me.Cursor = Cursors.Default
            Me.LoadFileBox.Enabled = True
            Me.OpenButton.Enabled = True
            Me.StartButton.Enabled = True
            Me.LayoutGrid.Enabled = True
            Me.EndButton.Enabled = True
            Me.CancelButton.Visible = False
            Me.ProgressBar.Visible = False

            Me.CsvCheck.Enabled = True
            Me.SetLoadButton.Enabled = True
            Me.SetSaveButton.Enabled = True
            Me.RowSplitBox.Enabled = True

        End Try

    End Sub

    ''' <summary>
    '''   文字列から指定の桁数を取得
    ''' </summary>
    Function SliceByBytes(ByVal istrTarget As String, _
                    Optional ByVal inumStartPoint As Integer = 1, _
                    Optional ByVal inumLength As Integer = 0, _
                    Optional ByVal istrCode As String = "Shift_Jis") As String

        ' Encodes the whole string, cuts the byte range [start-1, start-1+length) from the encoded
        ' bytes and decodes that range back to a string; a length of 0 means up to the end of the
        ' string.
        Dim iabytTarget() As Byte
        Dim inumByteCount As Integer = 0
        Dim inumStartFromByte As Integer = inumStartPoint
        Dim inumWantByte As Integer
        Dim strReturn As String = String.Empty

        Try
            ' Or evaluates both sides, so a Nothing string fails on .Length before the Nothing
            ' test; the Catch then turns that into the empty result.
            If istrTarget.Length = 0 Or istrTarget = Nothing Then
                strReturn = ""
                Exit Try
            End If

            ' Converts the 1-based start byte to a 0-based offset; a start of 0 or less gives a
            ' negative offset, GetChars then throws, and the result is empty.
            inumStartFromByte -= 1

            inumByteCount = System.Text.Encoding.GetEncoding(istrCode).GetByteCount(istrTarget)

            If inumLength = 0 Then
                inumWantByte = inumByteCount - inumStartFromByte
            Else
                inumWantByte = inumLength
            End If

            ' A start past the end yields empty, e.g. "ABC" (3 bytes) with start 4 gives offset 3,
            ' and 3 <= 3.
            If inumByteCount <= inumStartFromByte Then
                strReturn = ""
                Exit Try
            End If

            ' Clamps a length that runs past the end, e.g. "ABCDE" with start 4 and length 5:
            ' offset 3, 5 + 3 = 8 > 5, so 2 bytes are taken and "DE" returned.
            If inumByteCount < inumLength + inumStartFromByte Then
                inumWantByte = inumByteCount - inumStartFromByte
            End If

            iabytTarget = System.Text.Encoding.GetEncoding(istrCode).GetBytes(istrTarget)
            ' Byte bounds need not fall on character bounds, so a two-byte Shift_JIS character cut
            ' by them is decoded from a partial byte sequence.
            strReturn = New String(System.Text.Encoding.GetEncoding(istrCode).GetChars(iabytTarget, inumStartFromByte, inumWantByte))


        Catch ex As Exception
        End Try

        ' Any failure inside the Try leaves the result as the empty string rather than raising to
        ' the caller.
        Return strReturn

    End Function

    ''' <summary>
    ''' Runs only when the loop pumps messages; it just raises the flag that StartJoken checks.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mbolCancel = True
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndButton.Click
        Me.Close()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CancelButton.Visible = False
        Me.ProgressBar.Visible = False
        Me.CsvCheck.Checked = False
    End Sub

    ''' <summary>
    ''' Loads a layout file read as Shift_JIS, each line holding a start byte and a width separated
    ''' by a tab, replacing the grid contents.
    ''' </summary>
    Private Sub btnSetLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetLoadButton.Click

        Dim strFile As String
        With OpenDialog
            .Multiselect = False
            .Filter = "TextSeOut設定ファイル|*.tso"
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            strFile = .FileName
        End With

        Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(strFile, System.Text.Encoding.GetEncoding("Shift-Jis"))
        Dim strRead As String
        Dim strReadAry() As String
        Dim lintNum As Integer = 0
        With LayoutGrid
            .Rows.Clear()

            Do Until sr.EndOfStream = True
                strRead = sr.ReadLine()
                strReadAry = Split(strRead, vbTab)
                ' Lines with fewer than two tab-separated fields add no row and fields after the
                ' second are ignored; lintNum counts only added rows, so it stays the index of the
                ' newest row.
                If UBound(strReadAry) >= 1 Then
                    .Rows.Add()
                    .Item(0, lintNum).Value = strReadAry(0)
                    .Item(1, lintNum).Value = strReadAry(1)
                    lintNum = lintNum + 1
                End If

            Loop
        End With

        sr.Close()
        sr.Dispose()

    End Sub


    Private Sub btnSetSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSaveButton.Click
        Dim strFile As String
        Dim sw As System.IO.StreamWriter = Nothing
        Dim lintNum As Integer
        With SaveDialog
            .Filter = "TextSeOut設定ファイル|*.tso"
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            strFile = .FileName
        End With

        ' The writer below opens in append mode, so an existing file is deleted first to replace
        ' it rather than extend it.
        With My.Computer.FileSystem
            If .FileExists(strFile) = True Then
                .DeleteFile(strFile)
            End If
        End With

        With LayoutGrid
            .EndEdit()
            sw = New System.IO.StreamWriter(strFile, True, System.Text.Encoding.GetEncoding("Shift-Jis"))

            ' Stops before the last grid row, the blank new-row line.
            For lintNum = 0 To .RowCount - 2
                ' Empty cells are written as empty text, so the line still has two tab-separated
                ' fields and loads back as a row with blank values.
                sw.WriteLine(ToText(.Item(0, lintNum).Value) & vbTab & ToText(.Item(1, lintNum).Value))
            Next

            sw.Close()

        End With
        MessageBox.Show("保存しました", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Returns empty for Nothing, DBNull or text that is blank after trimming; otherwise the value
    ''' converted implicitly to String, untrimmed, and empty if that conversion throws.
    ''' </summary>
    Function ToText(ByVal outStr As Object) As String
        Dim strReturn As String = String.Empty
        Try
            If outStr Is Nothing Then Exit Try
            If IsDBNull(outStr) = True Then Exit Try
            If Trim(outStr) = String.Empty Then Exit Try
            strReturn = outStr
        Catch ex As Exception

        End Try
        Return strReturn
    End Function

    Private Sub chkJoken_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConditionCheck.CheckedChanged
        Try
            ' The condition inputs can be edited only while the condition option is on; StartJoken
            ' reads them only in that case.
            If ConditionCheck.Checked = True Then
                ConditionPanel.Enabled = True
            Else
                ConditionPanel.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
