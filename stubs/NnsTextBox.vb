' Stand-in for the NnsTextBox control library: a TextBox with the members that the designer and
' the form set. NUMBER_ONLY takes digits only, NnsMaxByte caps the length in bytes, NnsSelAll
' selects the text on entry and NnsNextFocus moves on to the next control on Enter; the other
' properties are plain values.
Imports System.Text

Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

        Public Enum USE_MODE
            ALL_CHAR
            NUMBER_ONLY
        End Enum

        Public Enum CHAR_MODE
            None
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Private Shared ReadOnly mencSJIS As Encoding = Encoding.GetEncoding("shift_jis")

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If NnsSelAll Then SelectAll()
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If e.KeyChar = ControlChars.Cr Then
                e.Handled = True
                If NnsNextFocus Then FindForm().SelectNextControl(Me, True, True, True, True)
            ElseIf Not Char.IsControl(e.KeyChar) Then
                Dim strNew As String = Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, e.KeyChar)
                If NnsMode = USE_MODE.NUMBER_ONLY AndAlso Not Char.IsDigit(e.KeyChar) Then
                    e.Handled = True
                ElseIf mencSJIS.GetByteCount(strNew) > NnsMaxByte Then
                    e.Handled = True
                End If
            End If
            MyBase.OnKeyPress(e)
        End Sub

    End Class

End Namespace
