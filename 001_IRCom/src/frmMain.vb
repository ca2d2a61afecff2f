' Declares the main window's controls and creates the serial, PLC, logging, option, MxComp and
' licence helper objects as fields. Field initializers run before the constructor body, so these
' helpers exist before InitializeComponent builds the controls. Dispose releases the designer
' component container first and then the base form.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports MITSUBISHI.Component

'コンパネ
'https://www.mitsubishielectric.co.jp/fa/comp/integrated/ia/cimon/mxc/g_spec.html
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is released only on an explicit dispose (disposing True). It is
            ' skipped when the container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtAdrReceptacleType As System.Windows.Forms.TextBox
    Friend WithEvents txtAdrSoftVer As System.Windows.Forms.TextBox
    Friend WithEvents txtAdrProtocolID As System.Windows.Forms.TextBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows.Forms.Timer raises Tick on the UI thread, so its handler can update controls
    ''' directly.
    ''' </summary>
    Friend WithEvents ViewTimer As System.Windows.Forms.Timer
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' These seven-segment display arrays are separate controls, each updated on its own.
    ''' </summary>
    Friend WithEvents segLogCount As DmitryBrant.CustomControls.SevenSegmentArray
    Friend WithEvents segMeasuredValue As DmitryBrant.CustomControls.SevenSegmentArray
    Friend WithEvents segWatchDog As DmitryBrant.CustomControls.SevenSegmentArray
    Friend WithEvents chkCRC As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents クリアCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lampStart As Led.Lamp
    Friend WithEvents lampConnect As Led.Lamp
    Friend WithEvents lblRevData As System.Windows.Forms.Label
    Friend WithEvents segTemp As DmitryBrant.CustomControls.SevenSegmentArray
    Friend WithEvents chkComError As System.Windows.Forms.CheckBox
    Friend WithEvents SegTempK As DmitryBrant.CustomControls.SevenSegmentArray
    Friend WithEvents SegPress As DmitryBrant.CustomControls.SevenSegmentArray
    Friend WithEvents lblValErrorFlag As System.Windows.Forms.Label
    Friend WithEvents lblErrorFlag As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnOption As System.Windows.Forms.Button

    'ライセンス
    Private _g_Licence As New clsLicence
    ''' <summary>
    ''' Until it is assigned, this holds DateTime.MinValue.
    ''' </summary>
    Private LicenceDate As DateTime

#Region "インスタンス生成"

    'クラスのインスタンス生成

    Private WithEvents _g_Serial As New clsSerial
    ''' <summary>
    ''' WithEvents lets methods in this class handle this object's events through Handles clauses.
    ''' </summary>
    Private WithEvents _g_PLC As New clsPlc
    Private WithEvents _g_Log As New clsLogging
    ''' <summary>
    ''' This field is not declared WithEvents, so Handles clauses cannot bind to its events.
    ''' </summary>
    Private _g_Option As New clsOption
    Private WithEvents _g_MxComp As New clsMxComp

#End Region

    ''' <summary>
    ''' Starting these as empty strings rather than Nothing lets string operations run on them
    ''' before any value arrives.
    ''' </summary>
    Dim _valPressure As String = ""
    Dim _valTemperature As String = ""

    ''' <summary>
    ''' The constructor only runs the designer setup.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
