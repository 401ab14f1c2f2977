Imports Oracle.DataAccess.Client

''' <summary>
''' The staff master TANTO.
''' </summary>
Public Class clsTANTO

    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB
    Public mintKAISYA As Integer
    Public mlngCD As Long
    ''' <summary>The rows of the last fncSQL_DataTable_EXEC.</summary>
    Public mDBTable As DataTable
    ''' <summary>Captions of the list's columns, indexes 2 to 23 in the order of its SELECT.</summary>
    Public mudtItemNM(23) As String
    ''' <summary>The name found by fncTANTO_Check, empty when there is none.</summary>
    Public mstrTANTO_Name As String

    ''' <summary>
    ''' Fills dt with CD, CDNM (code and name) and NM of company mintKAISYA's staff in code order.
    ''' </summary>
    Public Function fncSQL_DataTable_DataGridIndex_Get(dt As DataTable) As Boolean
        dt.Clear()
        Return mobjcommDB.pfcSQL_Fill(mcnnMate, "SELECT CD, TO_CHAR(CD, 'FM00000') || ' ' || NVL(NM, ' ') AS CDNM, NVL(NM, ' ') AS NM FROM TANTO WHERE KAISYA = :KAISYA ORDER BY CD", dt, "KAISYA", mintKAISYA)
    End Function

    Public Function fncSQL_DataTable_EXEC(strSQL As String) As Boolean
        mDBTable = New DataTable
        Return mobjcommDB.pfcSQL_Fill(mcnnMate, strSQL, mDBTable)
    End Function

    Public Sub sub_IDNM()
        Dim strNM() As String = {"コード", "名称", "カナ", "店舗", "暗証番号", "開店", "売上", "返品", "取消", "点検", "精算", "ジャーナル",
                                 "両替", "Ｘレポート", "日報", "値引", "売価変更", "小計", "管理", "レベル", "退職日", "給与"}
        strNM.CopyTo(mudtItemNM, 2)
    End Sub

    ''' <summary>
    ''' Puts the name of staff mlngCD of company mintKAISYA into mstrTANTO_Name.
    ''' </summary>
    Public Function fncTANTO_Check() As Boolean
        Dim dt As New DataTable
        mstrTANTO_Name = ""
        If mobjcommDB.pfcSQL_Fill(mcnnMate, "SELECT NM FROM TANTO WHERE KAISYA = :KAISYA AND CD = :CD", dt, "KAISYA", mintKAISYA, "CD", mlngCD) AndAlso dt.Rows.Count > 0 Then
            mstrTANTO_Name = dt.Rows(0)("NM").ToString
        End If
        Return mstrTANTO_Name <> ""
    End Function

End Class
