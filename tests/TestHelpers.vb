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

''' <summary>
''' Runs an action on each form of type T that shows while it lives: the modal dialogs that the
''' code under test opens.
''' </summary>
Public Class WhenShown(Of T As Form)
    Implements IDisposable

    Private ReadOnly act As Action(Of T)
    Private ReadOnly seen As New HashSet(Of Form)
    Private WithEvents tmr As New Timer With {.Interval = 20}

    Public Sub New(act As Action(Of T))
        Me.act = act
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As T In Application.OpenForms.OfType(Of T).ToList
            If f.Visible AndAlso seen.Add(f) Then act(f)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub

End Class

Public Module TestHelpers

    ''' <summary>Calls a form's private event handler, as its control would.</summary>
    Public Sub Raise(target As Object, handler As String)
        target.GetType.GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, {target, EventArgs.Empty})
    End Sub

    ''' <summary>A control's MouseDown, as a left click on it raises it.</summary>
    Public Sub ClickOn(target As Control)
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    ''' <summary>
    ''' A clean work folder and default settings, as on a first start. The program is started
    ''' once, so its own licence read puts the tests behind the licence check: none, so DEMO.
    ''' </summary>
    Public Sub FreshWorkFolder()
        If Not LicenceInfo.Demo Then
            Using frm As New frmMain
                frm.Show()
            End Using
        End If
        CloseDB()
        If Directory.Exists(WorkPath()) Then Directory.Delete(WorkPath(), True)
        config = New ConfigStructure
    End Sub

    ''' <summary>Runs a statement on the database, as the program's own SQL does.</summary>
    Public Sub Sql(statement As String)
        OpenDB()
        Using cm As New SqlCe.SqlCeCommand(statement, cn_SQLCE)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first column of each row a query gives, as text joined by ",".</summary>
    Public Function Rows(query As String) As String
        OpenDB()
        Dim dt As New DataTable
        Using da As New SqlCe.SqlCeDataAdapter(query, cn_SQLCE)
            da.Fill(dt)
        End Using
        Return String.Join(",", dt.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    ''' <summary>A text file with these lines, for the imports.</summary>
    Public Function TextFile(ParamArray lines As String()) As FileInfo
        Dim path As String = IO.Path.GetTempFileName & ".csv"
        File.WriteAllText(path, String.Join(vbCrLf, lines) & vbCrLf)
        Return New FileInfo(path)
    End Function

End Module
