' Stand-in for the company's shared controls: the input text box, the screen header panel and the
' function-key panel that every screen of the program places at its top and bottom.

Namespace NnsTextBox
    ''' <summary>The company's input text box; the program uses it as a plain TextBox.</summary>
    Public Class NnsTextBox
        Inherits TextBox
    End Class
End Namespace

Namespace cntHaedPanel
    ''' <summary>Header panel: slot 0 is the title, 1 the program id, 2 the version, 3 to 9 the
    ''' store, terminal and staff captions and values.</summary>
    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(9) As String
        Private ReadOnly mlblName(9) As Label

        Public Sub New()
            BackColor = Color.SteelBlue
            For intI As Integer = 0 To 9
                mlblName(intI) = New Label With {.AutoSize = True, .ForeColor = Color.White}
                Controls.Add(mlblName(intI))
            Next
            mlblName(0).Font = New Font(Font.FontFamily, 16, FontStyle.Bold)
            mlblName(0).Location = New Point(8, 10)
        End Sub

        Public Sub mcntHP_Init()
            For intI As Integer = 0 To 9
                mcntHP_NAME(intI) = ""
            Next
            mcntHP_Disp()
        End Sub

        Public Sub mcntHP_Disp()
            Dim intX As Integer = 8
            For intI As Integer = 0 To 9
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
            mlblName(1).Location = New Point(Width - 260, 10)
            mlblName(2).Location = New Point(Width - 130, 10)
            For intI As Integer = 3 To 9
                mlblName(intI).Location = New Point(intX, 48)
                intX += mlblName(intI).PreferredWidth + If(intI Mod 2 = 0, 24, 2)
            Next
        End Sub
    End Class
End Namespace

Namespace cntFkeyPanel
    ''' <summary>Function-key panel of 24 slots in two pages of twelve keys, with a message line
    ''' and a progress bar.</summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String
        Public mcntFPintPbar(1) As Integer

        Public Event cntFkey_Down(ByVal e As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private ReadOnly mbtnKey(12) As Button
        Private ReadOnly mlblMsg As New Label With {.Location = New Point(4, 2), .ForeColor = Color.Blue}
        Private ReadOnly mpbrBar As New ProgressBar With {.Height = 14}
        ''' <summary>12 while the second page (keys 13 to 24) shows, else 0.</summary>
        Private mintPage As Integer

        Public Sub New()
            SuspendLayout()
            Controls.Add(mlblMsg)
            Controls.Add(mpbrBar)
            For intI As Integer = 1 To 12
                Dim intKey As Integer = intI
                mbtnKey(intI) = New Button With {.TabStop = False}
                AddHandler mbtnKey(intI).Click, Sub() cntFkey_Down_Chk(intKey)
                AddHandler mbtnKey(intI).MouseEnter, Sub() RaiseEvent cntFkey_Mouse(True, intKey + mintPage)
                AddHandler mbtnKey(intI).MouseLeave, Sub() RaiseEvent cntFkey_Mouse(False, intKey + mintPage)
                Controls.Add(mbtnKey(intI))
            Next
            ResumeLayout()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim intW As Integer = Width \ 12
            mlblMsg.Size = New Size(Width - 8, 20)
            mpbrBar.Location = New Point(4, 24)
            mpbrBar.Width = Width - 8
            For intI As Integer = 1 To 12
                mbtnKey(intI).SetBounds((intI - 1) * intW + 1, 42, intW - 2, Height - 46)
            Next
        End Sub

        Public Sub mcntFP_Init()
            For intI As Integer = 0 To 24
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = SystemColors.Control
                mcntFPcolFColor(intI) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            cntsubFP_Disp(1)
        End Sub

        ''' <summary>1 shows keys 1-12, 2 keys 13-24, 5 the message, 6 the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintPage = (intMode - 1) * 12
                    For intI As Integer = 1 To 12
                        Dim intSlot As Integer = intI + mintPage
                        With mbtnKey(intI)
                            .Text = mcntFPstrL_NAME(intSlot) & vbCrLf & mcntFPstrB_NAME(intSlot)
                            .BackColor = mcntFPcolBColor(intSlot)
                            .ForeColor = mcntFPcolFColor(intSlot)
                            .Enabled = mcntFPintF_FUNC(intSlot)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbrBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    mpbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbrBar.Maximum)
            End Select
        End Sub

        ''' <summary>Raises cntFkey_Down for key n of the page shown, when that slot is enabled.</summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey + mintPage > 24 Then Exit Sub
            If mcntFPintF_FUNC(intKey + mintPage) Then
                RaiseEvent cntFkey_Down(intKey + mintPage)
            End If
        End Sub

        Public Sub cntsubFP_Focus(ByVal intKey As Integer)
            mbtnKey((intKey - 1) Mod 12 + 1).Focus()
        End Sub
    End Class
End Namespace
