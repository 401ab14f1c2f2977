''' <summary>
''' Values shared by the screens of the program, and the copies of the settings file.
''' </summary>
Public Module modGlobal

    Public gobjCommDB As New clsCommDB
    Public gobjTANTO As New clsTANTO
    ''' <summary>CD, CDNM and NM of the company's staff, for the code range drop-downs.</summary>
    Public gdtbTANTO As New DataTable
    ''' <summary>The list last fetched, for CSV and the report.</summary>
    Public gDBTable As New DataTable
    Public gcntFP As cntFkeyPanel86.cntFkeyPanel86
    ''' <summary>Captions of the list's columns, indexes 2 to 23.</summary>
    Public gudtItemNM() As String
    ''' <summary>1 on screen, 2 to the printer, 3 to a PDF file.</summary>
    Public gintPrintType As Integer
    Public gstrPGMID As String
    Public gstrVER As String
    Public gstrAPL_PATH As String
    ''' <summary>True while the connection was opened by this program, which then closes it.</summary>
    Public blnDBOpen As Boolean
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIniTotalPage As Integer

End Module
