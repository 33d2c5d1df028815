' Stand-in for the maker's header panel library (cntHaedPanel, cntHaedPanel86), which the program
' links and which cannot be had. It shows the texts of mcntHP_NAME: 0 title, 1 name, 2 version,
' 3/4 store, 5/6 terminal, 7/8 staff, 11 printer.
Namespace cntHaedPanel

    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(11) As String

        Private mlblName(11) As Label

        Public Sub New()
            Dim intI As Integer
            For intI = 0 To 11
                mlblName(intI) = New Label
                mlblName(intI).AutoSize = True
                Controls.Add(mlblName(intI))
            Next
            mlblName(0).Font = New Font(Font.FontFamily, 14, FontStyle.Bold)
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            Dim intI As Integer
            For intI = 0 To 11
                mcntHP_NAME(intI) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            Dim intI As Integer
            Dim intX() As Integer = {8, 8, 8, 300, 370, 440, 510, 580, 640, 0, 0, 300}
            Dim intY() As Integer = {4, 36, 60, 36, 36, 36, 36, 36, 36, 0, 0, 60}
            For intI = 0 To 11
                mlblName(intI).Location = New Point(intX(intI), intY(intI))
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
            Refresh()
        End Sub

    End Class

End Namespace

Namespace cntHaedPanel86

    ''' <summary>The same panel, for the small screens.</summary>
    Public Class cntHeadPanel86
        Inherits cntHaedPanel.cntHeadPanel
    End Class

End Namespace
