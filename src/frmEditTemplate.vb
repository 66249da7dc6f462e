' Declares the controls and working state of a Windows form for editing a graph's series, axes,
' theme and file settings, and builds those controls when the form is constructed. Option Compare
' Text makes every string comparison and Like test in this file ignore case, so "Line" and "line"
' compare equal. The form keeps a reference to the graph being edited, an integer ID for it, and
' the index of the current axis. Dispose releases the component container before handing off to
' the base form.
Option Compare Text

Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-visual components; it can be Nothing, which is why Dispose checks it
    ''' first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tabSeries As System.Windows.Forms.TabPage
    Friend WithEvents grpSeriesTheme As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDeleteTheme As System.Windows.Forms.Button
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents numSymbolSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbSeriesType As System.Windows.Forms.ComboBox
    Friend WithEvents lblLabel As System.Windows.Forms.Label
    Friend WithEvents lblYAxis As System.Windows.Forms.Label
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents lblLineStyle As System.Windows.Forms.Label
    Friend WithEvents grpYAxis As System.Windows.Forms.GroupBox
    Friend WithEvents cmdThemeAdd As System.Windows.Forms.Button
    Friend WithEvents cmdSelectColumns As System.Windows.Forms.Button
    Friend WithEvents lstSeries As System.Windows.Forms.ListBox
    Friend WithEvents grpGraph As System.Windows.Forms.GroupBox
    Friend WithEvents lbltheme As System.Windows.Forms.Label
    Friend WithEvents cmbTheme As System.Windows.Forms.ComboBox
    Friend WithEvents lblYColID As System.Windows.Forms.Label
    Friend WithEvents cmbYPos As System.Windows.Forms.ComboBox
    Friend WithEvents lblGraphType As System.Windows.Forms.Label
    Friend WithEvents lstGraphTemplateType As System.Windows.Forms.ComboBox
    Friend WithEvents lblxpos As System.Windows.Forms.Label
    Friend WithEvents cmbXPos As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents butAddYAxis As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblDivisor As System.Windows.Forms.Label
    Friend WithEvents lblAxesUnits As System.Windows.Forms.Label
    Friend WithEvents lbUnits As System.Windows.Forms.Label
    Friend WithEvents butPromote2 As System.Windows.Forms.Button
    Friend WithEvents butPromote1 As System.Windows.Forms.Button
    Friend WithEvents cmbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents txtGraphName As System.Windows.Forms.TextBox
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents lblFileNamePath As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblFileNameCap As System.Windows.Forms.Label
    Friend WithEvents cmdThemeSelect As System.Windows.Forms.Button
    Friend WithEvents lblFilter As System.Windows.Forms.Label

    ''' <summary>
    ''' Declaring an upper bound of -1 gives each of these arrays zero elements, so it must be
    ''' resized with ReDim before any index is read or written, or an IndexOutOfRangeException is
    ''' thrown.
    ''' </summary>
    Private cmbLineStyles(-1) As System.Windows.Forms.ComboBox
    Private cmbFont(-1) As System.Windows.Forms.ComboBox
    Private cmbColor(-1) As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Friend makes the graph and its ID reachable from anywhere in the same assembly.
    ''' </summary>
    Friend edtGraph As modPLOTSY.clsGraph
    Friend edtGraphID As Integer
    ''' <summary>
    ''' Starts at axis index 0.
    ''' </summary>
    Private curAxisID As Integer = 0

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent has run, so it must
    ''' come before any use of them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on an explicit Dispose call (disposing True), not
            ' during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed even if releasing the container
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
