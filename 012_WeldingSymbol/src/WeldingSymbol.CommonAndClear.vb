' Partial form class with INI-file helpers, Shift_JIS byte-based string slicing, trailing-null
' removal, a reset handler that puts every upper and lower symbol control, counter and text box
' back to its start state, and a routine that places the first upper text. GetINIString and
' SetINIString wrap the Win32 profile-string calls. NullDelChr builds on RightB. Ue_Moji1_syori
' writes through DbObj and appends the returned value to nEnt at index ec, which it then advances.
Partial Friend Class WeldingSymbol
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' WithEvents lets this class's Handles clauses bind to these controls' events.
    ''' </summary>
    Public WithEvents _Btn_Sita_kigo_22 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_21 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_20 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_22 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_21 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_20 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_22 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_21 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_20 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_20 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_21 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_22 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_24 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_23 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_24 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_23 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_24 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_24 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_23 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_23 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_Bar_4 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_Bar_4 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_19 As System.Windows.Forms.Button
    Public WithEvents ChChidori As System.Windows.Forms.CheckBox
#End Region

#Region "共通関数"
	'-------------------------------------------------
	' INIファイルから文字列を取得
	'-------------------------------------------------
	Function GetINIString(ByVal Section As String, ByVal Key As String, ByVal iniName As String, Optional ByVal strRetFalse As String = "" _
	) As String
		Dim s As String
		Dim rtn As Integer
		
		' The API fills this 255-character buffer and ends the value with a null character, so the
		' buffer must exist before the call.
		s = New String(" "c, 255)
		rtn = GetPrivateProfileString(Section, Key, "", s, 255, iniName)
		
		' InStr is 1-based, so subtracting 1 gives the text length before the first null; for a
		' value "ABC" the null is at 4, giving Substring(0, 3) = "ABC".
		GetINIString = s.Substring(0, InStr(s, vbNullChar) - 1)
		
		' A missing key and an empty value both come back as "", and both give the caller's
		' fallback.
		If GetINIString = "" Then GetINIString = strRetFalse
	End Function

	
	'-------------------------------------------------
	' INIファイルへ文字列を保存
	'-------------------------------------------------
	Function SetINIString(ByVal Section As String, ByVal Key As String, ByVal str As String, ByVal iniName As String) As Boolean
		Dim rtn As Integer
		
		rtn = WritePrivateProfileString(Section, Key, str, iniName)
		' WritePrivateProfileString returns nonzero on success and zero on failure.
		If rtn <> 0 Then
			SetINIString = True
		Else
			SetINIString = False
		End If
	End Function
	
	' アプリケーションオブジェクトを取得
	Private Function GetAppObj()
		' With an empty path, GetObject creates a new instance of the named class rather than
		' opening a file.
		GetAppObj = GetObject("", "MDrafWin.Application")
	End Function
	
	' 半角2バイト文字かどうか判定する関数
	Private Function IsHankaku(ByVal str As String) As Boolean
		Dim s As Char
		
		' With chTAll checked the result is always False, whatever the text.
		If chTAll.CheckState = System.Windows.Forms.CheckState.Checked Then
			IsHankaku = False
		Else
			' Every character must appear in the allowed set; an empty string therefore returns
			' True, and "A1" passes while any kana fails.
			For	Each s In str
                If ("1234567890abcdefghijklmnopqrstuvwxyzABCDEFGHJIJKLMNOPQRSTUVWXYZ" & "!""""#$%&'()=-~^|\\`@{[}]*:+;_?/>.<,").IndexOf(s) < 0 Then
                    Return False
                End If
            Next s
			Return True
		End If
	End Function

    Public Shared Function RightB(ByVal stTarget As String, ByVal iByteSize As Integer) As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim b As Byte() = enc.GetBytes(stTarget)
        ' Takes the last iByteSize bytes of the Shift_JIS form, so RightB("ab", 1) gives "b"; a
        ' size larger than the byte count makes GetString throw.
        Return enc.GetString(b, b.Length - iByteSize, iByteSize)
    End Function

    Public Shared Function LeftB(ByVal stTarget As String, ByVal iByteSize As Integer) As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim b As Byte() = enc.GetBytes(stTarget)
        ' Takes the first iByteSize bytes from offset 0, with the same size limit as RightB.
        Return enc.GetString(b, 0, iByteSize)
    End Function

	'-------------------------------------------------
	' 末尾のNULL文字を削除
	'-------------------------------------------------
	Public Function NullDelChr(ByRef Nulltext As String) As String
		Dim Mojisu As Short
		Dim Saigo As String
		Dim W_text As String = Nulltext

		' Trim strips only spaces, so nulls are handled by the loop below.
		W_text = Trim(W_text)
		Do
			Mojisu = Len(W_text)
			If Mojisu = 0 Then
				NullDelChr = W_text
				Exit Do
			End If
			' A null character encodes as a single zero byte in Shift_JIS, so checking only the
			' last byte is enough to detect it.
			Saigo = RightB(W_text, 1)
			If Saigo <> vbNullChar Then
				NullDelChr = W_text
				Exit Do
			End If
			' Drops one character per pass, so "AB" followed by two nulls takes two passes to
			' become "AB".
			W_text = W_text.Substring(0, Mojisu - 1)
		Loop
	End Function
#End Region
#Region "ボタン操作"
	''' <summary>
	''' Runs on MouseDown, so the reset fires when any mouse button is pressed, before release.
	''' </summary>
	Private Sub Btn_Reset_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Btn_Reset.MouseDown
		'クリア
		Hata_No = 0
		Bunki_No = 0
		Muki_No = 1
		Ue_kirikae = False
		Sita_kirikae = False
		Frame1.Visible = False
		Frame2.Visible = False
		btn_yousetu.Enabled = True
		btn_End.Enabled = True

		Txt_Ue_Moji1.Text = ""
		Txt_Ue_Moji2.Text = ""
		Txt_Sita_Moji1.Text = ""
		Txt_Sita_Moji2.Text = ""
		Txt_Moji3.Text = ""

		Txt_Ue_Kakudo.Enabled = True
		Txt_Ue_Kankaku.Enabled = True
		Txt_Ue_Kakudo.BackColor = System.Drawing.SystemColors.Window
		Txt_Ue_Kankaku.BackColor = System.Drawing.SystemColors.Window
		Txt_Sita_Kakudo.Enabled = True
		Txt_Sita_Kankaku.Enabled = True
		Txt_Sita_Kakudo.BackColor = System.Drawing.SystemColors.Window
		Txt_Sita_Kankaku.BackColor = System.Drawing.SystemColors.Window

		' Hides every flag button first, so that only button 1 is visible afterwards.
		Hata_unshow() '旗消す
		_Btn_Hata_1.Visible = True
		_Btn_Bunki_0.Visible = False
		_Btn_Bunki_1.Visible = True
		_Btn_Muki_0.Visible = False
		_Btn_Muki_1.Visible = True

		Ue_kigo_No = 0 '参照用に一度のやつ に現在の記号番号を格納
		' Hides all upper symbol buttons before showing button 0, so exactly one stays visible.
		Btn_Ue_unshow() '記号非表示
		_Btn_Ue_0.Visible = True '0を紅にする

		Txt_Ue_Kakudo.Visible = False
		Txt_Ue_Kankaku.Visible = False

		Txt_Ue_Kakudo.Text = ""
		Txt_Ue_Kankaku.Text = ""

		_Lbl_Ue_0.Visible = False
		_Lbl_Ue_1.Visible = False
		_Lbl_Ue_2.Visible = False
		_Lbl_Ue_3.Visible = False
		_Lbl_Ue_4.Visible = False

		_Btn_Ue_San_1.Visible = False
		_Btn_Ue_San_0.Visible = False
		Ue_San_NO = 0
		Cmb_Ue_Siage.Visible = False
		Cmb_Ue_Siage.Text = ""

		Ue_Bar_unshow()
		' The bar number resets to 4, not 0, matching the lower side.
		Ue_Bar_No = 4


		Sita_kigo_No = 0 '参照用に一度のやつ に現在の記号番号を格納
		Btn_Sita_Unshow() '記号非表示
		_Btn_Sita_0.Visible = True '0を紅にする

		Txt_Sita_Kakudo.Visible = False
		Txt_Sita_Kankaku.Visible = False

		Txt_Sita_Kakudo.Text = ""
		Txt_Sita_Kankaku.Text = ""

		_Lbl_Sita_0.Visible = False
		_Lbl_Sita_1.Visible = False
		_Lbl_Sita_2.Visible = False
		_Lbl_Sita_3.Visible = False
		_Lbl_Sita_4.Visible = False


		_Btn_Sita_San_1.Visible = False
		_Btn_Sita_San_0.Visible = False
		Sita_San_NO = 0
		Cmb_Sita_Siage.Visible = False
		Cmb_Sita_Siage.Text = ""


        Sita_Bar_unshow()
		Sita_Bar_No = 4

		ChChidori.Visible = False

	End Sub
#End Region
	Private Sub Ue_Moji1_syori()
		Dim W_Mojiretu As String
		Dim Wmp As Double


		W_Mojiretu = Txt_Ue_Moji1.Text

		Wmp = Mojip1(1)
		' Raises the Y coordinate by half of Bai for this text only; with Mojip1(1) = 10 and Bai =
		' 2 the text goes at 11.
		Mojip1(1) = Mojip1(1) + 0.5 * Bai

		DbObj.SetDefJust(4)

		' Empty text adds no entity and leaves ec unchanged.
		If W_Mojiretu <> "" Then
			nEnt(ec) = DbObj.putText(Mojip1, W_Mojiretu)
			ec = ec + 1
		End If

		' Puts justification mode 5 back after the text, so later output does not inherit mode 4.
		DbObj.SetDefJust(5)

		' Restores the saved coordinate, so repeated calls do not keep moving the point.
		Mojip1(1) = Wmp
	End Sub

End Class
