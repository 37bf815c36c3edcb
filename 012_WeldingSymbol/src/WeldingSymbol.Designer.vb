Partial Class WeldingSymbol
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'これは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Public WithEvents _Btn_cancel_1 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_18 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_17 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_15 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_14 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_13 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_12 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_11 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_10 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_9 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_8 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_7 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_6 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_5 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_4 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_3 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_kigo_0 As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _Btn_cancel_0 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_18 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_15 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_12 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_11 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_10 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_9 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_8 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_7 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_6 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_5 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_4 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_3 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_kigo_0 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txtSize As System.Windows.Forms.TextBox
    Public WithEvents btn_End As System.Windows.Forms.Button
    Public WithEvents btn_yousetu As System.Windows.Forms.Button
    Public WithEvents Btn_Reset As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_14 As System.Windows.Forms.Button
    Public WithEvents _Btn_Sita_16 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_12 As System.Windows.Forms.Button
    Public WithEvents _Btn_Ue_10 As System.Windows.Forms.Button
#End Region
    Dim ec As Integer = 0
    Dim nEnt(40) As Integer
    Dim sc(2) As Double
    Dim Cp(2) As Double
    Dim Sp(2) As Double
    Dim Ep(2) As Double
    Dim stp(2) As Double
    Dim edp(2) As Double
    Dim kgp(2) As Double
    Dim Mstp1(2) As Double
    Dim Mojip1(2) As Double
    Dim Mojip2(2) As Double
    Dim Mojip3(2) As Double
    Dim Ue_Mojip(2) As Double
    Dim Sita_Mojip(2) As Double
    Dim Mstp(2) As Double
    Dim Kstp(2) As Double
    Dim TU1(2) As Double
    Dim TU2(2) As Double
    Dim TU3(2) As Double
    Dim TS1(2) As Double
    Dim TS2(2) As Double
    Dim TS3(2) As Double
    Dim G_DEF_COLOR_Line As Integer = 1
    Dim G_DEF_COLOR_Kigou As Integer = 1
    Dim G_DEF_COLOR_Moji As Integer = 1
    Dim CL_17_Line As Integer = 1
    Dim CL_17_Kigou As Integer = 1
    Dim CL_17_Moji As Integer = 1
End Class
