''' <summary>
''' Edits and applies the settings for a sequential value, held as one comma-separated string of ten
''' fields: a numeric/character type flag, start number, increment, pad width, full-width flag,
''' start text, character step, affix flag, prefix and suffix. The caller sets strArray before
''' showing the form. Load splits the string into the controls and keeps each numeric field's loaded
''' value so the Leave handlers can revert bad input. OK rebuilds the string in the same field
''' order, and Cancel hands back the loaded string. SeqText reads the same layout to produce each
''' value and advance the start.
''' </summary>
Public Class fmSetup

    '制限チェック用
    Dim strNFnum As String
    Dim strNAnum As String
    Dim strZnum As String
    Dim strSFnum As String
    Dim strSAnum As String
    Dim colRUpd As Collection
    ''' <summary>
    ''' Set by the caller before the form loads and read after it closes; the field order is the one
    ''' that fmSetup_Load, btn_ok_Click and SeqText all index.
    ''' </summary>
    Public strArray As String = ""           'パラメータ


    ''' <summary>
    ''' Copy taken in fmSetup_Load so Cancel can return the string unchanged.
    ''' </summary>
    Dim strArrayOrg As String = ""              'パラメータ（なかった時の値）

    ''' <summary>
    ''' True enables the numeric-sequence inputs and disables the character-sequence inputs; False
    ''' does the reverse, so only the selected type's fields can be edited.
    ''' </summary>
    Private Sub EnableFrame(ByVal Flg As Boolean)

        Label1.Enabled = Flg
        Label2.Enabled = Flg
        Label3.Enabled = Flg
        txtnFNum.Enabled = Flg
        txtnANum.Enabled = Flg
        txtZnum.Enabled = Flg
        chAtxt.Enabled = Flg

        Label4.Enabled = Not (Flg)
        Label5.Enabled = Not (Flg)
        txtsFNum.Enabled = Not (Flg)
        txtsANum.Enabled = Not (Flg)

    End Sub

    ''' <summary>
    ''' Each option clears the other when it is checked, which keeps the two types exclusive and
    ''' switches the enabled inputs.
    ''' </summary>
    Private Sub optType0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optType0.CheckedChanged
        If optType0.Checked Then
            Call EnableFrame(True)
            optType1.Checked = False
        End If
    End Sub

    Private Sub optType1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optType1.CheckedChanged
        If optType1.Checked Then
            Call EnableFrame(False)
            optType0.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Returns False and puts FailNum back when the text is not numeric or its Val lies outside
    ''' Snum to Lnum inclusive; with range 1 to 100, "150" shows the limits and is replaced. The
    ''' Leave handlers ignore the return value and rely only on the revert.
    ''' </summary>
    Private Function ChInputNum(ByVal txtObj As TextBox, ByVal Snum As Long, ByVal Lnum As Long, ByVal FailNum As String) As Boolean

        If Not (IsNumeric(txtObj.Text)) Then
            Call MsgBox("数値を入力してください。", MsgBoxStyle.Critical, "連続値設定")
            txtObj.Text = FailNum
            ChInputNum = False
        ElseIf Val(txtObj.Text) > Lnum Or Val(txtObj.Text) < Snum Then
            Call MsgBox("数値の入力は " & Snum & " から " & Lnum & "までです。", MsgBoxStyle.Critical, "連続値設定")
            txtObj.Text = FailNum
            ChInputNum = False
        Else
            ChInputNum = True
        End If

    End Function

    Private Sub txtnFNum_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnFNum.Leave
        ' Reverts to the value loaded in fmSetup_Load, not to the last accepted entry, because the
        ' saved strings are set only there.
        Call ChInputNum(txtnFNum, 1, 100, strNFnum)
    End Sub

    Private Sub txtnANum_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtnANum.Leave
        Call ChInputNum(txtnANum, 1, 99999, strNAnum)
    End Sub

    Private Sub txtZnum_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtZnum.Leave
        ' Zero is allowed because SeqText uses this field as the pad width, and a width of 0 adds
        ' no leading zeros.
        Call ChInputNum(txtZnum, 0, 125, strZnum)
    End Sub

    Private Sub txtsFNum_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtsFNum.Leave

        txtsFNum.Text = Trim(txtsFNum.Text)

        ' Blank after trimming counts as unset, not invalid, so the loaded text comes back without
        ' a message.
        If txtsFNum.Text.Length < 1 Then
            '未設定の時は、前の値を復活
            txtsFNum.Text = strSFnum
            Exit Sub
        End If

        ' Unlike the prefix and suffix boxes, text that is too long here is rejected whole and not
        ' truncated.
        If txtsFNum.Text.Length > 8 Then
            Call MsgBox("8文字以内で入力してください", MsgBoxStyle.Critical, "連続値設定")
            txtsFNum.Text = strSFnum
        End If

    End Sub

    Private Sub txtsANum_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtsANum.Leave
        Call ChInputNum(txtsANum, 1, 100, strSAnum)
    End Sub

    Private Sub txtHed_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHed.Leave

        ' Cut to 8 characters instead of reverted, so the user keeps the beginning of what they
        ' typed.
        If txtHed.Text.Length > 8 Then
            Call MsgBox("最大入力文字数は半角8文字までです。" + Chr(10) + "文字を切り詰めます。", MsgBoxStyle.Critical, "連続値設定")
            txtHed.Text = txtHed.Text.Substring(0, 8)
        End If

    End Sub

    Private Sub txtFot_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFot.Leave

        If txtFot.Text.Length > 8 Then
            Call MsgBox("最大入力文字数は半角8文字までです。" + Chr(10) + "文字を切り詰めます。", MsgBoxStyle.Critical, "連続値設定")
            txtFot.Text = txtFot.Text.Substring(0, 8)
        End If

    End Sub

    Private Sub chAddstr_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chAddstr.CheckedChanged

        txtHed.Enabled = chAddstr.Checked
        txtFot.Enabled = chAddstr.Checked
        Label6.Enabled = chAddstr.Checked
        Label7.Enabled = chAddstr.Checked

    End Sub

    Private Sub chAtxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chAtxt.KeyDown

        ' Enter toggles the check box, the same as a click.
        If e.KeyCode = Keys.Enter Then
            If Not chAtxt.Checked Then
                chAtxt.Checked = True
            Else
                chAtxt.Checked = False
            End If
        End If

    End Sub

    '以下、ボタンクリックイベント処理
    '***************************************************************

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

        ' The order must match what fmSetup_Load and SeqText index; numeric from 5 by 2, width 3,
        ' half-width, start text A step 1, no affixes gives "1,5,2,3,0,A,1,0,,".
        If optType0.Checked Then
            strArray = "1,"
        Else
            strArray = "0,"
        End If

        strArray = strArray + txtnFNum.Text + "," + txtnANum.Text + "," + txtZnum.Text + ","
        If chAtxt.Checked Then
            strArray = strArray + "1,"
        Else
            strArray = strArray + "0,"
        End If

        strArray = strArray + txtsFNum.Text + "," + txtsANum.Text + ","

        If chAddstr.Checked Then
            strArray = strArray + "1,"
        Else
            strArray = strArray + "0,"
        End If

        strArray = strArray + Trim(txtHed.Text) + "," + Trim(txtFot.Text)

        Call Me.Close()

    End Sub

    Private Sub btn_can_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_can.Click
        ' Returns the string as it was on load, so the caller sees no change.
        strArray = strArrayOrg
        Call Me.Close()
    End Sub

    Private Sub fmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Cleared first because setting False when it is already False raises no CheckedChanged,
        ' so the affix controls are disabled here by hand; setting it True further down enables
        ' them through the handler.
        chAddstr.Checked = False
        txtHed.Enabled = chAddstr.Checked
        txtFot.Enabled = chAddstr.Checked
        Label6.Enabled = chAddstr.Checked
        Label7.Enabled = chAddstr.Checked

        strArrayOrg = strArray

        Dim strOneRow() As String
        ' Expects at least ten fields, and CInt on fields 0, 4 and 7 needs numeric text.
        strOneRow = strArray.Split(","c)

        '値の展開
        '******************************************************************

        If CInt(strOneRow(0)) <> 0 Then
            optType0.Checked = True
        Else
            optType1.Checked = True
            optType1.Select()   ' Mono checks the first radio button when it gets the focus
        End If

        ' Each numeric value is also saved so the Leave handlers can revert to it.
        txtnFNum.Text = strOneRow(1) : strNFnum = strOneRow(1)
        txtnANum.Text = strOneRow(2) : strNAnum = strOneRow(2)
        txtZnum.Text = strOneRow(3) : strZnum = strOneRow(3)

        If CInt(strOneRow(4)) <> 0 Then
            chAtxt.Checked = True
        Else
            chAtxt.Checked = False
        End If

        txtsFNum.Text = strOneRow(5) : strSFnum = strOneRow(5)
        txtsANum.Text = strOneRow(6) : strSAnum = strOneRow(6)

        If CInt(strOneRow(7)) <> 0 Then
            chAddstr.Checked = True
        Else
            chAddstr.Checked = False
        End If

        txtHed.Text = strOneRow(8)
        txtFot.Text = strOneRow(9)
    End Sub

    ''' <summary>
    ''' 連続値の今回の文字列を返し、strArray の初期値を次の値に進める（作図側で使用）。
    ''' 数字：初期値をゼロ付桁数で埋め、全角指定で全角に。文字：初期値の末尾文字を増分だけ進める。
    ''' 文字付の時は接頭語・接尾語を付ける。
    ''' </summary>
    Friend Shared Function SeqText(ByRef strArray As String) As String
        ' Works on a split copy and writes the fields back through the ByRef argument, so each
        ' call returns the current value and leaves the next one in strArray.
        Dim f() As String = strArray.Split(","c)
        Dim s As String
        If CInt(f(0)) <> 0 Then
            ' Start 7 with width 3 gives "007"; a width of 0, or one smaller than the digit count,
            ' leaves the number unpadded.
            s = CLng(f(1)).ToString().PadLeft(CInt(f(3)), "0"c)
            ' Adding &HFEE0 moves each ASCII digit to its full-width form, so "0" (U+0030) becomes
            ' U+FF10.
            If CInt(f(4)) <> 0 Then s = New String(s.Select(Function(c) ChrW(AscW(c) + &HFEE0)).ToArray())
            ' The start advances by the increment; 7 plus 5 stores 12 for the next call.
            f(1) = CStr(CLng(f(1)) + CLng(f(2)))
        Else
            ' Character type returns the start text as it is and steps only its last character;
            ' "A1" with step 2 returns "A1" and stores "A3".
            s = f(5)
            f(5) = s.Substring(0, s.Length - 1) & ChrW(AscW(s(s.Length - 1)) + CInt(f(6)))
        End If
        ' Prefix and suffix are added after padding and full-width conversion, so they are never
        ' converted themselves.
        If CInt(f(7)) <> 0 Then s = f(8) & s & f(9)
        strArray = String.Join(",", f)
        Return s
    End Function
End Class
