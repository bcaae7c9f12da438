Imports System.Reflection

''' <summary>
''' テストの中で開くメッセージ ボックスとファイル ダイアログに、利用者の代わりに答えます。
''' Mono ではどちらも Application.OpenForms に並ぶフォームなので、タイマーで見つけて
''' メッセージ ボックスは先頭のボタン (はい / OK) を押し、ファイル ダイアログには
''' 渡されたファイル名を入力して開く / 保存を押します (Nothing ならキャンセルを押します)。
''' </summary>
Friend Class DialogAnswerer
    Implements IDisposable

    ''' <summary>メッセージ ボックスに表示された文言 (表示された順)</summary>
    Friend ReadOnly Messages As New List(Of String)

    Private ReadOnly mtmrAnswer As New Timer With {.Interval = 50}
    Private ReadOnly mqueFiles As Queue(Of String)

    Friend Sub New(ParamArray istrFiles() As String)
        mqueFiles = New Queue(Of String)(istrFiles)
        AddHandler mtmrAnswer.Tick, AddressOf tmrAnswer_Tick
        mtmrAnswer.Start()
    End Sub

    Private Sub tmrAnswer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' The newest one is answered: an overwrite prompt before the file dialog that opened it.
        Dim frmDialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(
            Function(frmOpen) frmOpen.Visible AndAlso (TypeName(frmOpen) = "MessageBoxForm" OrElse TypeName(frmOpen) = "DialogForm"))
        If frmDialog IsNot Nothing Then
            ' The answer runs from the message loop, not from the tick, so the timer also reaches a
            ' dialog that the answer itself opens.
            mtmrAnswer.Stop()
            frmDialog.BeginInvoke(New MethodInvoker(Sub() Answer(frmDialog)))
        End If
    End Sub

    Private Sub Answer(ByVal frmDialog As Form)
        mtmrAnswer.Start()
        If TypeName(frmDialog) = "MessageBoxForm" Then
            Messages.Add(FieldOf(frmDialog, "msgbox_text"))
            FieldOf(frmDialog, "buttons")(0).PerformClick()
        Else
            Dim objDialog As Object = FieldOf(frmDialog, "owner")
            Dim strFile As String = mqueFiles.Dequeue()
            If strFile Is Nothing Then
                FieldOf(objDialog, "cancelButton").PerformClick()
            Else
                FieldOf(objDialog, "fileNameComboBox").Text = strFile
                FieldOf(objDialog, "openSaveButton").PerformClick()
            End If
        End If
    End Sub

    Private Shared Function FieldOf(ByVal objTarget As Object, ByVal strName As String) As Object
        ' A private field is found only on the type that declares it, so the base types are searched.
        Dim typTarget As Type = objTarget.GetType
        Dim fldTarget As FieldInfo = typTarget.GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic)
        Do While fldTarget Is Nothing
            typTarget = typTarget.BaseType
            fldTarget = typTarget.GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic)
        Loop
        Return fldTarget.GetValue(objTarget)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mtmrAnswer.Dispose()
    End Sub
End Class
