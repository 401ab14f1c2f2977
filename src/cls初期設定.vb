Imports System.Xml.Serialization

''' <summary>
''' The settings file Setting.xml beside the program, one element a value.
''' </summary>
<XmlRoot("初期設定")>
Public Class cls初期設定
    Public Property Xml会社 As String
    Public Property Xml店舗 As String
    Public Property Xml名称 As String
    Public Property Xml端末 As String
    Public Property Xml端末名称 As String
    Public Property Xml担当者 As String
    Public Property Xml複数起動 As String
    ''' <summary>Connection string: Data Source=host:port/service;User Id=..;Password=..</summary>
    Public Property Xmlオラクル As String
    Public Property XmlCSV_READ_PATH As String
    Public Property XmlCSV_READ_PATHLast As String
    Public Property XmlCSV_READ_Last As String
    Public Property XmlCSV_WRITE_PATH As String
    Public Property XmlCSV_WRITE_PATHLast As String
    ''' <summary>1: the CSV dialog opens in the folder of the last export.</summary>
    Public Property XmlCSV_WRITE_Last As String
    Public Property XmlEXCEL_PATH As String
    Public Property XmlPDF_PATH As String
    ''' <summary>Folder of the log files, relative to the program's folder unless rooted.</summary>
    Public Property XmlLOG_PATH As String
    ''' <summary>1: write the log.</summary>
    Public Property XmlLOG As String
    Public Property Xml端末Level As String
    Public Property Xml担当Level As String
    Public Property XmlメンテMode As String
    Public Property Xml実行チェック As String
    Public Property XmlSuperPassWord As String
    Public Property XmlPrintNo As String
    Public Property Xml検索 As String
    Public Property XmlTotalPage As String
End Class
