' Holds the state of the main MDI form: a DataTable and DataView for the definition file list,
' private initialization and resize flags, and public flags that other code can read or set. The
' constructor builds the designer controls. Dispose releases the designer component container
' before handing off to the base form.
Option Strict On
Option Explicit On

Imports System.Data

Imports SpreadsheetGear


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MdiMain
    Inherits System.Windows.Forms.Form

    '==========================================================================================
    ' Controls
    '==========================================================================================
    Private components As System.ComponentModel.IContainer

    '==========================================================================================
    ' Variables
    '==========================================================================================
    '自動生成変数
    Private DtSrcFile As System.Data.DataTable = Nothing                                '[DataTable]定義書ファイル一覧
    Private DvSrcFile As DataView = Nothing                                             '[DataView]定義書ファイル一覧

    '本クラスで使用する変数
    Private InitOk As Boolean = False                                                   '[Boolean]フォーム初期化完了FLG
    Private ResizeEndIf As Boolean = False                                               '[Boolean]コントロールサイズ調整の必要性FLG true:リサイズ必要 / false:リサイズ不要

    'アプリケーション連携
    Public AppRegistIf As Boolean = False                                               '[Boolean]主キー登録用エディタ呼び出し中のフラグ
    Public ProgRnChgIf As Boolean = False                                               '[Boolean]他モジュールが処理カレントの場合true 

    ''' <summary>
    ''' Field initializers above have already run when InitializeComponent builds the designer
    ''' controls, so the flags start False.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on explicit disposal, not from finalization, and
        ' the container is checked because it may never have been created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the base form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
