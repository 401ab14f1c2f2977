Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports Oracle.DataAccess.Client

''' <summary>
''' What every screen of the program shares: the settings, the connection, the save dialog for
''' CSV and PDF files, the log and the messages.
''' </summary>
Public Class clsCommDB

    ''' <summary>The program's folder, where the settings file lies.</summary>
    Public mstrPATH As String
    Public Xml初期設定 As cls初期設定
    Private mstrXmlFile As String

    Public mcnnMate As OracleConnection
    ''' <summary>The database's date (yyyymmdd) and time (hhmmss), set by pfcGetSysdate.</summary>
    Public mintSYSDATE As Integer
    Public mintSYSDATE_Time As Integer

    Public mstrCSV_Write_Title As String
    Public mstrCSV_Write_Path As String
    Public mstrCSV_Write_Name As String
    Public mstrCSV_Write_Filter As String
    Public mstrCSV_Write_Filter_Chk As String
    Public mstrCSV_Write_File_Name As String
    ''' <summary>0 chosen, 1 cancelled, 2 not ending in mstrCSV_Write_Filter_Chk, 9 error.</summary>
    Public mintCSV_Write_Status As Integer

    Public mstrMsg_1 As String

    Private Shared ReadOnly mencSJIS As Encoding = Encoding.GetEncoding("shift_jis")

    ''' <summary>
    ''' Reads the settings file (Setting.xml when strXmlName is Nothing) in mstrPATH.
    ''' </summary>
    Public Function pfc共通開始(ByVal strXmlName As String) As Boolean
        mstrXmlFile = Path.Combine(mstrPATH, If(strXmlName, "Setting.xml"))
        Try
            Using sr As New StreamReader(mstrXmlFile)
                Xml初期設定 = New XmlSerializer(GetType(cls初期設定)).Deserialize(sr)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the settings back to the file that pfc共通開始 read.
    ''' </summary>
    Public Sub psb共通終了()
        Using sw As New StreamWriter(mstrXmlFile)
            Call New XmlSerializer(GetType(cls初期設定)).Serialize(sw, Xml初期設定)
        End Using
    End Sub

    Public Function pfcDBOpen() As Boolean
        Try
            mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs strSQL on cnn and adds its rows to dt. objParam holds the parameters' names and values
    ''' in turn. An error is shown and gives False.
    ''' </summary>
    Public Function pfcSQL_Fill(cnn As OracleConnection, strSQL As String, dt As DataTable, ParamArray objParam() As Object) As Boolean
        Try
            Dim cmd As New OracleCommand(strSQL, cnn)
            For intCnt As Integer = 0 To UBound(objParam) Step 2
                cmd.Parameters.Add(objParam(intCnt), objParam(intCnt + 1))
            Next
            Call New OracleDataAdapter(cmd).Fill(dt)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "データベースエラー")
            Return False
        End Try
    End Function

    Public Sub pfcGetSysdate()
        Dim dt As New DataTable
        If pfcSQL_Fill(mcnnMate, "SELECT TO_CHAR(CURRENT_TIMESTAMP, 'YYYYMMDD') AS YMD, TO_CHAR(CURRENT_TIMESTAMP, 'HH24MISS') AS HMS FROM DUAL", dt) Then
            mintSYSDATE = dt.Rows(0)("YMD")
            mintSYSDATE_Time = dt.Rows(0)("HMS")
        End If
    End Sub

    ''' <summary>
    ''' The save dialog for CSV and PDF files; sets mstrCSV_Write_File_Name, the folder in
    ''' mstrCSV_Write_Path and mintCSV_Write_Status.
    ''' </summary>
    Public Function pfcCSV_Write_Main() As Integer
        Try
            Using dlg As New SaveFileDialog With {.Title = mstrCSV_Write_Title, .InitialDirectory = mstrCSV_Write_Path,
                                                  .FileName = mstrCSV_Write_Name, .Filter = mstrCSV_Write_Filter}
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                ElseIf Not dlg.FileName.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                    mintCSV_Write_Status = 2
                Else
                    mstrCSV_Write_File_Name = dlg.FileName
                    mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)
                    mintCSV_Write_Status = 0
                End If
            End Using
        Catch ex As Exception
            mintCSV_Write_Status = 9
        End Try
        Return mintCSV_Write_Status
    End Function

    ''' <summary>
    ''' Writes strLine as one line of mstrCSV_Write_File_Name: blnAppend False starts the file,
    ''' True adds to it. False when the file cannot be written; the log names strPGMID.
    ''' </summary>
    Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnAppend As Boolean, ByVal strLine As String) As Boolean
        Try
            Using sw As New StreamWriter(mstrCSV_Write_File_Name, blnAppend, mencSJIS)
                sw.WriteLine(strLine)
            End Using
            Return True
        Catch ex As Exception
            psbログ出力(strPGMID & "," & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a dated line to the day's log file in XmlLOG_PATH, when XmlLOG is 1.
    ''' </summary>
    Public Sub psbログ出力(ByVal strLog As String)
        If Xml初期設定.XmlLOG <> "1" Then Exit Sub
        Dim strDir As String = Path.Combine(mstrPATH, Xml初期設定.XmlLOG_PATH)
        Directory.CreateDirectory(strDir)
        File.AppendAllText(Path.Combine(strDir, Format(Now, "yyyyMMdd") & ".log"), Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strLog & vbCrLf, mencSJIS)
    End Sub

    ''' <summary>
    ''' Reads the messages numbered intFrom to intTo into mstrMsg_1, one a line. False when there
    ''' is none.
    ''' </summary>
    Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
        Dim dt As New DataTable
        If Not pfcSQL_Fill(mcnnMate, "SELECT MSGNM FROM MSG WHERE MSGNO BETWEEN :FROMNO AND :TONO ORDER BY MSGNO", dt, "FROMNO", intFrom, "TONO", intTo) Then Return False
        mstrMsg_1 = String.Join(vbCrLf, From row As DataRow In dt.Rows Select strMsg = row("MSGNM").ToString)
        Return dt.Rows.Count > 0
    End Function

End Class
