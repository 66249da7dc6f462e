' Declares the template form's combo box and text box controls and closes the form when either the
' OK or the Cancel button is clicked.
#Region " Imports "

Imports Plotsy.CGlobals
Imports System.ComponentModel.Design

#End Region

Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets these controls' events be bound by Handles clauses.
    ''' </summary>
    Private WithEvents cmbFontAT As System.Windows.Forms.ComboBox
    Private WithEvents txtThemeStr As System.Windows.Forms.TextBox
    Private WithEvents txtSeriesname As System.Windows.Forms.TextBox
    Private WithEvents cmbYAxis As System.Windows.Forms.ComboBox
    Private WithEvents cmbSeriesLineStyle As System.Windows.Forms.ComboBox
    Private WithEvents cmbSeriesColor As System.Windows.Forms.ComboBox
    Private WithEvents cmbDivisor As System.Windows.Forms.ComboBox

#Region " Frame Events - OK/Cancel "
    ''' <summary>
    ''' Both buttons run this same close call, so this method saves or discards nothing itself.
    ''' </summary>
    Private Sub cmdOkCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click, cmdOk.Click
        Me.Close()
    End Sub
#End Region

End Class
