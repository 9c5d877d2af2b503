' Windows Forms form class whose shown part keeps its constants, startup-mode and initial
' checkbox-state fields, and frees the form's component container on disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '定数
    Private Const C_STYLENAME_TEXT As String = "styText"


    Private Const C_CD14_WIDTH As Integer = 110
    Private Const C_CD4_WIDTH As Integer = 80
    Private Const C_NM_WIDTH As Integer = 290
    Private Const C_RM_WIDTH As Integer = 150
    Private Const C_OTHER_WIDTH As Integer = 70

    Private m_TopWiidCard As String
    Private m_Aimai As FRM_FK02_001.enmAimai

    '本画面の起動モード(①新規登録②登録画面で参照開いた時の参照)
    Private m_iniFK02Mode As FK02.FK02Mode
    Private m_iniSql As String

    '氏名の用のカナ変換用の配列


    '検索画面が開いた時の更新フラグの初期値（検索前の画面の「構成_設定」、「構成_完成」、「構成_無し」ボタン）
    Private m_init_KOUSEI_FL_CheckOn As Integer         '構成「設定」計上
    Private m_init_SYOKEIHI_FL_CheckOn As Integer       '諸経費計上
    Private m_init_GAIKOKU_FL_CheckOn As Integer        '外貨建て品目計上

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only when Dispose is called explicitly (disposing is True)
        ' and a container was created; on the finalizer path they are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form is disposed last, after the owned components, on both paths.
        MyBase.Dispose(disposing)
    End Sub

End Class
