' Takes a symbol string from the user and passes it, trimmed, to SET_YASHI on a CsMdraf instance,
' while toggling a help window whose state lives in MDSystem.G_HELP and in the HELPMODE key of the
' INI file's SYSTEM section. Load registers the form handle with Child and calls Lock(True). Each
' run, and the final close, call Lock(False) and then Active before acting.
Option Explicit On

Public Class fmMain
    Dim mdraf As New CsMdraf

    Private Sub btn_end_Click(sender As Object, e As EventArgs) Handles btn_end.Click
        Me.Close()
    End Sub

    Private Sub fmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If MDSystem.G_HELP Then
            MDSystem.fhelp.Set_Help_TX("記号文字を入力して実行ボタンを押してください。")
        ElseIf cIniFile.GetINIInt("SYSTEM", "HELPMODE", MDSystem.G_INIFILE, 0L) = 1 Then
            MDSystem.fhelp.Set_Help_TX("記号文字を入力して実行ボタンを押してください。")
            chk1.Checked = True
        End If
        mdraf.Child(Me.Handle)
        mdraf.Lock(True)
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' Input made only of spaces counts as empty, so nothing is sent.
        If TX_1.Text.Trim = "" Then
            MsgBox("記号を入力してください", MsgBoxStyle.Critical, MDSystem.PROG_TITLE)
            Exit Sub
        End If
        ' The form is hidden and the lock is released around SET_YASHI, then both are restored in
        ' reverse order; reselecting the text lets the next symbol replace it.
        Me.Hide()
        mdraf.Lock(False)
        mdraf.Active()
        mdraf.SET_YASHI(TX_1.Text.Trim)
        mdraf.Lock(True)
        Me.Show()
        TX_1.SelectAll()
        ActiveControl = TX_1
    End Sub

    Private Sub TX_1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TX_1.KeyPress
        ' Enter acts as the OK button; marking it handled keeps the key out of the text box.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            btn_ok.PerformClick()
            e.Handled = True
        End If
    End Sub

    Private Sub fmMain_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        TX_1.SelectAll()
        If MDSystem.G_HELP Then
            MDSystem.fhelp.Set_Help_TX("記号文字を入力して実行ボタンを押してください。")
        End If
    End Sub

    Private Sub chk1_CheckedChanged(sender As Object, e As EventArgs) Handles chk1.CheckedChanged
        If chk1.Checked Then
            MDSystem.fhelp.Show()
            MDSystem.G_HELP = True
            ' The saved value is what the HELPMODE check in Load reads on the next start.
            cIniFile.SetINIString("SYSTEM", "HELPMODE", "1", MDSystem.G_INIFILE)
        Else
            MDSystem.fhelp.Hide()
            MDSystem.G_HELP = False
            cIniFile.SetINIString("SYSTEM", "HELPMODE", "0", MDSystem.G_INIFILE)
        End If
    End Sub

    Private Sub fmMain_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Undoes the Lock(True) from Load and the end of each run.
        mdraf.Lock(False)
        mdraf.Active()
    End Sub
End Class
