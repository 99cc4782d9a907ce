' Part of the main window's partial class: it declares the menu items, separators and status-bar
' labels that the form's other code reaches through WithEvents fields, plus a thread-pool timer.
' On disposal it releases the designer's component container before the base form tears down its
' window and child controls.
Option Explicit On

Imports System.Threading
Imports Host
Imports TaldaLia
Imports Custom

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no container-owned components, and
        ' disposing is False when called from the finalizer, where other managed objects must not
        ' be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, including when components is Nothing, so the base form always
        ' releases its handle and controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these items' events, and assigning a
    ''' new item to a field moves those handlers from the old item to the new one.
    ''' </summary>
    Friend WithEvents mnu_Report_UnNormalRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Report_NormalRecord As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_ServerName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_ServerStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnu_KQ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_RuleDefine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_ShiftDefine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_Holiday As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_KQ_BatchShift As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_UnShiftReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_ShiftReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_KQ_SignCard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_AskLeave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_WorkOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_OverWork As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_KQ_DataAnalyze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_DetailReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_MonthReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_KQ_ClearData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_System_FunctionKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_System_FunctionKeyTrigger As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_System_RingBell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Lift_Person As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Report_ErrorLog As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' System.Threading.Timer runs its callback on a thread-pool thread, so any change to the
    ''' form's controls from it must go through Invoke or BeginInvoke. This field also keeps the
    ''' timer reachable, so it is not collected while running.
    ''' </summary>
    Private StatusTimer As System.Threading.Timer
    '记录一下daybreak的天数，需要定期重新定向记录
End Class
