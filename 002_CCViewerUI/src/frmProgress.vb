' Shows progress for a long run as a bar with an "n/max" label and a tree log of messages with
' sub-entries, and mirrors the bar on the Windows taskbar where that is supported. Overloads
' taking CCViewerDb.ProgressEventArgs can be attached as event handlers, and each forwards to a
' plain overload. A caller resets the form with ProgressSetMaxValue, then advances it with
' ProgressIncrease per item or with ProgressPercentage. Reaching the end enables OK, and the form
' refuses to close until then. Application.DoEvents after each update lets the form repaint and
' handle clicks between steps.
Imports CCViewerDb

Public Class frmProgress
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True only by the OK click. It is cleared by ProgressSetMaxValue and by any percentage
    ''' below 100.
    ''' </summary>
    Private mCancelReceived As Boolean = False

    Public ReadOnly Property CancelReceived As Boolean
        Get
            Return mCancelReceived
        End Get
    End Property

    Public Sub ProgressSetMaxValue(ByVal sender As Object, ByVal e As CCViewerDb.ProgressEventArgs)
        ProgressSetMaxValue(e.MaxValue)
    End Sub

    ''' <summary>
    ''' Starts a new run. A MaxValue of zero or less only zeroes the bar and keeps the previous
    ''' maximum and label.
    ''' </summary>
    Public Sub ProgressSetMaxValue(ByVal MaxValue As Integer)
        mCancelReceived = False
        btOK.Enabled = False
        progressBar.Value = 0
        If MaxValue > 0 Then
            progressBar.Maximum = MaxValue
            labelProgress.Text = "0/" & progressBar.Maximum
        End If
        progressBar.Refresh()
    End Sub

    Public Sub ProgressPercentage(ByVal sender As Object, ByVal e As CCViewerDb.ProgressEventArgs)
        ' The percentage is read from e.MaxValue.
        ProgressPercentage(e.MaxValue)
    End Sub

    Public Sub ProgressPercentage(ByVal Percentage As Integer)
        ' Ignores a repeat of the same positive value, for example 50 followed by 50. Zero always
        ' passes, so a restart at 0 still resets the bar and disables OK.
        If progressBar.Value = Percentage And Percentage > 0 Then Exit Sub
        ' Switches the bar to a 0–100 scale, replacing any maximum from ProgressSetMaxValue.
        ' ProgressBar throws if the value falls outside this range.
        progressBar.Maximum = 100
        progressBar.Value = Percentage
        If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
            Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressValue(progressBar.Value, progressBar.Maximum)
        End If
        progressBar.Refresh()
        ' At 100 the run counts as finished. OK is enabled and bound to Enter, and the taskbar
        ' indicator is cleared.
        If progressBar.Value = 100 Then
            btOK.Text = "OK"
            btOK.Enabled = True
            AcceptButton = btOK
            If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress)
            End If
        Else
            ' Any value below 100 disables OK again, so the form cannot close in the middle of a
            ' run.
            mCancelReceived = False
            btOK.Enabled = False
        End If
        Application.DoEvents()
    End Sub

    Public Sub ProgressIncrease(ByVal sender As Object, ByVal e As CCViewerDb.ProgressEventArgs)
        ProgressIncrease(e.ItemName)
    End Sub

    Public Sub ProgressIncrease()
        ProgressIncrease("")
    End Sub

    Public Sub ProgressIncrease(ByVal ItemName As String)
        ' ProgressBar.Increment stops at Maximum, so extra calls leave the bar full. With a
        ' maximum of 10, the third call shows "3/10".
        progressBar.Increment(1)
        labelProgress.Text = progressBar.Value & "/" & progressBar.Maximum
        labelProgress.Refresh()
        If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
            Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressValue(progressBar.Value, progressBar.Maximum)
        End If
        ' A non-empty item name is also logged as a new top-level tree entry.
        If ItemName <> "" Then AddInfo(ItemName)
        progressBar.Refresh()
        ' The call that brings the value to Maximum, for example the 10th of 10, enables OK.
        If progressBar.Value = progressBar.Maximum Then
            btOK.Text = "OK"
            btOK.Enabled = True
            AcceptButton = btOK
            If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress)
            End If
        End If
        Application.DoEvents()
    End Sub

    Public Sub AddInfo(ByVal sender As Object, ByVal e As CCViewerDb.ProgressEventArgs)
        ' With arguments present, Message is treated as a format string. Otherwise ItemName is
        ' used as the text.
        If e.MessageArguments Is Nothing Then
            AddInfo(e.ItemName)
        Else
            AddInfo(String.Format(e.Message, e.MessageArguments))
        End If
    End Sub

    Public Sub AddSubInfo(ByVal sender As Object, ByVal e As CCViewerDb.ProgressEventArgs)
        AddSubInfo(e.ItemName)
    End Sub

    Public Sub AddInfo(ByVal Info As String)
        treeInfo.BeginUpdate()
        ' Collapses older entries so that only the newest group is open.
        treeInfo.CollapseAll()
        Dim nodeNew As TreeNode = treeInfo.Nodes.Add(Info)
        treeInfo.EndUpdate()
        If Visible Then nodeNew.EnsureVisible()
        treeInfo.Refresh()
        Application.DoEvents()
    End Sub

    Public Sub AddSubInfo(ByVal Info As String)
        ' Sub-entries attach to the last top-level entry. If the tree has no entries yet, the text
        ' is dropped.
        If treeInfo.Nodes.Count = 0 Then Exit Sub
        treeInfo.BeginUpdate()
        Dim nodeCurrent As TreeNode = treeInfo.Nodes(treeInfo.Nodes.Count - 1)
        nodeCurrent.Expand()
        Dim nodeNew As TreeNode = nodeCurrent.Nodes.Add(Info)
        treeInfo.EndUpdate()
        If Visible Then nodeNew.EnsureVisible()
        treeInfo.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' FormClosing lets this close go through because OK is already enabled.
        mCancelReceived = True
        Me.Close()
    End Sub

    Private Sub frmProgress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Blocks closing from the title bar or Alt+F4 until OK has been enabled by completion.
        If btOK.Enabled = False Then e.Cancel = True
    End Sub

    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        labelProgress.Text = ""
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the bar directly, with no label, taskbar or OK-button update. The value must lie
    ''' within the bar's range.
    ''' </summary>
    Public Property ProgressValue As Integer
        Get
            Return progressBar.Value
        End Get
        Set(ByVal value As Integer)
            progressBar.Value = value
        End Set
    End Property

    Public Property ProgressMaxValue As Integer
        Get
            Return progressBar.Maximum
        End Get
        Set(ByVal value As Integer)
            progressBar.Maximum = value
        End Set
    End Property

    Public Property LabelText As String
        Get
            Return labelProgress.Text
        End Get
        Set(ByVal value As String)
            labelProgress.Text = value
        End Set
    End Property
End Class
