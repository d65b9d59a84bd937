' Declares the main window form's control fields together with its construction and disposal. The
' constructor runs the base Form setup and then InitializeComponent, which by designer convention
' creates the controls and stores them in the WithEvents fields below. Any event handlers bound
' through Handles clauses attach when those fields are assigned. Disposal releases the designer's
' component container before the base form releases its own resources.
Imports System
Imports System.ComponentModel 'Background Worker
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Anything that reads or changes a control must come after InitializeComponent, because until
    ''' then the WithEvents fields are still Nothing.
    ''' </summary>
    Public Sub New()
        ' Runs the Form constructor first, so the base window state exists before any child
        ' controls are created and added.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form always disposes, even if disposing the
        ' component container throws.
        Try
            ' When disposing is False, the call comes from finalization, and other managed objects
            ' must not be touched then. The Nothing check covers a form whose designer never
            ' created a container, so it avoids a NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag lets Form decide whether to release managed children
            ' or only native handles.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields rewire Handles-clause handlers whenever they are reassigned. Replacing a
    ''' control instance moves its handlers to the new one, and setting the field to Nothing
    ''' detaches them. Friend access lets other code in the same assembly reach these controls.
    ''' </summary>
    Friend WithEvents lstFile As System.Windows.Forms.ListBox
    Friend WithEvents OpenDLG As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnMux As System.Windows.Forms.Button
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents SaveDLG As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents combFPS As System.Windows.Forms.ComboBox
    Friend WithEvents lstvMux As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstFPS As System.Windows.Forms.ListBox
    Friend WithEvents scrollbDelay As System.Windows.Forms.HScrollBar
    Friend WithEvents lstDelay As System.Windows.Forms.ListBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may update controls
    ''' directly. However, a long-running handler blocks the whole form until it returns.
    ''' </summary>
    Friend WithEvents timeShell As System.Windows.Forms.Timer
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAOT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQueue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddToQueue As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch this form's controls. ProgressChanged
    ''' and RunWorkerCompleted are raised back on the thread that called RunWorkerAsync, so if that
    ''' is the UI thread, they are the places to update controls.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMinimizeTray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabpMux As System.Windows.Forms.TabPage
    Friend WithEvents tabpJoin As System.Windows.Forms.TabPage
    Friend WithEvents tabpSplit As System.Windows.Forms.TabPage
    Friend WithEvents tabpExtract As System.Windows.Forms.TabPage
    Friend WithEvents lstvJoin As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnJoinSave As System.Windows.Forms.Button
    Friend WithEvents btnJoinQueue As System.Windows.Forms.Button
    Friend WithEvents btnJoin As System.Windows.Forms.Button
    Friend WithEvents btnJoinUp As System.Windows.Forms.Button
    Friend WithEvents btnJoinDown As System.Windows.Forms.Button
    Friend WithEvents btnJoinAdd As System.Windows.Forms.Button
    Friend WithEvents btnJoinRemove As System.Windows.Forms.Button
    Friend WithEvents btnJoinClear As System.Windows.Forms.Button
    Friend WithEvents lstJoinResolution As System.Windows.Forms.ListBox
    Friend WithEvents lstJoinDuration As System.Windows.Forms.ListBox
    Friend WithEvents lstJoinFormat As System.Windows.Forms.ListBox
    Friend WithEvents lstJoinFile As System.Windows.Forms.ListBox
    Friend WithEvents txtExtract As System.Windows.Forms.TextBox
    Friend WithEvents lstvExtract As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnExtractOpen As System.Windows.Forms.Button
    Friend WithEvents btnExtract As System.Windows.Forms.Button
    Friend WithEvents lstExtractFile As System.Windows.Forms.ListBox
    Friend WithEvents lstExtractCL As System.Windows.Forms.ListBox
    Friend WithEvents FolderDLG As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents mnuSaveSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents radioTime As System.Windows.Forms.RadioButton
    Friend WithEvents radioSize As System.Windows.Forms.RadioButton
    Friend WithEvents btnSplit As System.Windows.Forms.Button
    Friend WithEvents mnuPARCustom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnutxtPARCustom As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents lstTitle As System.Windows.Forms.ListBox
    Friend WithEvents mnuPARntscWidescreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPARntscStandard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPAROne2One As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents maskStartDuration As System.Windows.Forms.MaskedTextBox
    Friend WithEvents radioExtractDuration As System.Windows.Forms.RadioButton
    Friend WithEvents maskedEndDuration As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuClearLogFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSendBugReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuiOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUseSBTL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommandLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This is a second UI-thread timer, independent of timeShell. Each timer has its own Interval
    ''' and Enabled state, so starting or stopping one does not affect the other.
    ''' </summary>
    Friend WithEvents timeShell2 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Unlike the control fields, this is plain form state and is not set by the designer. Starting
    ''' at String.Empty rather than Nothing means string members such as Length or Trim can be
    ''' called on it before any other value is assigned, without throwing a NullReferenceException.
    ''' </summary>
    Private sPAR As String = String.Empty

#End Region

End Class
