Option Strict Off
Option Explicit On
''' <summary>
''' Shown while files convert. It has no close box, so the caller must close it.
''' </summary>
Friend Class Form2
	Inherits System.Windows.Forms.Form
	'変換処理状況を表示する FORM
	'プログレスバー表示処理を追記
End Class
