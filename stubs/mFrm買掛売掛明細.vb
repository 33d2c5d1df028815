' Stand-in for the maker's payables query (Frm買掛売掛明細), which the program links and which cannot
' be had. It keeps the query's work rows (KAURKAN) and, without showing itself, sums the payables rows
' (SITZT) per supplier of the work rows into gudtOutTable_1.
Namespace Frm買掛売掛明細

    Public Structure ParaHint
        Public strHinto As String
    End Structure

    Public Structure Para基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        Public intGroup As Integer
    End Structure

    Public Structure ParaGet
        Public blnGetFlag As Boolean
    End Structure

    Public Class mFrm買掛売掛明細

        Public gcnnMate As NpgsqlConnection
        Public gobjCommDB As clsCommDB.clsCommDB
        Public mtrnOracle As NpgsqlTransaction
        Public gintIni会社 As Integer

        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gblnFrmDisp As Boolean
        Public gblnKAZanGetEDateIN As Boolean
        Public gblnKubn20_Out As Boolean
        Public gblnCancel As Boolean
        Public gParaヒント(10) As ParaHint
        Public gPara基本(10) As Para基本
        Public gPara取得(50) As ParaGet
        Public gPara明細(20) As ParaGet
        Public gudtOutTable_1 As New DataTable

        ' The store and terminal whose work rows the query reads.
        Private mintTenpo As Integer
        Private mintTnmtno As Integer

        Public Function FncKAURkan_Delete(ByVal intTenpo As Integer, ByVal intTnmtno As Integer) As Boolean
            mintTenpo = intTenpo
            mintTnmtno = intTnmtno
            Return clsCommDB.fncExec(gcnnMate, "DELETE FROM KAURKAN WHERE KAISYA = @p0 AND TENPO = @p1 AND TNMTNO = @p2", gintIni会社, intTenpo, intTnmtno)
        End Function

        Public Function FncKAURKAN_KaInsert(ByVal intTenpo As Integer, ByVal intTnmtno As Integer, ByVal intSiire As Integer, ByVal intTenpo_F As Integer, ByVal intTenpo_T As Integer, ByVal intDate_F As Integer, ByVal intDate_T As Integer) As Boolean
            Return clsCommDB.fncExec(gcnnMate, "INSERT INTO KAURKAN (KAISYA, TENPO, TNMTNO, SIIRE, TENPO_F, TENPO_T, DATE_F, DATE_T) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                gintIni会社, intTenpo, intTnmtno, intSiire, intTenpo_F, intTenpo_T, intDate_F, intDate_T)
        End Function

        Public Sub subPara_new()
            ReDim gParaヒント(10)
            ReDim gPara基本(10)
            ReDim gPara取得(50)
            ReDim gPara明細(20)
            gblnKAZanGetEDateIN = False
            gblnKubn20_Out = False
        End Sub

        ''' <summary>
        ''' Runs the query (the screen itself is not replaced): per work row's supplier, the latest
        ''' carry-forward balance before its date-from (取得 31, 明細 1) and the rows posted after
        ''' that carry-forward up to its date-to (取得 32, 明細 2 purchases, 3 returns, 4 tax,
        ''' 6 payments, 15 the tax-exclusive amount of suppliers taxed per invoice).
        ''' </summary>
        Public Function ShowDialog() As DialogResult
            Dim strStore As String = ""
            Dim blnKuri As Boolean = gPara取得(31).blnGetFlag And gPara明細(1).blnGetFlag
            Dim blnZan As Boolean = gPara取得(32).blnGetFlag
            Dim strSQL As String

            If gPara基本(2).blnWhereFlag Then strStore = " AND Z.TENPO BETWEEN @p2 AND @p3"
            strSQL = "WITH K AS (SELECT W.SIIRE, W.TENPO_F, W.TENPO_T, W.DATE_F, W.DATE_T," _
                & " (SELECT MAX(Z.S_DATE) FROM SITZT Z WHERE Z.KAISYA = W.KAISYA AND Z.SIIRE = W.SIIRE AND Z.KUBN = 0" _
                & " AND Z.TENPO BETWEEN W.TENPO_F AND W.TENPO_T" & strStore & " AND Z.S_DATE < W.DATE_F) AS KDATE" _
                & " FROM KAURKAN W WHERE W.KAISYA = @p0 AND W.TENPO = @p1 AND W.TNMTNO = @p4)" _
                & " SELECT " & gParaヒント(7).strHinto & gParaヒント(4).strHinto & " K.SIIRE AS GSIIRE," _
                & fncSum(blnKuri, "CASE WHEN Z.KUBN = 0 AND Z.S_DATE = K.KDATE THEN Z.ZAN END") & " AS KA_KURI_KURI," _
                & fncSum(blnZan And gPara明細(2).blnGetFlag, "CASE WHEN Z.KUBN = 1 AND @Z THEN Z.KIN END") & " AS KA_ZZAN_SIIRE," _
                & fncSum(blnZan And gPara明細(3).blnGetFlag, "CASE WHEN Z.KUBN = 2 AND @Z THEN -Z.KIN END") & " AS KA_ZZAN_HENPIN," _
                & fncSum(blnZan And gPara明細(4).blnGetFlag, "CASE WHEN Z.KUBN = 1 AND @Z THEN Z.TAX WHEN Z.KUBN = 2 AND @Z THEN -Z.TAX WHEN Z.KUBN = 20 AND @Z AND NOT @p5 THEN Z.TAXKIN END") & " AS KA_ZZAN_TAX," _
                & fncSum(blnZan And gPara明細(6).blnGetFlag, "CASE WHEN Z.KUBN = 3 AND @Z THEN Z.KIN END") & " AS KA_ZZAN_HARAI," _
                & fncSum(blnZan And gPara明細(15).blnGetFlag, "CASE WHEN S.TAXKUBN = 0 AND Z.KUBN = 1 AND @Z THEN Z.KIN WHEN S.TAXKUBN = 0 AND Z.KUBN = 2 AND @Z THEN -Z.KIN END") & " AS KA_ZZAN_OUTDKEI" _
                & " FROM K LEFT JOIN SIIRE S ON S.KAISYA = @p0 AND S.CD = K.SIIRE" _
                & " LEFT JOIN SITZT Z ON Z.KAISYA = @p0 AND Z.SIIRE = K.SIIRE AND Z.TENPO BETWEEN K.TENPO_F AND K.TENPO_T" & strStore _
                & " GROUP BY K.SIIRE ORDER BY K.SIIRE"
            ' @Z: posted after the carry-forward date, up to date-to (that day too with gblnKAZanGetEDateIN).
            strSQL = Replace(strSQL, "@Z", "(Z.DDATE > COALESCE(K.KDATE, 0) AND (Z.DDATE < K.DATE_T OR (@p6 AND Z.DDATE = K.DATE_T)))")

            gblnCancel = False
            Try
                gudtOutTable_1 = clsCommDB.fncTable(gcnnMate, strSQL, gintIni会社, mintTenpo, gPara基本(2).lngFrom, gPara基本(2).lngTo,
                    mintTnmtno, gblnKubn20_Out, gblnKAZanGetEDateIN)
            Catch ex As NpgsqlException
                gblnCancel = True
            End Try
            Return If(gblnCancel, DialogResult.Cancel, DialogResult.OK)
        End Function

        Private Function fncSum(ByVal blnGet As Boolean, ByVal strExpr As String) As String
            If Not blnGet Then Return " 0"
            Return " COALESCE(SUM(" & strExpr & "), 0)"
        End Function

    End Class

End Namespace
