' Stand-in for the maker's password dialog (FrmPassWord), which the program links and which cannot be
' had: it asks for a number and hands it on in mintPassWord (0 when nothing is entered).
Namespace FrmPassWord

    Public Class FrmPassWord
        Inherits Form

        Public mintPassWord As Integer

        Private mtxt As New TextBox
        Private mbtnOK As New Button

        Public Sub New()
            Text = "パスワード"
            ClientSize = New Size(240, 70)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            mtxt.SetBounds(12, 12, 216, 22)
            mtxt.UseSystemPasswordChar = True
            mbtnOK.SetBounds(150, 40, 78, 24)
            mbtnOK.Text = "OK"
            mbtnOK.DialogResult = DialogResult.OK
            AcceptButton = mbtnOK
            Controls.Add(mtxt)
            Controls.Add(mbtnOK)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            mtxt.Text = ""
            mtxt.Focus()
            MyBase.OnShown(e)
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            mintPassWord = CInt(Val(mtxt.Text))
            MyBase.OnFormClosed(e)
        End Sub

    End Class

End Namespace
