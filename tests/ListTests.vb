''' <summary>
''' Checks the staff list form through RunMain, which starts the program, runs each test body on the
''' shown form and then presses F1. Each test starts from restored settings, so the list begins with
''' the 46 codes in Company1. Search drives the F11 search through two radio pairs and the search
''' box.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ListTests
    Inherits UiFixture

    ''' <summary>
    ''' These are the 46 codes the full list shows, in ascending order: six low codes, then 1001
    ''' through 1040.
    ''' </summary>
    Private Shared ReadOnly Company1 As Long() = {1L, 2, 3, 12, 120, 312}.Concat(Enumerable.Range(1001, 40).Select(Function(i) CLng(i))).ToArray

    ''' <summary>
    ''' blnName matches by name rather than by code. blnPart matches anywhere in the value rather
    ''' than only at its start.
    ''' </summary>
    Private Shared Sub Search(frm As Form, blnName As Boolean, blnPart As Boolean, strText As String)
        Find(Of RadioButton)(frm, If(blnName, "rdbNm", "rdbCd")).Checked = True
        Find(Of RadioButton)(frm, If(blnPart, "rdbPart", "rdbFront")).Checked = True
        Find(Of TextBox)(frm, "NnsTxtSearch").Text = strText
        ' Press runs the key handler synchronously, so the list can be read as soon as Search
        ' returns.
        Press(frm, Keys.F11)
    End Sub

    <Test>
    Public Sub StartListsTheCompanysStaffInCodeOrder()
        RunMain(Sub(frm)
                    Assert.AreEqual("担当者マスタ出力処理(Ver 1.0.0.0)", Find(Of Label)(frm, "lblTITLE").Text)
                    ' The list is already filled at start, before any F11.
                    Assert.AreEqual(Company1, ListedCodes(frm))
                    Dim dgv As DataGridView = Find(Of DataGridView)(frm, "dgvBody")
                    Assert.That(dgv.Visible)
                    Assert.AreEqual("コード*", dgv.Columns("CD").HeaderText)
                    Assert.AreEqual("名称*", dgv.Columns("NM").HeaderText)
                    Assert.AreEqual("給与", dgv.Columns("SALARY  ").HeaderText)
                    Assert.AreEqual("山田太郎", dgv.Rows(0).Cells("NM").Value)
                End Sub)
    End Sub

    <Test>
    Public Sub F11NarrowsTheListByCodeOrNameWithinTheRange()
        RunMain(Sub(frm)
                    Search(frm, False, False, "1")
                    ' A front match on code 1 lists only 1001 to 1040, and codes 1, 12 and 120 are
                    ' left out.
                    Assert.AreEqual(Enumerable.Range(1001, 40).Select(Function(i) CLng(i)), ListedCodes(frm))
                    Search(frm, False, True, "12")
                    ' A part match on 12 takes every code that holds 12 anywhere: 12, 120, 312 and
                    ' 1012.
                    Assert.AreEqual({12L, 120, 312, 1012}, ListedCodes(frm))
                    Search(frm, True, False, "山")
                    Assert.AreEqual({1L, 12}, ListedCodes(frm))
                    Search(frm, True, True, "山")
                    Assert.AreEqual({1L, 12, 312}, ListedCodes(frm))
                    ' The range is typed straight into the boxes without leaving them, and the
                    ' next F11 still applies it.
                    Find(Of TextBox)(frm, "txtinPnl1_F").Text = "2"
                    Find(Of TextBox)(frm, "txtinPnl1_T").Text = "200"
                    Search(frm, True, True, "山")
                    Assert.AreEqual({12L}, ListedCodes(frm))
                    ' An empty search text with the range still set lists every code from 2 to
                    ' 200.
                    Search(frm, False, False, "")
                    Assert.AreEqual({2L, 3, 12, 120}, ListedCodes(frm))
                End Sub)
    End Sub

    <Test>
    Public Sub SearchThatFindsNothingSaysSoAndShowsNoList()
        RunMain(Sub(frm)
                    Search(frm, True, True, "存在しない")
                    ' The not-found box is the only message shown, and the list is hidden rather
                    ' than left empty.
                    Assert.AreEqual({"対象データは見つかりませんでした"}, Messages)
                    Assert.False(Find(Of DataGridView)(frm, "dgvBody").Visible)
                End Sub)
    End Sub

    <Test>
    Public Sub F3HidesTheListAndResetsTheRange()
        RunMain(Sub(frm)
                    Find(Of TextBox)(frm, "txtinPnl1_F").Text = "2"
                    Press(frm, Keys.F3)
                    Assert.False(Find(Of DataGridView)(frm, "dgvBody").Visible)
                    Assert.AreEqual("0", Find(Of TextBox)(frm, "txtinPnl1_F").Text)
                    Assert.AreEqual("99999", Find(Of TextBox)(frm, "txtinPnl1_T").Text)
                End Sub)
    End Sub

    <Test>
    Public Sub NoSettingsOrNoDatabaseSaysSoAndCloses()
        ' This points the connection at a port where no database answers. Run gets Nothing for act
        ' because the form never shows.
        SetSetting("Xmlオラクル", "Data Source=127.0.0.1:1/tanto;User Id=tanto;Password=tanto")
        Run(AddressOf mFrmTANTO_OUT.Main, Nothing)
        Assert.AreEqual({"データベースに接続できませんでした。強制終了いたします。"}, Messages)
        Assert.AreEqual("00001", Settings.Root.Element("Xml担当者").Value)
        ' Without the settings file, the start fails with a different message, and the program
        ' does not create the file again.
        IO.File.Delete(IO.Path.Combine(BinDir, "Setting.xml"))
        Run(AddressOf mFrmTANTO_OUT.Main, Nothing)
        Assert.AreEqual({"プログラム開始できませんでした。強制終了いたします。"}, Messages)
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(BinDir, "Setting.xml")))
    End Sub

    <Test>
    Public Sub F1ClosesAndWritesTheSettingsBack()
        SetSetting("Xml担当者", "7")
        SetSetting("XmlCSV_WRITE_PATHLast", "/tmp/last")
        ' F1 closes the form, so RunMain's own F1 is skipped because the form is no longer
        ' visible.
        RunMain(Sub(frm) Press(frm, Keys.F1))
        Assert.IsEmpty(Application.OpenForms.OfType(Of mFrmTANTO_OUT))
        ' The code is written back padded to five digits, so 7 becomes 00007.
        Assert.AreEqual("00007", Settings.Root.Element("Xml担当者").Value)
        Assert.AreEqual("1", Settings.Root.Element("Xml担当Level").Value)
        Assert.AreEqual("/tmp/last", Settings.Root.Element("XmlCSV_WRITE_PATHLast").Value)
    End Sub

End Class
