' Designer-managed part of the form: it releases the component container on disposal and declares
' the form's controls as WithEvents fields, alongside module-level flags, a screen-definition XML
' holder and a stored connection state.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.MultiRow.TextBoxCell
Imports System.Data.OleDb
Imports System.Math
Imports System.Xml

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Export.Pdf
Imports GrapeCity.ActiveReports.Document

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmH0322MH
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container can be Nothing when no components were added, so it is checked first, and
        ' it is disposed only on an explicit Dispose call rather than from finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base form still releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind directly to these controls' events.
    ''' </summary>
    Friend WithEvents txtSiire As NnsTextBox.NnsTextBox
    Friend WithEvents txtDummy As System.Windows.Forms.TextBox
    Friend WithEvents lblUNSOU As System.Windows.Forms.Label
    Friend WithEvents txtUnsou As NnsTextBox.NnsTextBox
    Friend WithEvents mrsMeisai As GrapeCity.Win.MultiRow.GcMultiRow
    Friend WithEvents Template_MT03221 As H0322MH.Template_F0322MH
    Friend WithEvents txtKaiseiDummy As System.Windows.Forms.TextBox
    Friend WithEvents btn全取消 As System.Windows.Forms.Button
    Friend WithEvents btn全解除 As System.Windows.Forms.Button
    Friend WithEvents lbl全行Guid As System.Windows.Forms.Label

#Region " 定数定義 "
#End Region

#Region " 変数定義 "
    Dim mblnChk_Cancel As Boolean                                   '取消チェック  True:チェック False:非チェック
    Dim mblnERR_On As Boolean                                       'エラー判定    True:エラー有り False:正常

    Dim mblnFlgUpKey As Boolean                                     'アップキー・ダウンキー判定

    Dim mXml画面定義 As XmlData

    ''' <summary>
    ''' Starts as Closed, the enum's zero value, until assigned.
    ''' </summary>
    Dim mIniCnnState As ConnectionState                             'DB接続状態

    Dim mblnFlgMrsNG As Boolean

#End Region

End Class
