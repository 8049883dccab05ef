<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the message boxes that the code under test shows, in the order given (OK once the
''' answers run out), and keeps each box's text.
''' </summary>
Public Class MsgBoxAnswers
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answers As Queue(Of DialogResult)
    Private WithEvents tmr As New Timer With {.Interval = 20}

    Public Sub New(ParamArray answers As DialogResult())
        Me.answers = New Queue(Of DialogResult)(answers)
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso Not f.Tag Is Me Then
                f.Tag = Me
                Texts.Add(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f))
                f.DialogResult = If(answers.Count > 0, answers.Dequeue, DialogResult.OK)
            End If
        Next
    End Sub

    Public ReadOnly Property All As String
        Get
            Return String.Join(vbLf, Texts)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub

End Class

Public Module TestHelpers

    ''' <summary>Calls a form's private event handler, as its control would.</summary>
    Public Sub Raise(target As Object, handler As String)
        target.GetType.GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, {target, EventArgs.Empty})
    End Sub

    ''' <summary>A clean work folder and default settings, as on a first start.</summary>
    Public Sub FreshWorkFolder()
        If Directory.Exists(WorkPath()) Then Directory.Delete(WorkPath(), True)
        config = New ConfigStructure
        LicenceInfo = New LicenceInfoStructure
    End Sub

End Module
