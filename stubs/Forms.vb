' Stand-in for the company's shared dialogs: the password entry, the store selection and the
' master lookup screen.

Namespace CommonLib

    ''' <summary>Password entry; mintPassWord holds the number typed (0 when cancelled).</summary>
    Public Class frmPassWord
        Inherits Form
        Public mintPassWord As Integer
        Private ReadOnly txtPassWord As New TextBox With {.PasswordChar = "*"c, .Location = New Point(12, 12), .Width = 160}
        Private ReadOnly btnOK As New Button With {.Text = "OK", .Location = New Point(180, 10), .DialogResult = DialogResult.OK}

        Public Sub New()
            Text = "パスワード"
            ClientSize = New Size(260, 44)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            Controls.Add(txtPassWord)
            Controls.Add(btnOK)
            AcceptButton = btnOK
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            txtPassWord.Text = ""
            mintPassWord = 0
            MyBase.OnShown(e)
            txtPassWord.Focus()
        End Sub

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            If DialogResult = DialogResult.OK Then mintPassWord = CInt(Val(txtPassWord.Text))
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    ''' <summary>Store selection; the program only names it and clears its selection.</summary>
    Public Class frm店舗選択
        Inherits Form
        Public mcnnMate As SqliteConnection
        Public gobjcommDB As clsCommDB
        Public mstr名称 As String
        Private ReadOnly lstTenpo As New CheckedListBox With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(lstTenpo)
        End Sub

        Public Sub subProc_Ｇ全解除()
            For intI As Integer = 0 To lstTenpo.Items.Count - 1
                lstTenpo.SetItemChecked(intI, False)
            Next
        End Sub
    End Class
End Namespace

Namespace frmMASTER_GET
    ''' <summary>Master lookup: lists code and name of master mintInMaster (14 = staff) for the
    ''' company, within the code ranges whose flags are set; Enter or a double click picks.</summary>
    Public Class mfrmMASTER_GET
        Inherits Form
        Public mobjCmn As CommonLib.clsCommDB
        Public mcnnMate As SqliteConnection
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Private ReadOnly lvwList As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = False}

        Public Sub New()
            Text = "マスター参照"
            ClientSize = New Size(360, 420)
            StartPosition = FormStartPosition.CenterScreen
            KeyPreview = True
            lvwList.Columns.Add("コード", 100)
            lvwList.Columns.Add("名称", 220)
            Controls.Add(lvwList)
            AddHandler lvwList.DoubleClick, Sub() subSelect()
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            mblnOutFlag = False
            If mintInMaster <> 14 Then Exit Sub
            Dim strSQL As String = "SELECT CD, NAME FROM TANTO WHERE KAISYA = @p0"
            If mblnInCond1_Flag Then strSQL &= " AND " & mstrInCond1_Name & " BETWEEN @p1 AND @p2"
            If mblnInCond2_Flag Then strSQL &= " AND " & mstrInCond2_Name & " BETWEEN @p3 AND @p4"
            Using cmd As SqliteCommand = CommonLib.fncCommand(mcnnMate, strSQL & " ORDER BY CD", mintInKaisya,
                                                               mlngInCond1_From, mlngInCond1_To, mlngInCond2_From, mlngInCond2_To)
                Using rdr As SqliteDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        lvwList.Items.Add(New ListViewItem({rdr("CD").ToString(), rdr("NAME").ToString()}))
                    End While
                End Using
            End Using
            If lvwList.Items.Count > 0 Then lvwList.Items(0).Selected = True
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter Then subSelect()
            If e.KeyCode = Keys.Escape Then Close()
        End Sub

        Private Sub subSelect()
            If lvwList.SelectedItems.Count = 0 Then Exit Sub
            mlngOutCD = CLng(lvwList.SelectedItems(0).Text)
            mblnOutFlag = True
            Close()
        End Sub
    End Class
End Namespace
