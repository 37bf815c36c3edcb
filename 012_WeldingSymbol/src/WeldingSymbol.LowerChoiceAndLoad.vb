' Handles the lower-side symbol buttons of the welding symbol dialog, plus the form's load, paint
' and close events. Each symbol handler calls Btn_Sita_Kigo_Before, stores its number in
' Sita_kigo_No and shows the matching preview button. It then decides which lower text boxes,
' labels, finish combo and bar stay visible, and calls Btn_Sita_Kigo_After once the new state is
' in place. Load refuses a second running copy, reads colour, size and symbol defaults from
' DrawEx.ini, fills the colour, finish and text combos, and hides the upper and lower controls to
' set the starting state. Painting calls MdrafEnable(False) and closing calls MdrafEnable(True)
' before the process ends, so the two calls bracket the dialog's shown lifetime.
Imports System.IO
Imports System.IO.File

Partial Class WeldingSymbol
    Inherits Form

    '********************* 下矢印側記号選択時 *********************

    '現
    Private Sub _Btn_Sita_kigo_8_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_8.Click
        ' Before runs first and After runs last, so the number and visibility set in between are
        ' already in place when Btn_Sita_Kigo_After runs. Unlike most handlers here, this one does
        ' not clear the two text boxes, so values typed for an earlier symbol carry over.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 8
        _Btn_Sita_8.Visible = True

        Txt_Sita_Kakudo.Visible = True
        ' Label 1's text is shared across symbols: the 22 handler changes it to 個数, so this line
        ' restores 間隔 when switching back. For example, choosing 22 and then 8 shows 間隔 again.
        _Lbl_Sita_1.Text = "間隔"
        Txt_Sita_Kankaku.Visible = True
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False

        ' Setting Sita_San_NO back to 0 while both San buttons are hidden leaves no San choice
        ' active for the new symbol.
        Sita_San_NO = 0
        ' Both boxes are re-enabled with the normal window background, whatever state an earlier
        ' selection left them in. Hidden boxes get this too, so a later symbol that shows them
        ' finds them editable.
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same layout as symbol 8: both text boxes and labels 0 to 3 are shown, label 1 reads 間隔, and
    ''' the previous text is kept.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_9_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_9.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 9
        _Btn_Sita_9.Visible = True

        Txt_Sita_Kakudo.Visible = True
        _Lbl_Sita_1.Text = "間隔"
        Txt_Sita_Kankaku.Visible = True
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False

        Sita_San_NO = 0
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    '交互スポット
    Private Sub _Btn_Sita_kigo_10_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_10.Click
        ' Both text boxes are hidden and emptied, so no stale value stays in the lower fields for
        ' this symbol, and only labels 2 and 3 remain visible. The finish combo and the bar are
        ' left as they were.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 10
        _Btn_Sita_10.Visible = True

        Txt_Sita_Kakudo.Visible = False
        Txt_Sita_Kankaku.Visible = False
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        Sita_San_NO = 0
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    'ケービング
    Private Sub _Btn_Sita_kigo_11_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_11.Click
        ' Only the first text box and label 0 stay visible. The second box is hidden, and both
        ' boxes are emptied.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 11
        _Btn_Sita_11.Visible = True

        Txt_Sita_Kakudo.Visible = True
        Txt_Sita_Kankaku.Visible = False
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = False
        _Lbl_Sita_3.Visible = False
        _Lbl_Sita_4.Visible = False
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        Sita_San_NO = 0
        ' Clearing Text as well as hiding the finish combo drops any finish chosen for an earlier
        ' symbol.
        Cmb_Sita_Siage.Visible = False
        Cmb_Sita_Siage.Text = ""
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        ' Hiding the lower bar and setting Sita_Bar_No to 4 matches the value Load uses while the
        ' bars are hidden, so the bar number and visibility stay in step.
        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub

    '全周
    Private Sub _Btn_Sita_kigo_12_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_12.Click
        ' Hides every lower input, label, finish combo and bar, and empties both boxes. Symbols
        ' 14, 15, 19 and 23 use this same layout.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 12
        _Btn_Sita_12.Visible = True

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
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub

    '現地・現場
    Private Sub _Btn_Sita_kigo_13_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_13.Click
        ' Same layout as symbol 10: the text boxes are hidden and cleared, labels 2 and 3 are
        ' shown, and the finish combo and bar are untouched.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 13
        _Btn_Sita_13.Visible = True

        Txt_Sita_Kakudo.Visible = False
        Txt_Sita_Kankaku.Visible = False
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        Sita_San_NO = 0
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    '特別指示
    Private Sub _Btn_Sita_kigo_14_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_14.Click
        ' Same full-hide layout as symbol 12, including clearing the finish and setting
        ' Sita_Bar_No to 4.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 14
        _Btn_Sita_14.Visible = True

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
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub

    ''' <summary>
    ''' Same full-hide layout as symbol 12.
    ''' </summary>
    Private Sub _Btn_Sita_kigo_15_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_15.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 15
        _Btn_Sita_15.Visible = True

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
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub

    '色選択
    Private Sub _Btn_Sita_kigo_17_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_17.Click
        ' Same layout as symbol 10; the finish combo and bar keep whatever state earlier code left
        ' them in.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 17
        _Btn_Sita_17.Visible = True

        Txt_Sita_Kakudo.Visible = False
        Txt_Sita_Kankaku.Visible = False
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        Sita_San_NO = 0
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    '千鳥
    Private Sub _Btn_Sita_kigo_18_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_18.Click
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 18
        _Btn_Sita_18.Visible = True

        ' ChChidori is shown only when the upper side also holds symbol 18. This handler never
        ' hides it, so when the upper side is not 18 it keeps whatever visibility earlier code
        ' gave it.
        If Ue_kigo_No = 18 Then
            ChChidori.Visible = True
        End If

        Txt_Sita_Kakudo.Visible = False
        Txt_Sita_Kankaku.Visible = False
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        Sita_San_NO = 0
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    '片面
    Private Sub _Btn_Sita_kigo_19_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_19.Click
        ' Same full-hide layout as symbol 12.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 19
        _Btn_Sita_19.Visible = True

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
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub

    '終了ボタン　Clickイベントプロシージャ
    Private Sub btn_End_Click(sender As Object, e As EventArgs) Handles btn_End.Click
        ' Closing raises FormClosed, which re-enables via MdrafEnable(True) and then ends the
        ' process.
        Me.Close()
    End Sub

    Private Sub WeldingSymbol_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Errors in this handler are ignored, so a failing call cannot interrupt repainting.
        On Error Resume Next

        ' This runs on every repaint, not once, so MdrafEnable(False) is reapplied each time the
        ' dialog is redrawn. FormClosed undoes it with MdrafEnable(True).
        MdrafEnable(False)

        ' Activating on each paint pulls focus back to the dialog whenever it is redrawn.
        Me.Activate()
    End Sub

    'フォームが起動した時に実行する処理
    Private Sub WeldingSymbol_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '2重起動時
        Dim my_proc As String = Process.GetCurrentProcess.ProcessName
        ' The array includes this process, so UBound is 0 for a single copy. With two copies
        ' running it is 1: the message is shown and End stops the new process before any settings
        ' are read.
        Dim procs() As Process = Process.GetProcessesByName(my_proc)
        If UBound(procs) > 0 Then
            MsgBox("タスクマネージャでWeldingSymbol.exeのプロセスを終了してから起動して下さい。", MsgBoxStyle.Critical, "溶接記号")
            End
        End If

        '初期設定読込み部

        '色を設定読み込み
        Dim INI_File_Name As String
        Dim Color As String

        ' GetAppFile supplies the path of DrawEx.ini. Each read falls back to its last argument
        ' when the key is absent, so the colours default to 2 and the symbol index defaults to 0.
        INI_File_Name = GetAppFile("DrawEx.ini")
        Color = GetINIString("yousetu", "LColor", INI_File_Name, "2") 'INiﾌｧｲﾙを読み込み
        ' No error handler is active yet, so a non-numeric value in the file raises an error from
        ' this conversion instead of being skipped.
        G_DEF_COLOR_Line = CType(Color, Short)

        Color = GetINIString("yousetu", "TColor", INI_File_Name, "2") 'INiﾌｧｲﾙを読み込み
        G_DEF_COLOR_Moji = CType(Color, Short)

        Color = GetINIString("yousetu", "SColor", INI_File_Name, "2") 'INiﾌｧｲﾙを読み込み
        G_DEF_COLOR_Kigou = CType(Color, Short)

        Color = GetINIString("yousetu", "Tsize", INI_File_Name, "2") 'INiﾌｧｲﾙを読み込み
        ' Color is reused as a plain string holder; here it carries the text size straight into
        ' txtSize without conversion.
        txtSize.Text = Color

        Color = GetINIString("yousetu", "ChSymb", INI_File_Name, "0") 'INiﾌｧｲﾙを読み込み
        ' The trimmed value becomes the combo index directly, e.g. 0 selects the first symbol
        ' entry. A value outside the list's range raises an error.
        CmbSymbol.SelectedIndex = CShort(Trim(Color))

        '色設定の設定ファイルを確認
        If System.IO.File.Exists(G_U_FILE2) = True Then
            G_COLOR_INI = G_U_FILE2
        Else
            G_COLOR_INI = G_U_FILE1
        End If

        With CmbLineColor
            .DropDownStyle = ComboBoxStyle.DropDownList            '他への入力を禁止
            ' With OwnerDrawFixed the combo paints no item text itself, so items appear only
            ' through a DrawItem handler on the form.
            .DrawMode = DrawMode.OwnerDrawFixed  'アイテムを描画し、高さを固定するよう指定
            ' BW_MODE only swaps the first entry between 白 and 黒. The other fifteen colours and
            ' 色選択 follow in a fixed order, giving 17 items at indexes 0 to 16.
            If BW_MODE = False Then
                .Items.Add("白")    '白色を設定
            Else
                .Items.Add("黒")    '黒色を設定
            End If
            .Items.Add("赤")    '赤色を設定
            .Items.Add("緑")    '緑色を設定
            .Items.Add("黄")    '黄色を設定
            .Items.Add("青")    '青色を設定
            .Items.Add("紫")    '紫色を設定
            .Items.Add("水")    '水色を設定
            .Items.Add("グレー")    'グレーを設定
            .Items.Add("暗赤")   '暗赤色を設定
            .Items.Add("暗緑")   '暗緑色を設定
            .Items.Add("暗黄")   '暗黄色を設定
            .Items.Add("暗青")   '暗青色を設定
            .Items.Add("暗紫")   '暗紫色を設定
            .Items.Add("暗水")   '暗水色を設定
            .Items.Add("薄グレー")   '薄グレーを設定
            .Items.Add("濃グレー")   '濃グレーを設定
            .Items.Add("色選択") '色選択

            ' Stored colour numbers are 1-based: the default 2 selects index 1 (赤), and 16 selects
            ' index 15 (濃グレー). A value of 0 gives index -1, which leaves nothing selected.
            If G_DEF_COLOR_Line <= 16 Then
                CmbLineColor.SelectedIndex = G_DEF_COLOR_Line - 1
            Else
                ' Any value above 16 appends an 18th entry, 選択色, at index 17 and keeps the raw
                ' number in CL_17_Line. For example, 20 selects index 17 with CL_17_Line = 20. The
                ' 色選択 entry at index 16 is never selected from the file value.
                CmbLineColor.Items.Add("選択色")
                CL_17_Line = G_DEF_COLOR_Line
                CmbLineColor.SelectedIndex = 17
            End If
        End With

        '記号
        With CmbKigouColor
            ' Same 17-entry list and 1-based mapping as the line colour; values above 16 are kept
            ' in CL_17_Kigou.
            .DropDownStyle = ComboBoxStyle.DropDownList            '他への入力を禁止
            .DrawMode = DrawMode.OwnerDrawFixed  'アイテムを描画し、高さを固定するよう指定
            If BW_MODE = False Then
                .Items.Add("白")    '白色を設定
            Else
                .Items.Add("黒")    '黒色を設定
            End If
            .Items.Add("赤")    '赤色を設定
            .Items.Add("緑")    '緑色を設定
            .Items.Add("黄")    '黄色を設定
            .Items.Add("青")    '青色を設定
            .Items.Add("紫")    '紫色を設定
            .Items.Add("水")    '水色を設定
            .Items.Add("グレー")    'グレーを設定
            .Items.Add("暗赤")   '暗赤色を設定
            .Items.Add("暗緑")   '暗緑色を設定
            .Items.Add("暗黄")   '暗黄色を設定
            .Items.Add("暗青")   '暗青色を設定
            .Items.Add("暗紫")   '暗紫色を設定
            .Items.Add("暗水")   '暗水色を設定
            .Items.Add("薄グレー")   '薄グレーを設定
            .Items.Add("濃グレー")   '濃グレーを設定
            .Items.Add("色選択") '色選択

            If G_DEF_COLOR_Kigou <= 16 Then
                CmbKigouColor.SelectedIndex = G_DEF_COLOR_Kigou - 1
            Else
                CmbKigouColor.Items.Add("選択色")
                CL_17_Kigou = G_DEF_COLOR_Kigou
                CmbKigouColor.SelectedIndex = 17
            End If
        End With


        '文字色
        With CmbMojiColor
            ' Same 17-entry list and 1-based mapping again; values above 16 are kept in
            ' CL_17_Moji.
            .DropDownStyle = ComboBoxStyle.DropDownList            '他への入力を禁止
            .DrawMode = DrawMode.OwnerDrawFixed  'アイテムを描画し、高さを固定するよう指定
            If BW_MODE = False Then
                .Items.Add("白")     '白色を設定
            Else
                .Items.Add("黒")    '黒色を設定
            End If
            .Items.Add("赤")    '赤色を設定
            .Items.Add("緑")    '緑色を設定
            .Items.Add("黄")    '黄色を設定
            .Items.Add("青")    '青色を設定
            .Items.Add("紫")    '紫色を設定
            .Items.Add("水")    '水色を設定
            .Items.Add("グレー")    'グレーを設定
            .Items.Add("暗赤")   '暗赤色を設定
            .Items.Add("暗緑")   '暗緑色を設定
            .Items.Add("暗黄")   '暗黄色を設定
            .Items.Add("暗青")   '暗青色を設定
            .Items.Add("暗紫")   '暗紫色を設定
            .Items.Add("暗水")   '暗水色を設定
            .Items.Add("薄グレー")   '薄グレーを設定
            .Items.Add("濃グレー")   '濃グレーを設定
            .Items.Add("色選択") '色選択

            If G_DEF_COLOR_Moji <= 16 Then
                CmbMojiColor.SelectedIndex = G_DEF_COLOR_Moji - 1
            Else
                CmbMojiColor.Items.Add("選択色")
                CL_17_Moji = G_DEF_COLOR_Moji
                CmbMojiColor.SelectedIndex = 17
            End If
        End With

        'アプリケーションオブジェクト取得
        On Error Resume Next
        ' Errors are ignored while the application object is fetched, shown and asked for its
        ' active document, so a failure here does not stop the load.
        AppObj = GetAppObj()
        AppObj.Visible = True
        Dim DocObj
        DocObj = AppObj.ActiveDocument
        ' From here on, any error jumps to EndOfLine and skips the rest of the setup below,
        ' including the finish lists and the hidden starting state.
        On Error GoTo EndOfLine

        ' HWND_TOPMOST with SWP_NOSIZE and SWP_NOMOVE keeps the dialog above other
        ' windows without changing size or place. The zero coordinates are ignored.
        SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOSIZE Or SWP_NOMOVE)

        ' Centres the dialog on the primary screen. The / operator yields a Double and CInt rounds
        ' halves to even: a 1920 screen and an 801 form give 559.5, which places the form at 560.
        Me.Location = New Point(CInt((Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2),
                    CInt((Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2))

        'コンボボックスの初期設定
        Cmb_Ue_Siage.Items.Add("")
        Cmb_Ue_Siage.Items.Add("C")
        Cmb_Ue_Siage.Items.Add("G")
        Cmb_Ue_Siage.Items.Add("M")
        Cmb_Ue_Siage.Items.Add("P")
        Cmb_Ue_Siage.SelectedIndex = 0

        Cmb_Sita_Siage.Items.Add("")
        Cmb_Sita_Siage.Items.Add("C")
        Cmb_Sita_Siage.Items.Add("G")
        Cmb_Sita_Siage.Items.Add("M")
        Cmb_Sita_Siage.Items.Add("P")
        Cmb_Sita_Siage.SelectedIndex = 0

        ' Txt_Moji3 gets an empty first entry followed by fixed welding terms. Text is cleared so
        ' nothing is shown at start.
        Txt_Moji3.Items.Add("")
        Txt_Moji3.Items.Add("アークシーム溶接")
        Txt_Moji3.Items.Add("アークスポット溶接")
        Txt_Moji3.Items.Add("シーム溶接")
        Txt_Moji3.Items.Add("スポット溶接")
        Txt_Moji3.Items.Add("スロット溶接")
        Txt_Moji3.Items.Add("たいら")
        Txt_Moji3.Items.Add("とつ")
        Txt_Moji3.Items.Add("フラッシュ溶接")
        Txt_Moji3.Items.Add("プロジェクション溶接")
        Txt_Moji3.Items.Add("プラグ溶接")
        Txt_Moji3.Items.Add("へこみ")
        Txt_Moji3.Items.Add("摩擦溶接")
        Txt_Moji3.Text = ""

        ' Starting numbers: no symbol on either side (0) and bar 4 on both sides, the same value
        ' the handlers set when they hide a bar.
        Muki_No = 1
        Bunki_No = 0
        Ue_kigo_No = 0
        Sita_kigo_No = 0
        Ue_Bar_No = 4
        Sita_Bar_No = 4

        Frame1.Visible = False
        Frame2.Visible = False
        _Btn_Bunki_0.Visible = False
        ' Each group is hidden as a whole first, then only its default button is shown again, as
        ' with _Btn_Hata_1 here and _Btn_Ue_0 and _Btn_Sita_0 below.
        Hata_unshow()
        _Btn_Hata_1.Visible = True
        _Btn_Muki_0.Visible = False

        Txt_Ue_Kakudo.Visible = False
        Txt_Sita_Kakudo.Visible = False
        Txt_Ue_Kankaku.Visible = False
        Txt_Sita_Kankaku.Visible = False

        _Btn_Ue_San_0.Visible = False
        _Btn_Ue_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False
        _Btn_Sita_San_1.Visible = False

        Ue_Bar_unshow()
        Sita_Bar_unshow()

        Cmb_Ue_Siage.Visible = False
        Cmb_Sita_Siage.Visible = False

        Btn_Ue_unshow()
        _Btn_Ue_0.Visible = True
        Btn_Sita_Unshow()
        _Btn_Sita_0.Visible = True

        _Lbl_Ue_0.Visible = False
        _Lbl_Ue_1.Visible = False
        _Lbl_Ue_2.Visible = False
        _Lbl_Ue_3.Visible = False
        _Lbl_Ue_4.Visible = False
        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = False
        _Lbl_Sita_3.Visible = False
        _Lbl_Sita_4.Visible = False

        ' ChChidori starts hidden; the symbol 18 handler shows it only when both sides hold 18.
        ChChidori.Visible = False

' Reached both by normal fall-through and by any error after the GoTo. Either way, AppObj is set
' to Nothing before the handler exits.
EndOfLine:
        AppObj = Nothing
        Exit Sub
    End Sub

    Private Sub WeldingSymbol_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Restores what the paint handler disabled, then End terminates the whole process rather
        ' than only this form.
        MdrafEnable(True)

        End
    End Sub

    '全周現場
    Private Sub _Btn_Sita_kigo_20_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_20.Click
        ' Same layout as symbol 10: the text boxes are hidden and cleared, and only labels 2 and 3
        ' are shown.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 20
        _Btn_Sita_20.Visible = True

        Txt_Sita_Kakudo.Visible = False
        Txt_Sita_Kankaku.Visible = False
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = False
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        Sita_San_NO = 0
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    '段違い片面
    Private Sub _Btn_Sita_kigo_21_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_21.Click
        ' Same layout as symbol 8: both boxes are visible under 間隔, and the previous text is kept.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 21
        _Btn_Sita_21.Visible = True

        Txt_Sita_Kakudo.Visible = True
        _Lbl_Sita_1.Text = "間隔"
        Txt_Sita_Kankaku.Visible = True
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        _Lbl_Sita_0.Visible = True
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = True
        _Lbl_Sita_3.Visible = True
        _Lbl_Sita_4.Visible = False

        Sita_San_NO = 0
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window

        Btn_Sita_Kigo_After()
    End Sub

    'ビード
    Private Sub _Btn_Sita_kigo_22_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_22.Click
        ' Only the second text box is shown, with label 1 renamed 個数, and both boxes start empty.
        ' The finish combo and the bar are hidden, and Sita_Bar_No returns to 4.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 22
        _Btn_Sita_22.Visible = True

        Txt_Sita_Kakudo.Visible = False
        _Lbl_Sita_1.Text = "個数"
        Txt_Sita_Kankaku.Visible = True
        Txt_Sita_Kakudo.Text = ""
        Txt_Sita_Kankaku.Text = ""

        _Lbl_Sita_0.Visible = False
        _Lbl_Sita_1.Visible = True
        _Lbl_Sita_2.Visible = False
        _Lbl_Sita_3.Visible = False
        _Lbl_Sita_4.Visible = False
        _Btn_Sita_San_1.Visible = False
        _Btn_Sita_San_0.Visible = False

        Sita_San_NO = 0
        Cmb_Sita_Siage.Visible = False
        Cmb_Sita_Siage.Text = ""
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub

    'バタフライ
    Private Sub _Btn_Sita_kigo_23_Click(sender As Object, e As EventArgs) Handles _Btn_Sita_kigo_23.Click
        ' Same full-hide layout as symbol 12.
        Btn_Sita_Kigo_Before()
        Sita_kigo_No = 23
        _Btn_Sita_23.Visible = True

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
        Txt_Sita_Kakudo.Enabled = True
        Txt_Sita_Kankaku.Enabled = True
        Txt_Sita_Kakudo.BackColor = SystemColors.Window
        Txt_Sita_Kankaku.BackColor = SystemColors.Window
        Sita_Bar_unshow()
        Sita_Bar_No = 4

        Btn_Sita_Kigo_After()
    End Sub


End Class
