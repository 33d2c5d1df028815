' Stand-in for the maker's function-key panel library (cntFkeyPanel, cntFkeyPanel86), which the
' program links and which cannot be had. It draws the keys F1-F12 and Shift+F1-F12 (13-24), a message
' line and a progress bar, and raises cntFkey_Down for an enabled key, pressed or clicked.
Namespace cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits UserControl

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        ' (0) the maximum, (1) the position
        Public mcntFPintPbar(1) As Integer
        Public mcntFPstrMsg As String = ""

        Public Event cntFkey_Down(ByVal e As Integer)

        Private mbtnKey(24) As Button
        Private mlblMsg As New Label
        Private mpbr As New ProgressBar

        Public Sub New()
            Dim intI As Integer
            For intI = 1 To 24
                mbtnKey(intI) = New Button
                mbtnKey(intI).Tag = intI
                mbtnKey(intI).TabStop = False
                AddHandler mbtnKey(intI).Click, AddressOf subKey_Click
                Controls.Add(mbtnKey(intI))
            Next
            mlblMsg.AutoSize = False
            Controls.Add(mlblMsg)
            Controls.Add(mpbr)
            mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            Dim intI As Integer
            For intI = 0 To 24
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = Color.LightGray
                mcntFPcolFColor(intI) = Color.Black
            Next
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>1 draws the keys, 5 the message line, 6 the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intNo As Integer)
            Dim intI As Integer
            Dim intW As Integer = Math.Max(Width \ 12, 20)
            Select Case intNo
                Case 1
                    For intI = 1 To 24
                        With mbtnKey(intI)
                            .SetBounds(((intI - 1) Mod 12) * intW, 24 + ((intI - 1) \ 12) * 36, intW - 2, 35)
                            .Text = mcntFPstrL_NAME(intI) & " " & mcntFPstrB_NAME(intI)
                            .BackColor = mcntFPcolBColor(intI)
                            .ForeColor = mcntFPcolFColor(intI)
                            .Visible = mcntFPstrB_NAME(intI) <> ""
                            .Enabled = mcntFPintF_FUNC(intI)
                        End With
                    Next
                Case 5
                    mlblMsg.SetBounds(0, 0, Width * 2 \ 3, 22)
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbr.SetBounds(Width * 2 \ 3, 2, Width \ 3 - 4, 18)
                    mpbr.Maximum = Math.Max(mcntFPintPbar(0), 1)
                    mpbr.Value = If(mcntFPintPbar(0) = 0, 0, Math.Max(0, Math.Min(mcntFPintPbar(1), mpbr.Maximum)))
            End Select
            Refresh()
        End Sub

        Public Sub cntFkey_Down_Chk(ByVal intNo As Integer)
            If intNo >= 1 And intNo <= 24 Then
                If mcntFPintF_FUNC(intNo) Then
                    RaiseEvent cntFkey_Down(intNo)
                End If
            End If
        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(CInt(CType(sender, Button).Tag))
        End Sub

    End Class

End Namespace

Namespace cntFkeyPanel86

    ''' <summary>The same panel, for the small screens.</summary>
    Public Class cntFkeyPanel86
        Inherits cntFkeyPanel.cntFkeyPanel
    End Class

End Namespace
