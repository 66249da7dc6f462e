' Holds the designer-managed part of the frmPLOTSY form: the form-wide fields for display mode,
' graph count, current page, title and a page Bitmap with its Graphics, plus the WithEvents
' controls that event handlers bind to. The constructor builds every control through
' InitializeComponent and then adjusts the top tool strip panel and the tool strip order so the
' menu and toolbar rows lay out as intended on Mono. Dispose releases the designer's component
' container before handing off to the base Form. Because of Option Compare Text, string
' comparisons made with = or Like in this file ignore case.
Option Compare Text
Option Strict On
Option Explicit On
Imports System
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'dim global variables
    ''' <summary>
    ''' Field initializers such as this one and NumGraphs run at the start of New, before
    ''' InitializeComponent, so these defaults hold before any control exists.
    ''' </summary>
    Private curDisplayMode As eDisplayMode = eDisplayMode.Full
    ''' <summary>
    ''' Starts at one rather than zero, while glbCurPage has no initializer and so keeps the Integer
    ''' default of 0 until code assigns it.
    ''' </summary>
    Private NumGraphs As Integer = 1
    Private glbCurPage As Integer
    ' variable for displaying the name of the run 
    Private glbTitle As String = ""
    ''' <summary>
    ''' Both start as Nothing, and nothing in this file creates them. The Dispose override below
    ''' only releases the components container, so it does not reach this Bitmap or Graphics.
    ''' </summary>
    Private pageBitmap As System.Drawing.Bitmap
    Private pageGraphics As System.Drawing.Graphics

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to whatever object the field currently holds.
    ''' Assigning a new control to one of these fields moves the handlers from the old object to the
    ''' new one.
    ''' </summary>
    Friend WithEvents mnuViewToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sclPage As System.Windows.Forms.VScrollBar
    Friend WithEvents cmbOverlayMode As System.Windows.Forms.ComboBox
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents tsmExportData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNewGraphType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLoadGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEditGraphType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmViewDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbEditGraphType As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbs1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbs2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbs3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents butNewGraphType As System.Windows.Forms.Button
    Friend WithEvents tsbPageSetup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmEditStyles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblOverlay As System.Windows.Forms.Label
    Friend WithEvents grpRun As System.Windows.Forms.GroupBox
    Friend WithEvents grpGraph As System.Windows.Forms.GroupBox
    Friend WithEvents tsbEditStyles As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuDataSource As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tscRenameDataSourceDescription As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscDeleteDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscViewDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstGraphTemplate As System.Windows.Forms.ListBox
    Friend WithEvents mnuGraphTemplate As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tscDeleteGraphTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscEditGraphType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscNewGraphTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscSaveGraphTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSaveGraphTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscSeries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSeries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents butSeries As System.Windows.Forms.Button
    Friend WithEvents tsbSeries As System.Windows.Forms.ToolStripButton
    Friend WithEvents butEditGraphType As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents tscThemes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmThemes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbThemes As System.Windows.Forms.ToolStripButton
    Friend WithEvents butThemes As System.Windows.Forms.Button
    Friend WithEvents tsmOpenDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOpenGraphTemplate As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' InitializeComponent must run first, because ToolStripContainer1, mnuMain and mnuToolStrip
    ''' are only created there. Touching them earlier would hit Nothing. For example, if
    ''' mnuMain.TabIndex is 0, mnuToolStrip gets 1 and so comes after the menu.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Mono lays the content panel over the second tool strip row (the main menu) otherwise.
        ToolStripContainer1.TopToolStripPanel.AutoSize = False
        ' Mono puts the tool strips into rows in TabIndex order: the menu row first, the toolbar below.
        mnuToolStrip.TabIndex = mnuMain.TabIndex + 1
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures MyBase.Dispose still runs if disposing the components
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects must not be touched. The container may also be Nothing if the designer never
            ' registered a component in it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposal tears down the window handle and the child controls it owns.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
