Imports System.Reflection
Imports Oracle.DataAccess.Client

''' <summary>The form as a calling screen uses it: mode 0, picking one staff member.</summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class CallerTests
    Inherits UiFixture

    Private Shared Function NewPicker() As mFrmTANTO_OUT
        Dim frm As New mFrmTANTO_OUT With {.mintInMaster = 7, .mintInMode = 0, .mintInKaisya = 1}
        For intCnt As Integer = 1 To 50
            frm.mblnIn有効(intCnt) = True
        Next
        Return frm
    End Function

    ''' <summary>Makes row intRow current and raises the grid's event as the mouse or keyboard does.</summary>
    Private Shared Sub OnRow(frm As Form, intRow As Integer, strEvent As String, e As EventArgs)
        Dim dgv As DataGridView = Find(Of DataGridView)(frm, "dgvBody")
        dgv.CurrentCell = dgv.Rows(intRow).Cells(0)
        GetType(DataGridView).GetMethod(strEvent, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(dgv, {e})
    End Sub

    <Test>
    Public Sub F12HandsThePickedStaffToTheCaller()
        Dim cnn As New OracleConnection(Settings.Root.Element("Xmlオラクル").Value)
        cnn.Open()
        Dim frm As mFrmTANTO_OUT = NewPicker()
        frm.mcnnMate = cnn
        frm.mblnIn有効(0) = True
        Run(Sub() frm.ShowDialog(),
            Sub(frmShown)
                Assert.AreEqual("担当者マスタ検索（　一覧表示　）(Ver 1.0.0.0)", Find(Of Label)(frmShown, "lblTITLE").Text)
                Assert.AreEqual(46, ListedCodes(frmShown).Length)
                Dim cntFP As cntFkeyPanel86.cntFkeyPanel86 = Find(Of cntFkeyPanel86.cntFkeyPanel86)(frmShown, "CntFP")
                Assert.AreEqual({True, False, False, False, False}, {12, 5, 6, 7, 8}.Select(Function(n) cntFP.mcntFPintF_FUNC(n)))
                Find(Of DataGridView)(frmShown, "dgvBody").CurrentCell = Find(Of DataGridView)(frmShown, "dgvBody").Rows(3).Cells(0)
                Press(frmShown, Keys.F12)
            End Sub)
        Assert.IsTrue(frm.mblnOutFlag)
        Assert.AreEqual(12, frm.mlngOutCD)
        Assert.AreEqual("山本次郎", frm.mstrOutNM)
        Assert.AreEqual(ConnectionState.Open, cnn.State)
        cnn.Close()
    End Sub

    <Test>
    Public Sub DoubleClickEnterOrClickOnTheCodePicksTheRow()
        Dim acts As New Dictionary(Of String, Action(Of Form)) From {
            {"double-click", Sub(f) OnRow(f, 4, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 4))},
            {"Enter", Sub(f) OnRow(f, 4, "OnKeyDown", New KeyEventArgs(Keys.Enter))},
            {"click on the code", Sub(f) OnRow(f, 4, "OnCellContentClick", New DataGridViewCellEventArgs(0, 4))}}
        For Each act In acts
            Dim frm As mFrmTANTO_OUT = NewPicker()
            Run(Sub() frm.ShowDialog(), Sub(f) act.Value.Invoke(f))
            Assert.IsTrue(frm.mblnOutFlag, act.Key)
            Assert.AreEqual(120, frm.mlngOutCD, act.Key)
            Assert.AreEqual("田中三郎", frm.mstrOutNM, act.Key)
        Next
    End Sub

    <Test>
    Public Sub F1ClosesWithNoPick()
        Dim frm As mFrmTANTO_OUT = NewPicker()
        Run(Sub() frm.ShowDialog(), Sub(f) Press(f, Keys.F1))
        Assert.IsFalse(frm.mblnOutFlag)
        Assert.IsFalse(frm.Visible)
    End Sub

    <Test>
    Public Sub SwitchesLeaveOutOrHideColumns()
        Dim frm As mFrmTANTO_OUT = NewPicker()
        frm.mblnIn有効(4) = False
        frm.mblnIn有効(22) = False
        frm.mblnIn有効(6) = False
        frm.mudtItemNM(2) = "担当者"
        Run(Sub() frm.ShowDialog(),
            Sub(f)
                Dim cols As DataGridViewColumnCollection = Find(Of DataGridView)(f, "dgvBody").Columns
                Dim strBound() As String = (From col As DataGridViewColumn In cols Select col.DataPropertyName).ToArray
                Assert.AreEqual(20, strBound.Length)
                CollectionAssert.DoesNotContain(strBound, "KANA")
                CollectionAssert.DoesNotContain(strBound, "TAISYOKU")
                Assert.AreEqual({"CD", "NM", "TENPO", "LEVELNO", "SALARY", "ANSYO"}, strBound.Take(6))
                Assert.AreEqual("担当者*", cols("CD").HeaderText)
                Assert.IsFalse(cols("ANSYO").Visible)
                Assert.IsTrue(cols("OPNFLG").Visible)
            End Sub)
    End Sub

End Class
