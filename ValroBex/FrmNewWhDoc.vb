' Partial Windows Forms class for a warehouse document form. It releases designer-created
' components when disposed, declares the form's WithEvents controls, and exposes public fields: a
' Form reference, two document-type enum values and a SQL connection.
Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary.MsgBox
Imports AmirLibrary.Numbers2Farsi
Imports System.Data.SqlClient
Imports SR_Common.Enums
Imports SR_Common.Kala
Imports SR_Common.WarehouseDocument

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' Components are released only on explicit disposal (disposing is True). The Nothing
            ' check covers a form whose designer created no non-control components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposal releases the window handle and the child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these fields; assigning a new control
    ''' to a field moves those bindings to the new instance.
    ''' </summary>
    Friend WithEvents btnEditPerson As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Uc_KalaShortKey1 As ValroBex.uc_KalaShortKey
    Friend WithEvents btnChangeFont_ucKalaShortKey As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnHelp As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnTest As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnChangeFont_txtPayablePrice As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents chkPayablePrice As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkDefaultColorInPurchaseInvoice As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents txtReferenceValue As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkGridEX_AlternatingColorsEnabled As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ColorPicker_GridEX_AlternatingBackColor As DevComponents.DotNetBar.ColorPickerDropDown
    Friend WithEvents btnStock As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents txtTotalDecrease As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtTotalIncrease As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnWhDocHInvoiceDecrease As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnWhDocHInvoiceIncrease As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Panel_Stock As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lblStockMainMeasurUnit_N As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtStock As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX

#Region " Class Members"
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewWhDoc\"

    ''' <summary>
    ''' Holds a Form reference and stays Nothing until some code assigns it.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form

    ''' <summary>
    ''' Until assigned, each of these enum fields holds its enum's zero value.
    ''' </summary>
    Public Fix_WhDocType1_ID_ As Enums.Fix_WhDocType1
    Public Fix_WhDocType2_ As Enums.Fix_WhDocType2
    ''' <summary>
    ''' Stays Nothing until assigned.
    ''' </summary>
    Public cn_Temp As SqlConnection

#End Region

End Class
