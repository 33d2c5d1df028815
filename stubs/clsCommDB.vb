' Stand-in for the maker's common library (clsCommDB), which the program links and which cannot be
' had: the settings file INI\初期設定.xml, the database connection (PostgreSQL through Npgsql), the
' clock of the database, the messages, the log, the sequence and the CSV file dialog.
Imports System.IO
Imports System.Xml.Serialization

Namespace clsCommDB

    ''' <summary>The settings file: every field a text, as it is written.</summary>
    Public Structure XmlInit
        Public Xml会社 As String
        Public Xml店舗 As String
        Public Xml名称 As String
        Public Xml端末 As String
        Public Xml端末名称 As String
        Public Xml担当者 As String
        Public Xml複数起動 As String
        Public Xmlオラクル As String
        Public XmlCSV_READ_PATH As String
        Public XmlCSV_READ_PATHLast As String
        Public XmlCSV_READ_Last As String
        Public XmlCSV_WRITE_PATH As String
        Public XmlCSV_WRITE_PATHLast As String
        Public XmlCSV_WRITE_Last As String
        Public XmlEXCEL_PATH As String
        Public XmlPDF_PATH As String
        Public XmlLOG_PATH As String
        Public XmlLOG As String
        Public Xml端末Level As String
        Public Xml担当Level As String
        Public XmlメンテMode As String
        Public Xml実行チェック As String
        Public XmlSuperPassWord As String
        Public XmlPrintNo As String
        Public Xml検索 As String
        Public Xml処理店舗 As String
        Public Xmlプリンター As String
        Public Xml週開始曜日 As String
    End Structure

    Public Class clsCommDB

        Public mstrPATH As String
        Public Xml初期設定 As XmlInit
        Public mcnnMate As NpgsqlConnection

        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String
        Public mintSirtzSEQ_999 As Integer

        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer

        Private Const C_INI_File As String = "\INI\初期設定.xml"
        Private mserializer As New XmlSerializer(GetType(XmlInit))
        Private mShift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

        ''' <summary>Reads the settings file; False when it is missing or unreadable.</summary>
        Public Function pfc共通開始(ByVal objPara As Object) As Boolean
            Try
                Using rea As New StreamReader(mstrPATH & C_INI_File, mShift_JIS)
                    Xml初期設定 = CType(mserializer.Deserialize(rea), XmlInit)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the settings back.</summary>
        Public Sub psb共通終了()
            Using wri As New StreamWriter(mstrPATH & C_INI_File, False, mShift_JIS)
                mserializer.Serialize(wri, Xml初期設定)
            End Using
        End Sub

        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New NpgsqlConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub pfcGetSysdate()
            Dim dtb As DataTable = mdlDB.fncTable(mcnnMate, "SELECT TO_CHAR(NOW(), 'YYYYMMDD') AS D, TO_CHAR(NOW(), 'HH24MISS') AS T")
            mintSYSDATE = CInt(dtb.Rows(0)("D"))
            mintSYSDATE_Time = CInt(dtb.Rows(0)("T"))
        End Sub

        ''' <summary>mstrMsg_1 is the first message numbered from intFrom to intTo.</summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Dim dtb As DataTable = mdlDB.fncTable(mcnnMate, "SELECT MSG FROM MSG WHERE NO BETWEEN @p0 AND @p1 ORDER BY NO", intFrom, intTo)
            If dtb.Rows.Count = 0 Then
                mstrMsg_1 = ""
                Return False
            End If
            mstrMsg_1 = CStr(dtb.Rows(0)("MSG"))
            Return True
        End Function

        ''' <summary>Adds a dated line to the log file of the settings' log folder.</summary>
        Public Sub psbログ出力(ByVal strText As String)
            Dim strDir As String = Xml初期設定.XmlLOG_PATH
            If Not Path.IsPathRooted(strDir) Then strDir = mstrPATH & "\" & strDir
            Directory.CreateDirectory(strDir)
            File.AppendAllText(strDir & "\" & Xml初期設定.XmlLOG, Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & strText & vbCrLf)
        End Sub

        Public Sub pfcGetSirtzSEQ_999()
            mintSirtzSEQ_999 = CInt(mdlDB.fncTable(mcnnMate, "SELECT NEXTVAL('SIRTZ_SEQ') AS SEQ").Rows(0)("SEQ"))
        End Sub

        ''' <summary>
        ''' Asks for the file to write. Status 0 chosen, 1 cancelled, 2 another extension than
        ''' mstrCSV_Write_Filter_Chk.
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                ElseIf UCase(Path.GetExtension(dlg.FileName)) <> UCase(mstrCSV_Write_Filter_Chk) Then
                    mintCSV_Write_Status = 2
                Else
                    mstrCSV_Write_File_Name = dlg.FileName
                    mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)
                    mintCSV_Write_Status = 0
                End If
            End Using
        End Sub

        ''' <summary>Writes a line to the chosen file, appending when blnAppend is True.</summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strText As String) As Boolean
            Try
                Using wri As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, mShift_JIS)
                    wri.WriteLine(strText)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

    ''' <summary>Runs SQL on the shared connection, with @p0, @p1 … as the values given.</summary>
    Public Module mdlDB

        Private Function fncCommand(ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal objValue() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(strSQL, cnn)
            Dim intI As Integer
            For intI = 0 To UBound(objValue)
                cmd.Parameters.AddWithValue("p" & intI, objValue(intI))
            Next
            Return cmd
        End Function

        Public Function fncTable(ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal ParamArray objValue() As Object) As DataTable
            Dim dtb As New DataTable
            fncFill(cnn, dtb, strSQL, objValue)
            Return dtb
        End Function

        Public Sub fncFill(ByVal cnn As NpgsqlConnection, ByVal dtb As DataTable, ByVal strSQL As String, ByVal ParamArray objValue() As Object)
            Using cmd As NpgsqlCommand = fncCommand(cnn, strSQL, objValue)
                Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                    dtb.Load(rdr)
                End Using
            End Using
        End Sub

        ''' <summary>True when the statement ran; a failure is left for the caller's transaction.</summary>
        Public Function fncExec(ByVal cnn As NpgsqlConnection, ByVal strSQL As String, ByVal ParamArray objValue() As Object) As Boolean
            Try
                Using cmd As NpgsqlCommand = fncCommand(cnn, strSQL, objValue)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As NpgsqlException
                Return False
            End Try
        End Function

    End Module

End Namespace
