''' <summary>
''' An input dialog with a label and a combo box, whose drop-down style is fixed by the constructor.
''' Callers fill the list with AddItem, AddItems or AddBySQL and may preset the label, text or
''' selection. After the form closes they read InputText. Only the OK handler copies the combo's
''' text into InputText, so after Cancel it keeps whatever value it held before.
''' </summary>
Public Class frmInputCombo

    Private mInputText As String = ""

    Public Property InputText() As String
        Get
            Return mInputText
        End Get
        Set(ByVal value As String)
            mInputText = value
            ' Non-empty text is always written into the combo. An empty value is written only in
            ' DropDown style, so other styles keep their current display.
            If Not InputText = "" Then
                comboInput.Text = mInputText
            ElseIf comboInput.DropDownStyle = ComboBoxStyle.DropDown Then
                comboInput.Text = mInputText
            End If
        End Set
    End Property

    Public Property LabelText() As String
        Get
            Return lblText.Text
        End Get
        Set(ByVal value As String)
            lblText.Text = value
        End Set
    End Property

    Public Property SelectedIndex() As Integer
        Get
            Return comboInput.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            comboInput.SelectedIndex = value
        End Set
    End Property


    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Public Sub New(ByVal ComboStyle As ComboBoxStyle)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        comboInput.DropDownStyle = ComboStyle
        If Not mInputText = "" Then
            comboInput.Text = mInputText
        End If
        comboInput.Focus()
    End Sub


    Public Sub AddItem(ByVal Value As String)
        comboInput.Items.Add(Value)
    End Sub

    Public Sub AddItems(ByVal Values As List(Of String))
        For Each i As String In Values
            comboInput.Items.Add(i)
        Next
    End Sub

    Public Sub AddBySQL(ByVal Table As DataTable)
        Try
            For Each ro As DataRow In Table.Rows
                ' Only the first column of each row becomes an item. If any row fails, the loop
                ' stops, but the items added before it stay in the list.
                AddItem(ro(0).ToString)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Me.mInputText = comboInput.Text
        Me.Close()
    End Sub
End Class
