'----------------------------------------------------------------------
'   色選択ダイアログ（001/003/012 共用）
'   COLOR_NO : 色番号（入力＝初期選択、出力＝選択色）GET_COLOR2 の番号 1～263
'   OK_FLG   : OK で閉じた時のみ True
'----------------------------------------------------------------------
Partial Public Class fmCOLOR_DLG
    ''' <summary>
    ''' The caller sets COLOR_NO before showing the dialog and should read it back only when OK_FLG
    ''' is True.
    ''' </summary>
    Public COLOR_NO As Integer = 1
    Public OK_FLG As Boolean = False
    ' 色見本 24列 × 11行（1～255 固定色、256～263 ユーザー色）
    Private Const COLS As Integer = 24
    Private Const CELL As Integer = 16
    Private Const MAX_NO As Integer = 263
    ' GET_COLOR2 を持つ呼出し元フォーム
    Private SrcForm As Object

    Private Sub fmCOLOR_DLG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on load so closing by any way other than OK leaves False.
        OK_FLG = False
        ' Any open form exposing GET_COLOR2 supplies the swatch colours; the last one found wins,
        ' and the call below is late-bound through Object.
        For Each f As Form In Application.OpenForms
            If f.GetType().GetMethod("GET_COLOR2") IsNot Nothing Then SrcForm = f
        Next
        lblColor.Text = "色番号：" & COLOR_NO
    End Sub

    Private Sub picColor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picColor.Paint
        ' Without a source form no swatches are drawn, though clicks still change COLOR_NO.
        If SrcForm Is Nothing Then Exit Sub
        For no As Integer = 1 To MAX_NO
            ' Number 30 lands at column 5, row 1, that is x 80, y 16.
            Dim rc As New Rectangle(((no - 1) Mod COLS) * CELL, ((no - 1) \ COLS) * CELL, CELL - 1, CELL - 1)
            Using br As New SolidBrush(SrcForm.GET_COLOR2(no))
                e.Graphics.FillRectangle(br, rc)
            End Using
            e.Graphics.DrawRectangle(Pens.Black, rc)
            If no = COLOR_NO Then
                rc.Inflate(-2, -2)
                e.Graphics.DrawRectangle(Pens.White, rc)
                rc.Inflate(-1, -1)
                e.Graphics.DrawRectangle(Pens.Black, rc)
            End If
        Next
    End Sub

    Private Sub picColor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picColor.MouseDown
        ' Inverse of the paint layout: a click at (85, 20) gives 1 * 24 + 5 + 1 = 30.
        Dim no As Integer = (e.Y \ CELL) * COLS + (e.X \ CELL) + 1
        ' Points right of the 24th column would wrap into the next row, so they are ignored.
        If e.X >= COLS * CELL Or no > MAX_NO Then Exit Sub
        COLOR_NO = no
        lblColor.Text = "色番号：" & COLOR_NO
        picColor.Invalidate()
    End Sub

    ''' <summary>
    ''' MouseDown has already picked the cell, so this confirms that colour.
    ''' </summary>
    Private Sub picColor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picColor.DoubleClick
        btn_ok.PerformClick()
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        OK_FLG = True
        Me.Close()
    End Sub

    Private Sub btn_can_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_can.Click
        OK_FLG = False
        Me.Close()
    End Sub
End Class
