Imports System.Reflection
Imports ZenraRa

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the user at the add-in's dialog: the host's drop or double-click waits in ShowDialog while
''' the steps given here run on the dialog once it shows, and message boxes are answered with OK
''' and their texts kept.
''' </summary>
Friend Class Driver
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly m_Steps As New Queue(Of Action(Of UIForm))
    Private m_OnDesignations As Action(Of frmThreadDesignations)
    Private m_Error As Exception
    Private m_IdleTicks As Integer
    Private m_Activated As Boolean

    Public Sub New(Optional culture As String = "en-US")
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
    End Sub

    ''' <summary>Queues a step; each runs on the dialog when the one before has returned.</summary>
    Public Function Then_(dialogStep As Action(Of UIForm)) As Driver
        m_Steps.Enqueue(dialogStep)
        Return Me
    End Function

    ''' <summary>The step to play on the thread designations list when it opens.</summary>
    Public Function OnDesignations(designationsStep As Action(Of frmThreadDesignations)) As Driver
        m_OnDesignations = designationsStep
        Return Me
    End Function

    ''' <summary>Runs the host's call, playing the queued steps on the dialog it opens.</summary>
    Public Sub Run(hostCall As Action)
        Dim timer As New Timer With {.Interval = 30}
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(s, e) Fail(e.Exception)
        AddHandler Application.ThreadException, onError
        AddHandler timer.Tick, Sub() Tick()
        timer.Start()
        Try
            hostCall()
        Finally
            timer.Dispose()
            RemoveHandler Application.ThreadException, onError
        End Try
        If m_Error IsNot Nothing Then Throw New Exception("in the dialog", m_Error)
    End Sub

    Private Sub Tick()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)).Trim())
                f.Close()
                Return
            End If
        Next
        Dim dialog As UIForm = Globals.g_pDlgInstance
        If dialog Is Nothing OrElse Not dialog.Visible Then Return
        Dim designations As frmThreadDesignations = Application.OpenForms.OfType(Of frmThreadDesignations)().FirstOrDefault()
        If designations IsNot Nothing Then
            If designations.Visible AndAlso m_OnDesignations IsNot Nothing Then
                designations.BeginInvoke(m_OnDesignations, designations)
                m_OnDesignations = Nothing
            End If
            Return
        End If
        If Application.OpenForms.Count > 1 Then Return
        If Not m_Activated Then
            ' Xvfb has no window manager to activate the dialog as a desktop does when it opens.
            m_Activated = True
            dialog.GetType().GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {EventArgs.Empty})
            Return
        End If
        If m_Steps.Count = 0 Then
            m_IdleTicks += 1
            If m_IdleTicks > 200 Then Fail(New TimeoutException("The dialog stayed open. Messages: " & String.Join(" | ", Messages)))
            Return
        End If
        m_IdleTicks = 0
        ' Run outside the timer's tick, so that the timer goes on answering message boxes.
        Dim dialogStep As Action(Of UIForm) = m_Steps.Dequeue()
        dialog.BeginInvoke(Sub()
                               Try
                                   dialogStep(dialog)
                               Catch ex As Exception
                                   Fail(ex)
                               End Try
                           End Sub)
    End Sub

    Private Sub Fail(ex As Exception)
        If m_Error Is Nothing Then m_Error = ex
        m_Steps.Clear()
        If Globals.g_pDlgInstance IsNot Nothing Then Globals.g_pDlgInstance.DialogResult = DialogResult.Abort
    End Sub

    ''' <summary>Types text into a size field and leaves it, as the user does.</summary>
    Public Shared Sub Type(box As Control, text As String)
        box.Focus()
        box.Text = text
        box.FindForm().SelectNextControl(box, True, True, True, True)
    End Sub

    ''' <summary>Clicks OK: the focus moves to it first, as with the mouse.</summary>
    Public Shared Sub OK(dialog As UIForm)
        dialog.cmdOK.Focus()
        dialog.cmdOK.PerformClick()
    End Sub

    Public Shared Sub Cancel(dialog As UIForm)
        dialog.cmdCancel.Focus()
        dialog.cmdCancel.PerformClick()
    End Sub
End Class
