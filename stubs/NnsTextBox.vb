' Stand-in for the maker's input box library (NnsTextBox), which the program links and which cannot
' be had. It holds the properties the designer sets; NnsMaxByte bounds the length and NnsNextFocus
' moves on to the next box with Enter.
Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            HankakuNasi
        End Enum

        Public Enum USE_MODE
            All
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String = ""
        Public Property NnsMaxValue As Long
        Public Property NnsMinValue As Long
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Public Property NnsMaxByte As Integer
            Get
                Return MaxLength
            End Get
            Set(ByVal value As Integer)
                MaxLength = value
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter And NnsNextFocus And Parent IsNot Nothing Then
                Parent.SelectNextControl(Me, True, True, True, True)
                e.Handled = True
            End If
        End Sub

    End Class

End Namespace
