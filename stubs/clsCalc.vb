' Stand-in for the maker's calculation library (clsCalc), which the program links and which cannot
' be had: the tax calculation and the month ranges of the fiscal calendar. No database.
Namespace clsCalc

    Public Class clsTax
        Public mdecTAXOutData As Decimal
        ''' <summary>Rounding of the tax: 0 cut, 1 round, 2 up.</summary>
        Public mintInType As Integer
        ''' <summary>Decimal places kept.</summary>
        Public mintInKeta As Integer
        ''' <summary>Rate in percent.</summary>
        Public mintTAX As Integer
        Public mdecTAXInData As Decimal

        ''' <summary>mdecTAXInData is mdecTAXOutData with its tax added.</summary>
        Public Sub subTAXIN()
            Dim decScale As Decimal = CDec(10 ^ mintInKeta)
            Dim decTax As Decimal = mdecTAXOutData * mintTAX / 100 * decScale
            Select Case mintInType
                Case 1
                    decTax = Math.Round(decTax, MidpointRounding.AwayFromZero)
                Case 2
                    decTax = Math.Sign(decTax) * Math.Ceiling(Math.Abs(decTax))
                Case Else
                    decTax = Math.Truncate(decTax)
            End Select
            mdecTAXInData = mdecTAXOutData + decTax / decScale
        End Sub
    End Class

    Public Class cls日付管理
        Public mint期首 As Integer
        Public mint締日 As Integer
        Public mintStart年月度 As Integer
        Public mintEnd年月度 As Integer
        Public mintStart月日付 As Integer
        Public mintEnd月日付 As Integer

        ''' <summary>
        ''' The first and last day (yyyymmdd) of the months mintStart年月度 to mintEnd年月度 (yyyymm), each
        ''' month ending on the closing day mint締日 (99 or above the month's last day: month end).
        ''' </summary>
        Public Function Fnc年月範囲取得() As Boolean
            mintStart月日付 = CInt(Format(fnc締日(DateSerial(mintStart年月度 \ 100, mintStart年月度 Mod 100 - 1, 1)).AddDays(1), "yyyyMMdd"))
            mintEnd月日付 = CInt(Format(fnc締日(DateSerial(mintEnd年月度 \ 100, mintEnd年月度 Mod 100, 1)), "yyyyMMdd"))
            Return True
        End Function

        Private Function fnc締日(ByVal dtmMonth As Date) As Date
            Dim intDays As Integer = Date.DaysInMonth(dtmMonth.Year, dtmMonth.Month)
            Return New Date(dtmMonth.Year, dtmMonth.Month, Math.Min(If(mint締日 = 0, 99, mint締日), intDays))
        End Function
    End Class

End Namespace
