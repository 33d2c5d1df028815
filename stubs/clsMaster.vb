' Stand-in for the maker's master-data library (clsMaster), which the program links and which cannot
' be had: stores, suppliers, system, other names and tax master, read from PostgreSQL on the shared
' connection; department, item and the master look-up form hold only the fields the program sets.
Namespace clsMaster

    Public MustInherit Class clsDBBase
        Public mcnnMate As NpgsqlConnection
        Public mobjcommDB As clsCommDB.clsCommDB
    End Class

    Public Class clsTenpo
        Inherits clsDBBase

        Public mintKAISYA As Integer

        ''' <summary>Runs the caller's SQL into dtb; False when it fails.</summary>
        Public Function pfcSQL_DataTable_EXEC(ByVal strSQL As String, ByVal dtb As DataTable) As Boolean
            Try
                clsCommDB.fncFill(mcnnMate, dtb, strSQL)
                Return True
            Catch ex As NpgsqlException
                Return False
            End Try
        End Function

        ''' <summary>The company's stores from intFrom to intTo, as TENPOCD and TENPONM.</summary>
        Public Function Fnc店舗をDataTableへ(ByVal dtb As DataTable, ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            clsCommDB.fncFill(mcnnMate, dtb, "SELECT CD AS TENPOCD, NAME AS TENPONM FROM TENPO WHERE KAISYA = @p0 AND CD BETWEEN @p1 AND @p2 ORDER BY CD", mintKAISYA, intFrom, intTo)
            Return True
        End Function
    End Class

    Public Structure SIIRE_Data
        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mintTAXKUBN As Integer
        Public mintTAXCOMP As Integer
        Public mintSITE1 As Integer
        Public mintSITE2 As Integer
        Public mintSITE3 As Integer
        Public mintSITE4 As Integer
        Public mintSITE5 As Integer
        Public mintSITE6 As Integer
    End Structure

    Public Class clsSiire
        Inherits clsDBBase

        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mstrSIIRE_Name As String
        Public mudtSIIRE(0) As SIIRE_Data

        Private Function fncRow(ByVal intKaisya As Integer, ByVal intCD As Integer) As DataRow
            Dim dtb As DataTable = clsCommDB.fncTable(mcnnMate, "SELECT * FROM SIIRE WHERE KAISYA = @p0 AND CD = @p1", intKaisya, intCD)
            If dtb.Rows.Count = 0 Then Return Nothing
            Return dtb.Rows(0)
        End Function

        ''' <summary>True when the supplier mintCD exists; its name goes to mstrSIIRE_Name.</summary>
        Public Function fncSIIRE_Check() As Boolean
            Dim dr As DataRow = fncRow(mintKAISYA, mintCD)
            mstrSIIRE_Name = ""
            If dr Is Nothing Then Return False
            mstrSIIRE_Name = CStr(dr("NAME"))
            Return True
        End Function

        ''' <summary>The company's suppliers from intFrom to intTo into dtb, column SIIRE.</summary>
        Public Function FncSIIRE範囲_取得(ByVal dtb As DataTable, ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Try
                dtb.Clear()
                clsCommDB.fncFill(mcnnMate, dtb, "SELECT CD AS SIIRE FROM SIIRE WHERE KAISYA = @p0 AND CD BETWEEN @p1 AND @p2 ORDER BY CD", mintKAISYA, intFrom, intTo)
                Return True
            Catch ex As NpgsqlException
                Return False
            End Try
        End Function

        Public Sub sub_Clear_All()
            mudtSIIRE(0) = New SIIRE_Data
        End Sub

        ''' <summary>Reads the supplier of mudtSIIRE(0) into it.</summary>
        Public Function fnc仕入先_get() As Boolean
            Dim dr As DataRow = fncRow(mudtSIIRE(0).mintKAISYA, mudtSIIRE(0).mintCD)
            If dr Is Nothing Then Return False
            With mudtSIIRE(0)
                .mintTAXKUBN = CInt(dr("TAXKUBN"))
                .mintTAXCOMP = CInt(dr("TAXCOMP"))
                .mintSITE1 = CInt(dr("SITE1"))
                .mintSITE2 = CInt(dr("SITE2"))
                .mintSITE3 = CInt(dr("SITE3"))
                .mintSITE4 = CInt(dr("SITE4"))
                .mintSITE5 = CInt(dr("SITE5"))
                .mintSITE6 = CInt(dr("SITE6"))
            End With
            Return True
        End Function

        ''' <summary>Which of the supplier's closing days 1-6 is intDay; 0 for none.</summary>
        Public Function Fnc締日のチェック(ByVal intDay As Integer) As Integer
            Dim dr As DataRow = fncRow(mudtSIIRE(0).mintKAISYA, mudtSIIRE(0).mintCD)
            Dim intI As Integer
            If dr Is Nothing Then Return 0
            For intI = 1 To 6
                If CInt(dr("SIME" & intI)) = intDay Then Return intI
            Next
            Return 0
        End Function
    End Class

    Public Structure SYSTM_Data
        Public mintKAISYA As Integer
        Public mintHAJIME As Integer
        Public mintSIME As Integer
    End Structure

    Public Class clsSystm
        Inherits clsDBBase

        Public mudtSYSTM(0) As SYSTM_Data

        Public Sub subシステム_Clear_All()
            mudtSYSTM(0) = New SYSTM_Data
        End Sub

        ''' <summary>Reads the company's fiscal start month and closing day.</summary>
        Public Function fncシステム_get() As Boolean
            Dim dtb As DataTable = clsCommDB.fncTable(mcnnMate, "SELECT HAJIME, SIME FROM SYSTM WHERE KAISYA = @p0", mudtSYSTM(0).mintKAISYA)
            If dtb.Rows.Count = 0 Then Return False
            mudtSYSTM(0).mintHAJIME = CInt(dtb.Rows(0)("HAJIME"))
            mudtSYSTM(0).mintSIME = CInt(dtb.Rows(0)("SIME"))
            Return True
        End Function
    End Class

    Public Structure SNAME_Data
        Public mintKAISYA As Integer
        Public mintMAIN As Integer
        Public mlngSUB As Long
        Public mdecVALUE1 As Decimal
    End Structure

    Public Class clsSname
        Inherits clsDBBase

        Public mudtSNAME(0) As SNAME_Data

        ''' <summary>Reads VALUE1 of the other name (company, main, sub).</summary>
        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                Dim dtb As DataTable = clsCommDB.fncTable(mcnnMate, "SELECT VALUE1 FROM SNAME WHERE KAISYA = @p0 AND MAIN = @p1 AND SUB = @p2", .mintKAISYA, .mintMAIN, .mlngSUB)
                If dtb.Rows.Count = 0 Then Return False
                .mdecVALUE1 = CDec(dtb.Rows(0)("VALUE1"))
            End With
            Return True
        End Function
    End Class

    Public Class clsTaxMF
        Inherits clsDBBase

        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mintZDATE As Integer
        Public mdecRITU1 As Decimal
        Public mdecRITU2 As Decimal

        ''' <summary>Reads the change date and the rates before and from it.</summary>
        Public Function fncTAXMF_Check() As Boolean
            Dim dtb As DataTable = clsCommDB.fncTable(mcnnMate, "SELECT ZDATE, RITU1, RITU2 FROM TAXMF WHERE KAISYA = @p0 AND CD = @p1", mintKAISYA, mintCD)
            If dtb.Rows.Count = 0 Then Return False
            mintZDATE = CInt(dtb.Rows(0)("ZDATE"))
            mdecRITU1 = CDec(dtb.Rows(0)("RITU1"))
            mdecRITU2 = CDec(dtb.Rows(0)("RITU2"))
            Return True
        End Function
    End Class

    Public Class clsBumon
        Inherits clsDBBase
    End Class

    Public Class clsSyohn
        Inherits clsDBBase
    End Class

    Public Class mFrmMs_Get
        Public mcnnMate As NpgsqlConnection
    End Class

End Namespace
