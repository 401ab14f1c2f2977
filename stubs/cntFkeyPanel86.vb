' Stand-in for the cntFkeyPanel86 function key panel: a row of buttons F1-F12 with a message line
' and a progress bar. The arrays are indexed by key number; cntsubFP_Disp(1) shows the keys,
' (5) the message and (6) the progress bar. An enabled key raises cntFkey_Down.
Namespace cntFkeyPanel86

    Public Class cntFkeyPanel86
        Inherits UserControl

        Public Event cntFkey_Down(e As Integer)

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String
        ''' <summary>(0) maximum, (1) value.</summary>
        Public mcntFPintPbar(1) As Integer

        Private mbtnKey(12) As Button
        Private mlblMsg As New Label With {.Location = New Point(0, 50), .Size = New Size(520, 24), .BorderStyle = BorderStyle.Fixed3D}
        Private mpbrBar As New ProgressBar With {.Location = New Point(528, 50), .Size = New Size(256, 24)}

        Public Sub New()
            For intKey As Integer = 1 To 12
                Dim intNo As Integer = intKey
                mbtnKey(intKey) = New Button With {.Location = New Point((intKey - 1) * 65, 0), .Size = New Size(63, 44), .TabStop = False, .Enabled = False}
                AddHandler mbtnKey(intKey).Click, Sub() cntFkey_Down_Chk(intNo)
                Controls.Add(mbtnKey(intKey))
            Next
            Controls.Add(mlblMsg)
            Controls.Add(mpbrBar)
        End Sub

        Public Sub mcntFP_Init()
            mcntFPintF_FUNC = New Boolean(24) {}
            mcntFPstrL_NAME = New String(24) {}
            mcntFPstrB_NAME = New String(24) {}
            mcntFPcolBColor = New Color(24) {}
            mcntFPcolFColor = New Color(24) {}
            mcntFPstrMsg = ""
            mcntFPintPbar = New Integer(1) {}
        End Sub

        Public Sub cntsubFP_Disp(intMode As Integer)
            Select Case intMode
                Case 1
                    For intKey As Integer = 1 To 12
                        With mbtnKey(intKey)
                            .Text = mcntFPstrL_NAME(intKey) & vbCrLf & mcntFPstrB_NAME(intKey)
                            .BackColor = mcntFPcolBColor(intKey)
                            .ForeColor = mcntFPcolFColor(intKey)
                            .Enabled = mcntFPintF_FUNC(intKey)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbrBar.Maximum = mcntFPintPbar(0)
                    mpbrBar.Value = mcntFPintPbar(1)
            End Select
            Update()
        End Sub

        Public Sub cntFkey_Down_Chk(intKey As Integer)
            If mcntFPintF_FUNC(intKey) Then RaiseEvent cntFkey_Down(intKey)
        End Sub

    End Class

End Namespace
