' Partial main form that holds shared state: a remote-access flag, the usage date range, the menu
' selection count and the position of the last search match.
Imports System.ComponentModel
Imports Microsoft.Win32


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates the form's controls through InitializeComponent before anything else uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The setter stores the value straight into _RemoteAccess, with no checks and no change
    ''' notification.
    ''' </summary>
    Public Property RemoteAccess() As Boolean
        Get
            Return _RemoteAccess
        End Get
        Set
            _RemoteAccess = Value
        End Set
    End Property
    Private _RemoteAccess As Boolean

    Private ttpButtons() As ToolTip

    '使用開始日、終了日
    Public MainStartDate As Date
    Public MainEndDate As Date

    'メニュー選択数を保存
    Private FirstSelIdx As Integer

    '検索文字列の存在する箇所を記録
    Private SearchTableIdx As Integer
    ''' <summary>
    ''' Works as a pair with SearchTableIdx to record where the search string was found.
    ''' </summary>
    Private SearchItemIdx As Integer

    Private components As System.ComponentModel.IContainer

End Class
