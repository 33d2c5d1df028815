' Stand-in for the maker's payables library (clsKaikake), which the program links and which cannot be
' had: the carry-forward rows of SITZT and the payment schedules of HARAI, written on the shared
' connection inside the caller's transaction.
Namespace clsKaikake

    Public Structure SITZT_Key
        Public intS_DATE As Integer
        Public intTENPO As Integer
        Public intKUBN As Integer
        Public intSIIRE As Integer
        Public intSEQ As Integer
        Public intDDATE As Integer
        Public intDENP As Integer
    End Structure

    Public Structure SITZT_Data
        Public lngZAN As Long
        Public decTAXKIN As Decimal
    End Structure

    Public Class clsSITZ
        Inherits clsMaster.clsDBBase

        Public mtrnOracle As NpgsqlTransaction
        Public mintKaisya As Integer
        Public mudtKey As SITZT_Key
        Public mudtT As SITZT_Data
        Public mlngTANTO As Long
        Public mintTNMTNO As Integer
        Public mstrPGMID As String

        Public Sub subSITZT_Work_clear()
            mudtKey = New SITZT_Key
            mudtT = New SITZT_Data
        End Sub

        ''' <summary>Writes the row of mudtKey and mudtT; intNo, the caller's row number, is not stored.</summary>
        Public Function Fnc買掛繰越(ByVal intNo As Integer) As Boolean
            With mudtKey
                Return clsCommDB.fncExec(mcnnMate, "INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, SEQ, DDATE, DENP, ZAN, TAXKIN, TANTO, TNMTNO, PGMID) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12)",
                    mintKaisya, .intS_DATE, .intTENPO, .intKUBN, .intSIIRE, .intSEQ, .intDDATE, .intDENP, CDec(mudtT.lngZAN), mudtT.decTAXKIN, mlngTANTO, mintTNMTNO, mstrPGMID)
            End With
        End Function

        ''' <summary>Deletes what the carry-forward wrote (KUBN 0 and 20) from intDate on; slips stay.</summary>
        Public Function Fnc買掛更新以後データ削除(ByVal intTenpo_S As Integer, ByVal intTenpo_E As Integer, ByVal intSiire As Integer, ByVal intDate As Integer) As Boolean
            Return clsCommDB.fncExec(mcnnMate, "DELETE FROM SITZT WHERE KAISYA = @p0 AND TENPO BETWEEN @p1 AND @p2 AND SIIRE = @p3 AND KUBN IN (0, 20) AND S_DATE >= @p4",
                mintKaisya, intTenpo_S, intTenpo_E, intSiire, intDate)
        End Function
    End Class

    Public Class clsHARAI
        Inherits clsMaster.clsDBBase

        Public mtrnOracle As NpgsqlTransaction
        Public mintKAISYA As Integer
        Public mintHDATE As Integer
        Public mintSDATE As Integer
        Public mintSIIRE As Integer
        Public mintSEQ As Integer
        Public mintTENPO As Integer
        Public mdecZENZAN As Decimal
        Public mdecSDKEI As Decimal
        Public mdecTAX As Decimal
        Public mdecHARAI As Decimal
        Public mdecADDTAX As Decimal
        Public mdecZAN As Decimal
        Public mdecZENHARAI As Decimal
        Public mstrMEMO1 As String
        Public mstrMEMO2 As String
        Public mintTNMTNO As Integer
        Public mstrPGMID As String

        Public Function Fnc買掛支払予定_新規() As Boolean
            Return clsCommDB.fncExec(mcnnMate, "INSERT INTO HARAI (KAISYA, HDATE, SDATE, SIIRE, SEQ, TENPO, ZENZAN, SDKEI, TAX, HARAI, ADDTAX, ZAN, ZENHARAI, MEMO1, MEMO2, TNMTNO, PGMID) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16)",
                mintKAISYA, mintHDATE, mintSDATE, mintSIIRE, mintSEQ, mintTENPO, mdecZENZAN, mdecSDKEI, mdecTAX, mdecHARAI, mdecADDTAX, mdecZAN, mdecZENHARAI, mstrMEMO1, mstrMEMO2, mintTNMTNO, mstrPGMID)
        End Function

        ''' <summary>The balance already scheduled on the payment date mintHDATE by closings before mintSDATE.</summary>
        Public Function Fnc買掛支払予定_入金残() As Decimal
            Dim dtb As DataTable = clsCommDB.fncTable(mcnnMate, "SELECT COALESCE(SUM(ZAN), 0) AS ZAN FROM HARAI WHERE KAISYA = @p0 AND SIIRE = @p1 AND HDATE = @p2 AND SDATE < @p3",
                mintKAISYA, mintSIIRE, mintHDATE, mintSDATE)
            Return CDec(dtb.Rows(0)("ZAN"))
        End Function

        ''' <summary>Deletes the supplier's payment schedules from intDate on in the store range.</summary>
        Public Function Fnc買掛支払予定_削除(ByVal intTenpo_S As Integer, ByVal intTenpo_E As Integer, ByVal intSiire As Integer, ByVal intDate As Integer) As Boolean
            Return clsCommDB.fncExec(mcnnMate, "DELETE FROM HARAI WHERE KAISYA = @p0 AND TENPO BETWEEN @p1 AND @p2 AND SIIRE = @p3 AND SDATE >= @p4",
                mintKAISYA, intTenpo_S, intTenpo_E, intSiire, intDate)
        End Function
    End Class

End Namespace
