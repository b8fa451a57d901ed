' Validates and formats the charge text boxes on this form when the user presses Enter, then moves
' input along a fixed path. Each KeyDown handler calls SkCheck with a pattern number, which
' rewrites the box text and records in the shared SkChk flag whether input may proceed. The
' handler reads that flag at once, clears it, and then either advances focus or calls SAVE. Focus
' advances by Tab, or by focusing TxtRate or CboHm and passing them the same key event; each Enter
' handler passes its box to BackColorSk with the value 1.
Partial Public Class FrmHmchargesMinMax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result of the last SkCheck call; True means the value was accepted. Callers reset it to
    ''' False after reading, so a stale True cannot carry into the next check.
    ''' </summary>
    Dim SkChk As Boolean

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtFrWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The from-weight uses pattern 2, and SendKeys moves to the next control in tab order only
    ''' after the value is accepted.
    ''' </summary>
    Private Sub TxtFrWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 2)
            If SkChk = True Then
                SendKeys.Send("{Tab}")
                SkChk = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Str is late-bound, so Text is read and written on whatever control is passed. A Pattern
    ''' outside 0 to 6 leaves the text unchanged and SkChk False. Val turns non-numeric text into 0,
    ''' so "abc" counts as zero.
    ''' </summary>
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            ' Pattern 0 requires non-blank text and stores it trimmed and upper-cased, e.g. " ab "
            ' becomes "AB".
            If (Trim(Str.Text)) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' Pattern 1 shows zero as "0.00" and accepts it only when the user answers Yes. The
            ' default button is No, so pressing Enter at the prompt rejects it.
            If (Val(Str.Text)) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "R.Anand") = MsgBoxResult.Yes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            ' Pattern 2 rejects zero or non-numeric input and otherwise keeps three decimals, e.g.
            ' "12.5" becomes "12.500". On rejection the text stays as typed and the caller does
            ' not move focus.
            If (Val(Str.Text)) = 0 Then
                MsgBox("Fill Value")
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            ' Patterns 3 to 6 always set SkChk, so they differ only in how they format.
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            ' Two decimals, e.g. "5" becomes "5.00" and "abc" becomes "0.00".
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        End If
    End Sub
    Private Sub TxtToWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' On success, focus jumps to TxtRate and the same Enter event goes to its handler, so
            ' TxtRate's own check runs at once on its current text.
            SkCheck(sender, 2)
            If SkChk = True Then
                SkChk = False
                TxtRate.Focus()
                TxtRate_KeyDown(TxtRate, e)
            End If
        End If
    End Sub

    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Each MC box preloads CboHm with "%" before passing on Enter, so the combo's handler
            ' sees that text whatever it held before.
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
                CboHm.Text = "%"
                CboHm_KeyDown(CboHm, e)
            End If
        End If
    End Sub
    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMgm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.GotFocus
    End Sub

    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pattern 6 always sets SkChk, so the flag is just cleared and SAVE follows every
            ' Enter in this box.
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
            End If
            SAVE()
        End If
    End Sub

    Private Sub TxtMCper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
                CboHm.Text = "%"
                CboHm_KeyDown(CboHm, e)
            End If
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
            End If
            SAVE()
        End If
    End Sub

    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
                CboHm.Text = "%"
                CboHm_KeyDown(CboHm, e)
            End If
        End If
    End Sub
    Private Sub TxtHMfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
            End If
            SAVE()
        End If
    End Sub


    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
                CboHm.Focus()
                CboHm.Text = "%"
                CboHm_KeyDown(CboHm, e)
            End If
        End If
    End Sub
    Private Sub TxtHMpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Formats to two decimals and then saves, the same as the other HM boxes.
    ''' </summary>
    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            SkCheck(sender, 6)
            If SkChk = True Then
                SkChk = False
            End If
            SAVE()
        End If
    End Sub
End Class
