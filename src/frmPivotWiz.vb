' Declares the fields, constructor and Dispose override of a Windows Forms window that carries
' spreadsheet controls, option boxes and list views. The constructor runs InitializeComponent, and
' Dispose releases the component container before passing control to the base form. Public
' spreadsheet and combo box fields can be assigned by outside code, while the private collections,
' counters and flags hold state shared by the form's other members. Importing Thread lets its
' shared members be called without naming the class.
Imports System.Threading.Thread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPivotWiz
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#Region "Public Members"
    ''' <summary>
    ''' These public fields are not declared WithEvents, so Handles clauses cannot bind to their
    ''' events, and each one stays Nothing until some code assigns it.
    ''' </summary>
    Public xls1 As AxOWC11.AxSpreadsheet
    Public xls2 As AxOWC11.AxSpreadsheet
    Public xlColList1 As ComboBox
    Public xlColList2 As ComboBox
#End Region
#Region "Private Members"
    ''' <summary>
    ''' A VB array bound of 256 gives 257 slots, indices 0 through 256. Each slot holds Nothing
    ''' until a Collection is stored there, so code that reads a slot must allow for an empty one.
    ''' </summary>
    Private ValList1(256) As Collection
    Private ValList2(256) As Collection
    Private Groups As Collection
    ''' <summary>
    ''' Both counts start at 0 when the form is created, because Integer fields default to zero.
    ''' </summary>
    Private FldCount1 As Integer
    Private FldCount2 As Integer
    ''' <summary>
    ''' Starts at 0 like any Integer field, so any use before it is set sees column zero.
    ''' </summary>
    Private CommentColN As Integer
    ''' <summary>
    ''' Both flags start False. bListIsBuilt is Public even though it sits in the private region, so
    ''' code outside the form can read and change it.
    ''' </summary>
    Private bFromDblClick As Boolean
    Public bListIsBuilt As Boolean
#End Region
#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents fields below stay Nothing until
    ''' it does, and any access to them before that point would fail.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call, when disposing is True, and
        ' only if it exists. During finalization, managed components are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, so the form releases its own resources even when there
        ' is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields move their Handles-bound event handlers to whatever object is assigned to
    ''' them. Reassigning one detaches the handlers from the old control and attaches them to the
    ''' new one.
    ''' </summary>
    Friend WithEvents tc1 As System.Windows.Forms.TabControl
    Friend WithEvents pgSettings As System.Windows.Forms.TabPage
    Friend WithEvents pgResult As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tValueTitle1 As System.Windows.Forms.TextBox
    Friend WithEvents cbxValue1 As System.Windows.Forms.ComboBox
    Friend WithEvents tGroupTitle1 As System.Windows.Forms.TextBox
    Friend WithEvents cbxGroup1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tValueTitle2 As System.Windows.Forms.TextBox
    Friend WithEvents cbxValue2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbxGroup2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbxFilter1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents flComment As System.Windows.Forms.CheckBox
    Friend WithEvents flPercentage As System.Windows.Forms.CheckBox
    Friend WithEvents flDifference As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tCommentsTitle As System.Windows.Forms.TextBox
    Friend WithEvents tPercentageTitle As System.Windows.Forms.TextBox
    Friend WithEvents tDifferenceTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tCommentPos As System.Windows.Forms.TextBox
    Friend WithEvents tCommentNA As System.Windows.Forms.TextBox
    Friend WithEvents tCommentNeg As System.Windows.Forms.TextBox
    Friend WithEvents tCommentZero As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Unlike xls1 and xls2, this spreadsheet field is declared WithEvents, so its events can be
    ''' handled through Handles clauses.
    ''' </summary>
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents bMail1 As System.Windows.Forms.Button
    Friend WithEvents bPrint1 As System.Windows.Forms.Button
    Friend WithEvents bHideShow1 As System.Windows.Forms.Button
    Friend WithEvents bSave1 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ttOpen1 As System.Windows.Forms.ToolTip
    Friend WithEvents bBuild As System.Windows.Forms.Button
    Friend WithEvents rbIgnore As System.Windows.Forms.RadioButton
    Friend WithEvents rbError As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents AxSession1 As AxMSMAPI.AxMAPISession
    Friend WithEvents AxMsg1 As AxMSMAPI.AxMAPIMessages
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cbxFunction As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbxFilter2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend scope makes these controls reachable from any code in the same assembly, not only
    ''' from this form.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents bClearAll1 As System.Windows.Forms.Button
    Friend WithEvents bCheckAll1 As System.Windows.Forms.Button
    Friend WithEvents bClearAll2 As System.Windows.Forms.Button
    Friend WithEvents bCheckAll2 As System.Windows.Forms.Button
    Friend WithEvents lvValues1 As System.Windows.Forms.ListView
    Friend WithEvents ColValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvValues2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents dlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents lResult1 As System.Windows.Forms.Label
    Friend WithEvents cbxTotal1 As System.Windows.Forms.ComboBox
    Friend WithEvents bCopyComments As System.Windows.Forms.Button
    ''' <summary>
    ''' This is the last control field. The region ends here, and the class has no further members
    ''' in this part.
    ''' </summary>
    Friend WithEvents bUpdateSettings As System.Windows.Forms.Button

#End Region

End Class
