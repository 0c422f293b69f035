''' <summary>
''' Edits a TV show object passed in through TVShow, which must be set before the form loads, since
''' Load reads it at once. Load copies the titles, the concluded flag and five lock flags into the
''' controls. OK writes them back and updates the Locks collection, while Cancel leaves the object
''' unchanged.
''' </summary>
Public Class frmEditTVShow

#Region "Properties"

    Private mTVShow As CCViewerDb.clsCCVTVShow
    Public Property TVShow() As CCViewerDb.clsCCVTVShow
        Get
            Return mTVShow
        End Get
        Set(ByVal value As CCViewerDb.clsCCVTVShow)
            mTVShow = value
        End Set
    End Property

#End Region

    Private Sub frmEditTVShow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Set Language
        Globals.mDB.TranslateForm(Me, False)

        'Set properties
        textTitle.Text = mTVShow.Title
        textSorttitle.Text = mTVShow.SortTitle
        textOriginalTitle.Text = mTVShow.OriginalTitle
        textOriginalSortTitle.Text = mTVShow.OriginalSortTitle
        checkIsConcluded.Checked = mTVShow.IsConcluded
        ' Each lock checkbox is ticked when its name is in Locks; "Entire" drives the checkbox for
        ' the whole show.
        chkLockTitle.Checked = mTVShow.Locks.Contains("Title")
        chkLockSortTitle.Checked = mTVShow.Locks.Contains("SortTitle")
        chkLockOriginalTitle.Checked = mTVShow.Locks.Contains("OriginalTitle")
        chkLockOriginalSortTitle.Checked = mTVShow.Locks.Contains("OriginalSortTitle")
        chkLockTVShow.Checked = mTVShow.Locks.Contains("Entire")
    End Sub

    ''' <summary>
    ''' Adds LockName to Locks when LockState is true and removes it otherwise, so Locks follows the
    ''' checkbox state.
    ''' </summary>
    Private Sub UpdateLock(LockName As String, LockState As Boolean)
        If LockState Then
            TVShow.Locks.Add(LockName)
        Else
            TVShow.Locks.Remove(LockName)
        End If
    End Sub
    ''' <summary>
    ''' Closes without writing back, so any edits in the controls are dropped.
    ''' </summary>
    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The lock names passed here must match the names tested in Load, or a saved lock would not
    ''' show as ticked on the next edit.
    ''' </summary>
    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        'Update properties
        mTVShow.Title = textTitle.Text
        mTVShow.OriginalTitle = textOriginalTitle.Text
        mTVShow.SortTitle = textSorttitle.Text
        mTVShow.OriginalSortTitle = textOriginalSortTitle.Text
        mTVShow.IsConcluded = checkIsConcluded.Checked

        'Update locks
        UpdateLock("Title", chkLockTitle.Checked)
        UpdateLock("OriginalTitle", chkLockOriginalTitle.Checked)
        UpdateLock("SortTitle", chkLockSortTitle.Checked)
        UpdateLock("OriginalSortTitle", chkLockOriginalSortTitle.Checked)
        UpdateLock("Entire", chkLockTVShow.Checked)

        Me.Close()
    End Sub

End Class
