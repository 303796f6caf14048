Option Explicit On
Imports Microsoft.Win32
Imports System.Threading
Imports System.Diagnostics
Imports System.DirectoryServices
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.IO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ADForm1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Dispose run even if disposing the components throws, so the
        ' form's own resources are still released.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched then. Components stays Nothing when the form has nothing
            ' registered in it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.LogOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateMailBoxsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FixGALToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreferencesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdTV1 = New Cjwdev.ActiveDirectory.AdTreeView()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbMailStore = New System.Windows.Forms.ComboBox()
        Me.tbBatch = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnLF = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.LV1 = New System.Windows.Forms.ListView()
        Me.FirstName = New System.Windows.Forms.ColumnHeader()
        Me.LastName = New System.Windows.Forms.ColumnHeader()
        Me.Initial = New System.Windows.Forms.ColumnHeader()
        Me.Billet = New System.Windows.Forms.ColumnHeader()
        Me.DN = New System.Windows.Forms.ColumnHeader()
        Me.lblcount0 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFN = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtI = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLN = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtR = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtB = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDN = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtULN = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt9 = New System.Windows.Forms.TextBox()
        Me.txtPULN = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl20 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFindR = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.lblcount1 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnFindU = New System.Windows.Forms.Button()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.btnDselect = New System.Windows.Forms.Button()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblcount2 = New System.Windows.Forms.Label()
        Me.SDF1 = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.tbBatch.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogOnToolStripMenuItem, Me.ActionsToolStripMenuItem, Me.OptionsToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(900, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'LogOnToolStripMenuItem
        '
        Me.LogOnToolStripMenuItem.Name = "LogOnToolStripMenuItem"
        Me.LogOnToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.LogOnToolStripMenuItem.Text = "Log On "
        '
        'ActionsToolStripMenuItem
        '
        Me.ActionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateMailBoxsToolStripMenuItem, Me.EnableAToolStripMenuItem, Me.FixGALToolStripMenuItem})
        Me.ActionsToolStripMenuItem.Enabled = False
        Me.ActionsToolStripMenuItem.Name = "ActionsToolStripMenuItem"
        Me.ActionsToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ActionsToolStripMenuItem.Text = "Actions"
        '
        'CreateMailBoxsToolStripMenuItem
        '
        Me.CreateMailBoxsToolStripMenuItem.CheckOnClick = True
        Me.CreateMailBoxsToolStripMenuItem.Name = "CreateMailBoxsToolStripMenuItem"
        Me.CreateMailBoxsToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CreateMailBoxsToolStripMenuItem.Text = "Create Mailboxes"
        '
        'EnableAToolStripMenuItem
        '
        Me.EnableAToolStripMenuItem.Checked = True
        Me.EnableAToolStripMenuItem.CheckOnClick = True
        Me.EnableAToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnableAToolStripMenuItem.Name = "EnableAToolStripMenuItem"
        Me.EnableAToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.EnableAToolStripMenuItem.Text = "Enable Accounts"
        '
        'FixGALToolStripMenuItem
        '
        Me.FixGALToolStripMenuItem.Name = "FixGALToolStripMenuItem"
        Me.FixGALToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.FixGALToolStripMenuItem.Text = "Fix GAL"
        '
        'OptionsToolStripMenuItem1
        '
        Me.OptionsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreferencesToolStripMenuItem1})
        Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
        Me.OptionsToolStripMenuItem1.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem1.Text = "Options"
        '
        'PreferencesToolStripMenuItem1
        '
        Me.PreferencesToolStripMenuItem1.Enabled = False
        Me.PreferencesToolStripMenuItem1.Name = "PreferencesToolStripMenuItem1"
        Me.PreferencesToolStripMenuItem1.Size = New System.Drawing.Size(135, 22)
        Me.PreferencesToolStripMenuItem1.Text = "Preferences"
        '
        'AdTV1
        '
        Me.AdTV1.Location = New System.Drawing.Point(12, 36)
        Me.AdTV1.Name = "AdTV1"
        Me.AdTV1.Size = New System.Drawing.Size(260, 420)
        Me.AdTV1.TabIndex = 1
        Me.AdTV1.Visible = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 462)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(260, 40)
        Me.Label15.TabIndex = 2
        '
        'cbMailStore
        '
        Me.cbMailStore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMailStore.Location = New System.Drawing.Point(12, 510)
        Me.cbMailStore.Name = "cbMailStore"
        Me.cbMailStore.Size = New System.Drawing.Size(260, 21)
        Me.cbMailStore.TabIndex = 3
        Me.cbMailStore.Visible = False
        '
        'tbBatch
        '
        Me.tbBatch.Controls.Add(Me.TabPage1)
        Me.tbBatch.Controls.Add(Me.TabPage2)
        Me.tbBatch.Controls.Add(Me.TabPage4)
        Me.tbBatch.Controls.Add(Me.TabPage5)
        Me.tbBatch.Location = New System.Drawing.Point(284, 36)
        Me.tbBatch.Name = "tbBatch"
        Me.tbBatch.SelectedIndex = 0
        Me.tbBatch.Size = New System.Drawing.Size(604, 512)
        Me.tbBatch.TabIndex = 4
        Me.tbBatch.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnLF)
        Me.TabPage1.Controls.Add(Me.btnStart)
        Me.TabPage1.Controls.Add(Me.LV1)
        Me.TabPage1.Controls.Add(Me.lblcount0)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(596, 486)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Batch"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnLF
        '
        Me.btnLF.Location = New System.Drawing.Point(6, 6)
        Me.btnLF.Name = "btnLF"
        Me.btnLF.Size = New System.Drawing.Size(75, 23)
        Me.btnLF.TabIndex = 0
        Me.btnLF.Text = "Load File"
        Me.btnLF.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(87, 6)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 1
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'LV1
        '
        Me.LV1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FirstName, Me.LastName, Me.Initial, Me.Billet, Me.DN})
        Me.LV1.FullRowSelect = True
        Me.LV1.Location = New System.Drawing.Point(6, 35)
        Me.LV1.Name = "LV1"
        Me.LV1.Size = New System.Drawing.Size(584, 420)
        Me.LV1.TabIndex = 2
        Me.LV1.UseCompatibleStateImageBehavior = False
        Me.LV1.View = System.Windows.Forms.View.Details
        '
        'FirstName
        '
        Me.FirstName.Text = "First Name"
        Me.FirstName.Width = 110
        '
        'LastName
        '
        Me.LastName.Text = "Last Name"
        Me.LastName.Width = 110
        '
        'Initial
        '
        Me.Initial.Text = "MI"
        Me.Initial.Width = 40
        '
        'Billet
        '
        Me.Billet.Text = "Billet"
        Me.Billet.Width = 110
        '
        'DN
        '
        Me.DN.Text = "Display Name"
        Me.DN.Width = 190
        '
        'lblcount0
        '
        Me.lblcount0.AutoSize = True
        Me.lblcount0.Location = New System.Drawing.Point(6, 462)
        Me.lblcount0.Name = "lblcount0"
        Me.lblcount0.TabIndex = 3
        Me.lblcount0.Text = "Objects Found: 0"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.txtFN)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.txtI)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.txtLN)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.txtR)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.txtB)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.txtDN)
        Me.TabPage2.Controls.Add(Me.Label18)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.txtULN)
        Me.TabPage2.Controls.Add(Me.ComboBox1)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.txt9)
        Me.TabPage2.Controls.Add(Me.txtPULN)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.lbl20)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(596, 486)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Single User"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "First Name:"
        '
        'txtFN
        '
        Me.txtFN.Location = New System.Drawing.Point(130, 15)
        Me.txtFN.Name = "txtFN"
        Me.txtFN.Size = New System.Drawing.Size(200, 20)
        Me.txtFN.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(334, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "*"
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "MI:"
        '
        'txtI
        '
        Me.txtI.Location = New System.Drawing.Point(130, 41)
        Me.txtI.Name = "txtI"
        Me.txtI.Size = New System.Drawing.Size(30, 20)
        Me.txtI.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Last Name:"
        '
        'txtLN
        '
        Me.txtLN.Location = New System.Drawing.Point(130, 67)
        Me.txtLN.Name = "txtLN"
        Me.txtLN.Size = New System.Drawing.Size(200, 20)
        Me.txtLN.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(334, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "*"
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Rank:"
        '
        'txtR
        '
        Me.txtR.Location = New System.Drawing.Point(130, 93)
        Me.txtR.Name = "txtR"
        Me.txtR.Size = New System.Drawing.Size(100, 20)
        Me.txtR.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 122)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Billet:"
        '
        'txtB
        '
        Me.txtB.Location = New System.Drawing.Point(130, 119)
        Me.txtB.Name = "txtB"
        Me.txtB.Size = New System.Drawing.Size(200, 20)
        Me.txtB.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Display Name:"
        '
        'txtDN
        '
        Me.txtDN.Location = New System.Drawing.Point(130, 145)
        Me.txtDN.Name = "txtDN"
        Me.txtDN.Size = New System.Drawing.Size(300, 20)
        Me.txtDN.TabIndex = 13
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(434, 148)
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "*"
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "User Logon Name:"
        '
        'txtULN
        '
        Me.txtULN.Location = New System.Drawing.Point(130, 171)
        Me.txtULN.Name = "txtULN"
        Me.txtULN.Size = New System.Drawing.Size(200, 20)
        Me.txtULN.TabIndex = 16
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Location = New System.Drawing.Point(336, 171)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox1.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(500, 174)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "*"
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 200)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Pre-Windows 2000:"
        '
        'txt9
        '
        Me.txt9.Location = New System.Drawing.Point(130, 197)
        Me.txt9.Name = "txt9"
        Me.txt9.Size = New System.Drawing.Size(120, 20)
        Me.txt9.TabIndex = 20
        Me.txt9.ReadOnly = True
        '
        'txtPULN
        '
        Me.txtPULN.Location = New System.Drawing.Point(256, 197)
        Me.txtPULN.Name = "txtPULN"
        Me.txtPULN.Size = New System.Drawing.Size(200, 20)
        Me.txtPULN.TabIndex = 21
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(460, 200)
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "*"
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Visible = False
        '
        'lbl20
        '
        Me.lbl20.AutoSize = True
        Me.lbl20.Location = New System.Drawing.Point(256, 223)
        Me.lbl20.Name = "lbl20"
        Me.lbl20.TabIndex = 23
        Me.lbl20.Text = "20 characters max"
        Me.lbl20.ForeColor = System.Drawing.Color.Red
        Me.lbl20.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(130, 249)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 24
        Me.Button2.Text = "Create"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(211, 249)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 25
        Me.Button3.Text = "Clear"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label2)
        Me.TabPage4.Controls.Add(Me.txtFindR)
        Me.TabPage4.Controls.Add(Me.Button6)
        Me.TabPage4.Controls.Add(Me.ListView3)
        Me.TabPage4.Controls.Add(Me.Button4)
        Me.TabPage4.Controls.Add(Me.CheckBox1)
        Me.TabPage4.Controls.Add(Me.Button5)
        Me.TabPage4.Controls.Add(Me.lblcount1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(596, 486)
        Me.TabPage4.TabIndex = 2
        Me.TabPage4.Text = "Mass Reset"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Display Name:"
        '
        'txtFindR
        '
        Me.txtFindR.Location = New System.Drawing.Point(90, 6)
        Me.txtFindR.Name = "txtFindR"
        Me.txtFindR.Size = New System.Drawing.Size(300, 20)
        Me.txtFindR.TabIndex = 1
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(396, 5)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(75, 23)
        Me.Button6.TabIndex = 2
        Me.Button6.Text = "Find"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.ListView3.CheckBoxes = True
        Me.ListView3.FullRowSelect = True
        Me.ListView3.Location = New System.Drawing.Point(6, 35)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(584, 400)
        Me.ListView3.TabIndex = 3
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Name"
        Me.ColumnHeader6.Width = 220
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Admin"
        Me.ColumnHeader7.Width = 60
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Description"
        Me.ColumnHeader8.Width = 280
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(6, 442)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Select All"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(90, 446)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Set Password"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(200, 442)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "Reset"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Enabled = False
        '
        'lblcount1
        '
        Me.lblcount1.AutoSize = True
        Me.lblcount1.Location = New System.Drawing.Point(6, 470)
        Me.lblcount1.Name = "lblcount1"
        Me.lblcount1.TabIndex = 7
        Me.lblcount1.Text = "Objects Found: 0"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label19)
        Me.TabPage5.Controls.Add(Me.txtSearch)
        Me.TabPage5.Controls.Add(Me.btnFindU)
        Me.TabPage5.Controls.Add(Me.ListView2)
        Me.TabPage5.Controls.Add(Me.btnDselect)
        Me.TabPage5.Controls.Add(Me.CheckBox2)
        Me.TabPage5.Controls.Add(Me.Button1)
        Me.TabPage5.Controls.Add(Me.lblcount2)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(596, 486)
        Me.TabPage5.TabIndex = 3
        Me.TabPage5.Text = "Print"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 9)
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Display Name:"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(90, 6)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(300, 20)
        Me.txtSearch.TabIndex = 1
        '
        'btnFindU
        '
        Me.btnFindU.Location = New System.Drawing.Point(396, 5)
        Me.btnFindU.Name = "btnFindU"
        Me.btnFindU.Size = New System.Drawing.Size(75, 23)
        Me.btnFindU.TabIndex = 2
        Me.btnFindU.Text = "Find"
        Me.btnFindU.UseVisualStyleBackColor = True
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView2.CheckBoxes = True
        Me.ListView2.FullRowSelect = True
        Me.ListView2.Location = New System.Drawing.Point(6, 35)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(584, 400)
        Me.ListView2.TabIndex = 3
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Name"
        Me.ColumnHeader3.Width = 260
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Description"
        Me.ColumnHeader4.Width = 300
        '
        'btnDselect
        '
        Me.btnDselect.Location = New System.Drawing.Point(6, 442)
        Me.btnDselect.Name = "btnDselect"
        Me.btnDselect.Size = New System.Drawing.Size(75, 23)
        Me.btnDselect.TabIndex = 4
        Me.btnDselect.Text = "Select All"
        Me.btnDselect.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(90, 446)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 5
        Me.CheckBox2.Text = "Enable Account"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(200, 442)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Print"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblcount2
        '
        Me.lblcount2.AutoSize = True
        Me.lblcount2.Location = New System.Drawing.Point(6, 470)
        Me.lblcount2.Name = "lblcount2"
        Me.lblcount2.TabIndex = 7
        Me.lblcount2.Text = "Objects Found: 0"
        '
        'ADForm1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.AdTV1)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cbMailStore)
        Me.Controls.Add(Me.tbBatch)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "ADForm1"
        Me.Text = "Active Directory Password Generator"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tbBatch.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Assigning a new instance to any WithEvents field moves its Handles-bound event handlers to
    ''' the new object. Setting one to Nothing detaches them.
    ''' </summary>
    Friend WithEvents STPW As System.Windows.Forms.Timer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LV1 As System.Windows.Forms.ListView
    Friend WithEvents FirstName As System.Windows.Forms.ColumnHeader
    Friend WithEvents LastName As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents tbBatch As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Initial As System.Windows.Forms.ColumnHeader
    Friend WithEvents Billet As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnLF As System.Windows.Forms.Button
    Friend WithEvents txtLN As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtI As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFN As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtULN As System.Windows.Forms.TextBox
    Friend WithEvents txtR As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtDN As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtPULN As System.Windows.Forms.TextBox
    Friend WithEvents txt9 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SDF1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbl20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ListImage As System.Windows.Forms.ImageList
    ''' <summary>
    ''' This control comes from the Cjwdev library, so the form cannot load in the designer or at
    ''' run time without that assembly.
    ''' </summary>
    Friend WithEvents AdTV1 As Cjwdev.ActiveDirectory.AdTreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnDselect As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents OptionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents cbMailStore As System.Windows.Forms.ComboBox
    Friend WithEvents LogOnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateMailBoxsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents PreferencesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SDf2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnFindU As System.Windows.Forms.Button
    Friend WithEvents txtFindR As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblcount0 As System.Windows.Forms.Label
    Friend WithEvents lblcount1 As System.Windows.Forms.Label
    Friend WithEvents lblcount2 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents FixGALToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DN As System.Windows.Forms.ColumnHeader
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

    Dim SavedBackground As Image
    Private printFont As Font
    Private streamToPrint As StreamReader

End Class
