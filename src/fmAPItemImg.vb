' Holds the designer-side part of a form: a Dispose override that frees the designer's component
' container, the form's WithEvents controls, and the per-instance fields (connections, directory
' and mode strings, page counters, page sizes) that the form's other code reads and writes. Event
' handlers in other parts of the class reach these controls through Handles clauses, and all of
' that code on one form instance shares the fields.
Option Strict Off
Imports Fits.Base
Imports Fits.Data
Imports Fits.Dialogs
Imports Fits.C1Base
Imports Fits.C1FlexGrid
Imports Fits.Facilities.WinForms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Threading
Imports APItem.fmAPItem.MENUITEM

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fmAPItemImg
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not from
            ' finalization, and components is Nothing when the designer created no non-visual
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose tears down the window handle and the child controls, so it
            ' must run last whatever happened above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new object to a
    ''' field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents cmdHttpImgDir As System.Windows.Forms.Button
    Friend WithEvents txtHttpImgDir As System.Windows.Forms.TextBox
    Friend WithEvents cmdUpdateProg As System.Windows.Forms.Button
    Friend WithEvents cmdImg2Upload As System.Windows.Forms.Button
    Friend WithEvents cmdSendImg As System.Windows.Forms.Button
    Friend WithEvents chkSendToAVM As System.Windows.Forms.CheckBox
    Friend WithEvents cmdGenMenuJSON As System.Windows.Forms.Button
    Friend WithEvents txtItemNameJP As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtItemNameENG As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtItemDscpENG As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtItemDscpJP As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK2 As System.Windows.Forms.Button
    Friend WithEvents pnlTypeExt As System.Windows.Forms.Panel
    Friend WithEvents cmdOK3 As System.Windows.Forms.Button
    Friend WithEvents lblTypeName As System.Windows.Forms.Label
    Friend WithEvents txtTypeNameENG As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTypeNameJP As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDispName As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim fields in a class are Private, so only this form's code sees them, and each starts as
    ''' Nothing or 0 until assigned.
    ''' </summary>
    Dim msMenuTypeSQLWhere As String
    Dim msTblInfoAreaName As String
    Dim msENG_JP As String
    Dim msAVMMode As String
    Dim msAVMJSONPath As String
    Dim miMAXTYPE As Integer

    Dim msBIG5JP As String
    Dim msAVMIP As String

    Dim mCnt As FitsConnection
    Dim mCntIDMENU As FitsConnection
    Dim msUploadDir As String
    Dim msItemJPGDir As String
    Dim mfcMenuExt As FitsConnection   '行動獨立資料庫
    Dim msCntMenuExt As String

    Dim mTypePage As Integer
    Dim mItemPage As Integer
    Dim mTypePages As Integer

    ' Types on one page of type buttons, and items on one page of item buttons.
    Const TypeMax = 35
    Const ItemMax = 30

    ' The type shown on the item buttons, and the page of its items that they show.
    Dim msTypeNo As String
    Dim miItemPage As Integer
    Dim lang As String

End Class
