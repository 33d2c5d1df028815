''' <summary>The print form of the suite's report programs; this program only creates it.</summary>
Public Class mFrmRptPrint
End Class
