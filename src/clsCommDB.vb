Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports System.Data.OracleClient

Namespace clsCommDB
    ''' <summary>
    ''' The shared session: the settings file, the database connection, messages, the save dialog and
    ''' the CSV and log files.
    ''' </summary>
    Public Class clsCommDB

        ''' <summary>The settings, read from INI\初期設定.xml under mstrPATH. Every value is kept as text.</summary>
        Public Structure Xml初期設定Data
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
            Public Xml下代表示 As String
            Public XmlTotalPage As String
        End Structure

        Private Const C_初期設定_File As String = "\INI\初期設定.xml"
        Private ReadOnly Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
        Private ReadOnly serializer As New XmlSerializer(GetType(Xml初期設定Data))

        Public mstrPATH As String
        Public Xml初期設定 As Xml初期設定Data
        Public mcnnMate As OracleConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mstrMsg_1 As String
        Public mintPrintSEQ_999 As Integer

        Public mstrCSV_Write_Title As String
        Public mstrCSV_Write_Path As String
        Public mstrCSV_Write_Name As String
        Public mstrCSV_Write_Filter As String
        Public mstrCSV_Write_Filter_Chk As String
        Public mstrCSV_Write_File_Name As String
        Public mintCSV_Write_Status As Integer

        ''' <summary>Reads the settings file; False when it is missing or unreadable.</summary>
        Public Function pfc共通開始() As Boolean
            Try
                Using objReader As New StreamReader(mstrPATH & C_初期設定_File)
                    Xml初期設定 = CType(serializer.Deserialize(objReader), Xml初期設定Data)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the settings back to the file they were read from.</summary>
        Public Sub psb共通終了()
            Using objWriter As New StreamWriter(mstrPATH & C_初期設定_File, False)
                serializer.Serialize(objWriter, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Opens mcnnMate with the connection string of the setting Xmlオラクル.</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>The database's date (yyyyMMdd) and time (HHmmss).</summary>
        Public Sub pfcGetSysdate()
            Dim dtb As DataTable = fncSelect("SELECT TO_CHAR(SYSDATE, 'YYYYMMDD') AS D, TO_CHAR(SYSDATE, 'HH24MISS') AS T FROM DUAL")
            mintSYSDATE = CInt(dtb.Rows(0)("D"))
            mintSYSDATE_Time = CInt(dtb.Rows(0)("T"))
        End Sub

        ''' <summary>The first message from number intFrom to intTo into mstrMsg_1; False when there is none.</summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Dim dtb As DataTable = fncSelect("SELECT MSG FROM MSGMF WHERE CD BETWEEN :MSGFROM AND :MSGTO ORDER BY CD", _
                                             "MSGFROM", intFrom, "MSGTO", intTo)
            If dtb.Rows.Count = 0 Then Return False
            mstrMsg_1 = dtb.Rows(0)("MSG").ToString
            Return True
        End Function

        ''' <summary>Runs a SELECT on mcnnMate; the values come in pairs of bind name and value.</summary>
        Friend Function fncSelect(ByVal strSQL As String, ByVal ParamArray objParam() As Object) As DataTable
            Dim cmd As New OracleCommand
            Dim dtb As New DataTable
            cmd.CommandText = strSQL
            cmd.Connection = mcnnMate
            For i As Integer = 0 To objParam.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(objParam(i)), objParam(i + 1))
            Next
            Using dr = cmd.ExecuteReader()
                dtb.Load(dr)
            End Using
            Return dtb
        End Function

        ''' <summary>
        ''' The save dialog. mintCSV_Write_Status: 0 chosen, 1 cancelled, 2 the name does not end in
        ''' mstrCSV_Write_Filter_Chk, 9 the dialog failed.
        ''' </summary>
        Public Sub pfcCSV_Write_Main()
            Try
                Using dlg As New SaveFileDialog
                    dlg.Title = mstrCSV_Write_Title
                    If mstrCSV_Write_Path <> "" AndAlso Directory.Exists(mstrCSV_Write_Path) Then dlg.InitialDirectory = mstrCSV_Write_Path
                    dlg.FileName = mstrCSV_Write_Name
                    dlg.Filter = mstrCSV_Write_Filter
                    dlg.AddExtension = False
                    If dlg.ShowDialog() <> DialogResult.OK Then
                        mintCSV_Write_Status = 1
                        Return
                    End If
                    mstrCSV_Write_File_Name = dlg.FileName
                    mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)
                    If dlg.FileName.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                        mintCSV_Write_Status = 0
                    Else
                        mintCSV_Write_Status = 2
                    End If
                End Using
            Catch ex As Exception
                mintCSV_Write_Status = 9
            End Try
        End Sub

        ''' <summary>Writes one line and a line end, in Shift_JIS, to mstrCSV_Write_File_Name; a new file when blnAppend is False.</summary>
        Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strData As String) As Boolean
            Try
                Using objWriter As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, Shift_JIS)
                    objWriter.WriteLine(strData)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Appends the time, program, statement and error to ERR_yyyyMMdd.log under XmlLOG_PATH.</summary>
        Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String, ByVal ex As Exception)
            Try
                Directory.CreateDirectory(Xml初期設定.XmlLOG_PATH)
                File.AppendAllText(Path.Combine(Xml初期設定.XmlLOG_PATH, "ERR_" & Format(Now, "yyyyMMdd") & ".log"), _
                                   Format(Now, "yyyy/MM/dd HH:mm:ss") & strPGMID & vbCrLf & strSQL & vbCrLf & _
                                   If(ex Is Nothing, "", ex.ToString & vbCrLf), Shift_JIS)
            Catch
            End Try
        End Sub

    End Class
End Namespace
