Imports System.Reflection

''' <summary>
''' Checks the From and To code boxes, their name labels and drop-downs, and the check that From
''' does not exceed To.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RangeTests
    Inherits UiFixture

    ''' <summary>Types strCode into the box and leaves it for the other code box.</summary>
    Private Shared Sub EnterCode(frm As Form, strBox As String, strCode As String)
        Dim txt As TextBox = Find(Of TextBox)(frm, strBox)
        txt.Focus()
        txt.Text = strCode
        ' Moving focus to the other box is what makes the typed box's leave handling run.
        Find(Of TextBox)(frm, If(strBox = "txtinPnl1_F", "txtinPnl1_T", "txtinPnl1_F")).Focus()
    End Sub

    Private Shared Sub Pick(frm As Form, strCombo As String, intIndex As Integer)
        Dim cbo As ComboBox = Find(Of ComboBox)(frm, strCombo)
        cbo.SelectedIndex = intIndex
        ' Setting SelectedIndex alone does not raise SelectionChangeCommitted, which WinForms
        ' raises only for a user's pick, so the protected raiser is called directly.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cbo, {EventArgs.Empty})
    End Sub

    <Test>
    Public Sub LeavingACodeBoxShowsTheStaffName()
        RunMain(Sub(frm)
                    EnterCode(frm, "txtinPnl1_F", "000120")
                    ' Leading zeros are dropped, so 000120 is shown as 120.
                    Assert.AreEqual("120", Find(Of TextBox)(frm, "txtinPnl1_F").Text)
                    Assert.AreEqual("田中三郎", Find(Of Label)(frm, "lblinPnl1_F").Text)
                    EnterCode(frm, "txtinPnl1_T", "312")
                    Assert.AreEqual("高橋山子", Find(Of Label)(frm, "lblinPnl1_T").Text)
                    EnterCode(frm, "txtinPnl1_T", "999")
                    ' A code with no staff member behind it clears the label.
                    Assert.AreEqual("", Find(Of Label)(frm, "lblinPnl1_T").Text)
                    EnterCode(frm, "txtinPnl1_F", "")
                    ' An empty From box does not stop the To box from showing its name.
                    EnterCode(frm, "txtinPnl1_T", "3")
                    Assert.AreEqual("佐藤一郎", Find(Of Label)(frm, "lblinPnl1_T").Text)
                End Sub)
    End Sub

    <Test>
    Public Sub DropDownsListTheStaffAndSetTheRange()
        RunMain(Sub(frm)
                    Dim cboF As ComboBox = Find(Of ComboBox)(frm, "cboinPnl1_F")
                    Assert.AreEqual(46, cboF.Items.Count)
                    Assert.AreEqual("00001 山田太郎", cboF.GetItemText(cboF.Items(0)))
                    ' Index 3 is the fourth code in order, which is 12. Index 5, used below, is
                    ' 312.
                    Pick(frm, "cboinPnl1_F", 3)
                    Assert.AreEqual("12", Find(Of TextBox)(frm, "txtinPnl1_F").Text)
                    Assert.AreEqual("山本次郎", Find(Of Label)(frm, "lblinPnl1_F").Text)
                    Find(Of TextBox)(frm, "txtinPnl1_T").Text = ""
                    Pick(frm, "cboinPnl1_T", 5)
                    Assert.AreEqual("312", Find(Of TextBox)(frm, "txtinPnl1_T").Text)
                    Assert.AreEqual("高橋山子", Find(Of Label)(frm, "lblinPnl1_T").Text)
                    Press(frm, Keys.F11)
                    ' The picked range of 12 to 312 lists 12, 120 and 312.
                    Assert.AreEqual({12L, 120, 312}, ListedCodes(frm))
                End Sub)
    End Sub

    <Test>
    Public Sub ToBelowFromShowsMessage16AndKeepsTheName()
        RunMain(Sub(frm)
                    EnterCode(frm, "txtinPnl1_T", "3")
                    EnterCode(frm, "txtinPnl1_F", "300")
                    ' From 300 above To 3 gives no message, because the check runs only when the
                    ' To box is left.
                    Assert.IsEmpty(Messages)
                    EnterCode(frm, "txtinPnl1_T", "2")
                    Assert.AreEqual({"開始コードが終了コードより大きくなっています。"}, Messages)
                    ' The rejected 2 leaves the To label showing the name for code 3.
                    Assert.AreEqual("佐藤一郎", Find(Of Label)(frm, "lblinPnl1_T").Text)
                End Sub)
    End Sub

End Class
