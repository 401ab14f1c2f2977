Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq

''' <summary>
''' Runs the program in a window on the test display: starts it, presses its keys, answers its
''' dialogs and records the message boxes that it shows.
''' </summary>
Public Module Ui

    ''' <summary>The texts of the message boxes shown in the last run; each is closed at once.</summary>
    Public Messages As New List(Of String)
    ''' <summary>Takes the next dialog other than a message box.</summary>
    Public OnDialog As Action(Of Form)

    Public ReadOnly Property BinDir As String = TestContext.CurrentContext.TestDirectory

    ''' <summary>Starts the program as Main does, runs act on the shown form and then presses F1.</summary>
    Public Sub RunMain(act As Action(Of mFrmTANTO_OUT))
        Run(AddressOf mFrmTANTO_OUT.Main, act)
    End Sub

    ''' <summary>Runs start; act Nothing for a start that never shows the form.</summary>
    Public Sub Run(start As Action, act As Action(Of mFrmTANTO_OUT))
        Dim errAct As Exception = Nothing
        Messages.Clear()
        Using tmrAct As New Timer With {.Interval = 100}, tmrWatch As New Timer With {.Interval = 50}
            AddHandler tmrWatch.Tick, Sub() Watch()
            AddHandler tmrAct.Tick,
                Sub()
                    ' Mono leaves a form that closed in Load among the open forms.
                    Dim frm As mFrmTANTO_OUT = Application.OpenForms.OfType(Of mFrmTANTO_OUT).FirstOrDefault(Function(f) f.Visible)
                    If act Is Nothing OrElse frm Is Nothing Then Return
                    tmrAct.Stop()
                    Try
                        act(frm)
                    Catch ex As Exception
                        errAct = ex
                    End Try
                    If frm.Visible Then Press(frm, Keys.F1)
                End Sub
            tmrWatch.Start()
            tmrAct.Start()
            start()
        End Using
        OnDialog = Nothing
        If errAct IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(errAct).Throw()
    End Sub

    Private Sub Watch()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not frm.Visible Then Continue For
            If frm.GetType.Name = "MessageBoxForm" Then
                Messages.Add(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
                frm.Close()
            ElseIf Not TypeOf frm Is mFrmTANTO_OUT AndAlso OnDialog IsNot Nothing Then
                Dim handler As Action(Of Form) = OnDialog
                OnDialog = Nothing
                handler(frm)
            End If
        Next
    End Sub

    ''' <summary>Presses a key on the form, as the keyboard does.</summary>
    Public Sub Press(frm As Form, key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {New KeyEventArgs(key)})
    End Sub

    Public Function Find(Of T As Control)(frm As Form, strName As String) As T
        Return DirectCast(frm.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>The codes in the list as it is shown.</summary>
    Public Function ListedCodes(frm As Form) As Long()
        Return (From row As DataGridViewRow In Find(Of DataGridView)(frm, "dgvBody").Rows Select CLng(row.Cells("CD").Value)).ToArray
    End Function

    ''' <summary>Saves the file dialog's choice as strFile, or cancels it when strFile is Nothing.</summary>
    Public Sub AnswerSave(strFile As String)
        OnDialog = Sub(dlg)
                       If strFile Is Nothing Then
                           DirectCast(dlg.CancelButton, Button).PerformClick()
                       Else
                           dlg.Controls.OfType(Of ComboBox).First(Function(cbo) cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                           DirectCast(dlg.AcceptButton, Button).PerformClick()
                       End If
                   End Sub
    End Sub

    ''' <summary>The settings file beside the program.</summary>
    Public Function Settings() As XDocument
        Return XDocument.Load(Path.Combine(BinDir, "Setting.xml"))
    End Function

    Public Sub SetSetting(strName As String, strValue As String)
        Dim xml As XDocument = Settings()
        xml.Root.Element(strName).Value = strValue
        xml.Save(Path.Combine(BinDir, "Setting.xml"))
    End Sub

End Module

''' <summary>Each test starts from the shipped settings and gets an empty folder of its own.</summary>
Public MustInherit Class UiFixture

    Protected mstrDir As String

    <SetUp>
    Public Sub RestoreSettings()
        File.Copy(Path.Combine(BinDir, "Setting.xml.orig"), Path.Combine(BinDir, "Setting.xml"), True)
        mstrDir = Path.Combine(Path.GetTempPath, "tanto-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(mstrDir)
    End Sub

End Class
