Namespace My

    'MyType WindowsForms により、コンパイラが MyApplication と Sub Main を生成します。
    'ここではメイン フォームだけを指定します。
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.FixedWidthExport.MainForm
        End Sub
    End Class

End Namespace
