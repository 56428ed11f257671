<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.pBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.TS1Total = New System.Windows.Forms.ToolStripStatusLabel
        Me.TS1Name = New System.Windows.Forms.ToolStripStatusLabel
        Me.TS1Size = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ButtonView = New System.Windows.Forms.Button
        Me.DUDArchive = New System.Windows.Forms.DomainUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.ButtonToAdd = New System.Windows.Forms.Button
        Me.ButtonResubmit = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.ButtonRefresh = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSender = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFrom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSCL = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ViewWithOutlookExpressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResubmitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.RawEmail = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CodePage = New System.Windows.Forms.Label
        Me.CheckBoxBCC = New System.Windows.Forms.CheckBox
        Me.CheckBoxCC = New System.Windows.Forms.CheckBox
        Me.TextReceiver = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextSCL = New System.Windows.Forms.TextBox
        Me.TextSubject = New System.Windows.Forms.TextBox
        Me.TextTo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ViewWithOutlookExpressToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ResubmitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToAddToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PickupFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowSplashToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfirmAllDeletionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfirmAllResubmitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HideWhenViewingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pBar1, Me.TS1Total, Me.TS1Name, Me.TS1Size})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pBar1
        '
        Me.pBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.pBar1.CausesValidation = False
        Me.pBar1.Margin = New System.Windows.Forms.Padding(1, 3, 20, 3)
        Me.pBar1.Name = "pBar1"
        Me.pBar1.Size = New System.Drawing.Size(100, 16)
        Me.pBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pBar1.Visible = False
        '
        'TS1Total
        '
        Me.TS1Total.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TS1Total.Margin = New System.Windows.Forms.Padding(0, 3, 20, 2)
        Me.TS1Total.Name = "TS1Total"
        Me.TS1Total.Size = New System.Drawing.Size(94, 17)
        Me.TS1Total.Text = "Total Messages: 0"
        '
        'TS1Name
        '
        Me.TS1Name.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TS1Name.Margin = New System.Windows.Forms.Padding(0, 3, 20, 2)
        Me.TS1Name.Name = "TS1Name"
        Me.TS1Name.Size = New System.Drawing.Size(53, 17)
        Me.TS1Name.Text = "File Name"
        '
        'TS1Size
        '
        Me.TS1Size.Margin = New System.Windows.Forms.Padding(0, 3, 20, 2)
        Me.TS1Size.Name = "TS1Size"
        Me.TS1Size.Size = New System.Drawing.Size(45, 17)
        Me.TS1Size.Text = "File Size"
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.Panel1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(792, 522)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(792, 568)
        Me.ToolStripContainer1.TabIndex = 5
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.ButtonView)
        Me.Panel2.Controls.Add(Me.DUDArchive)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.ButtonToAdd)
        Me.Panel2.Controls.Add(Me.ButtonResubmit)
        Me.Panel2.Controls.Add(Me.ButtonDelete)
        Me.Panel2.Controls.Add(Me.ButtonRefresh)
        Me.Panel2.Location = New System.Drawing.Point(3, 476)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 43)
        Me.Panel2.TabIndex = 1
        '
        'ButtonView
        '
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonView, "View")
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonView, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.ButtonView.Location = New System.Drawing.Point(261, 10)
        Me.ButtonView.Name = "ButtonView"
        Me.HelpProvider1.SetShowHelp(Me.ButtonView, True)
        Me.ButtonView.Size = New System.Drawing.Size(75, 23)
        Me.ButtonView.TabIndex = 2
        Me.ButtonView.Text = "View"
        Me.ToolTip1.SetToolTip(Me.ButtonView, "View the selected emails.")
        Me.ButtonView.UseVisualStyleBackColor = True
        '
        'DUDArchive
        '
        Me.DUDArchive.AutoSize = True
        Me.DUDArchive.BackColor = System.Drawing.SystemColors.Window
        Me.DUDArchive.CausesValidation = False
        Me.DUDArchive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DUDArchive.Items.Add("Limbo")
        Me.DUDArchive.Items.Add("Moved")
        Me.DUDArchive.Items.Add("ToAdd")
        Me.DUDArchive.Items.Add("Deleted")
        Me.DUDArchive.Location = New System.Drawing.Point(71, 11)
        Me.DUDArchive.Name = "DUDArchive"
        Me.DUDArchive.ReadOnly = True
        Me.DUDArchive.Size = New System.Drawing.Size(66, 21)
        Me.DUDArchive.TabIndex = 0
        Me.DUDArchive.Text = "Limbo"
        Me.ToolTip1.SetToolTip(Me.DUDArchive, "Choose the active Archive folder to display.")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Archive"
        '
        'ButtonToAdd
        '
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonToAdd, "Move")
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonToAdd, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.ButtonToAdd.Location = New System.Drawing.Point(564, 10)
        Me.ButtonToAdd.Name = "ButtonToAdd"
        Me.HelpProvider1.SetShowHelp(Me.ButtonToAdd, True)
        Me.ButtonToAdd.Size = New System.Drawing.Size(80, 23)
        Me.ButtonToAdd.TabIndex = 5
        Me.ButtonToAdd.Text = "Move ToAdd"
        Me.ToolTip1.SetToolTip(Me.ButtonToAdd, "Move the selected emails to the ToAdd Archive folder for later processing.")
        Me.ButtonToAdd.UseVisualStyleBackColor = True
        '
        'ButtonResubmit
        '
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonResubmit, "Resubmit")
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonResubmit, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.ButtonResubmit.Location = New System.Drawing.Point(463, 10)
        Me.ButtonResubmit.Name = "ButtonResubmit"
        Me.HelpProvider1.SetShowHelp(Me.ButtonResubmit, True)
        Me.ButtonResubmit.Size = New System.Drawing.Size(75, 23)
        Me.ButtonResubmit.TabIndex = 4
        Me.ButtonResubmit.Text = "Resubmit"
        Me.ToolTip1.SetToolTip(Me.ButtonResubmit, "Deliver the selected emails.")
        Me.ButtonResubmit.UseVisualStyleBackColor = True
        '
        'ButtonDelete
        '
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonDelete, "Delete")
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonDelete, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.ButtonDelete.Location = New System.Drawing.Point(362, 10)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.HelpProvider1.SetShowHelp(Me.ButtonDelete, True)
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDelete.TabIndex = 3
        Me.ButtonDelete.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.ButtonDelete, "Delete the selected emails.")
        Me.ButtonDelete.UseVisualStyleBackColor = True
        '
        'ButtonRefresh
        '
        Me.HelpProvider1.SetHelpKeyword(Me.ButtonRefresh, "Refresh")
        Me.HelpProvider1.SetHelpNavigator(Me.ButtonRefresh, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.HelpProvider1.SetHelpString(Me.ButtonRefresh, "")
        Me.ButtonRefresh.Location = New System.Drawing.Point(160, 10)
        Me.ButtonRefresh.Name = "ButtonRefresh"
        Me.HelpProvider1.SetShowHelp(Me.ButtonRefresh, True)
        Me.ButtonRefresh.Size = New System.Drawing.Size(75, 23)
        Me.ButtonRefresh.TabIndex = 1
        Me.ButtonRefresh.Text = "Refresh"
        Me.ToolTip1.SetToolTip(Me.ButtonRefresh, "Reread the currently selected Archive folder.")
        Me.ButtonRefresh.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(789, 470)
        Me.Panel1.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Size = New System.Drawing.Size(789, 470)
        Me.SplitContainer1.SplitterDistance = 364
        Me.SplitContainer1.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.CausesValidation = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colDate, Me.colSender, Me.colFrom, Me.colSCL})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnF2
        Me.HelpProvider1.SetHelpKeyword(Me.DataGridView1, "Context Menu")
        Me.HelpProvider1.SetHelpNavigator(Me.DataGridView1, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 25
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.HelpProvider1.SetShowHelp(Me.DataGridView1, True)
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(364, 470)
        Me.DataGridView1.StandardTab = True
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.TabStop = False
        '
        'colName
        '
        Me.colName.HeaderText = "File Name"
        Me.colName.MaxInputLength = 512
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colName.Visible = False
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.colDate.HeaderText = "Date"
        Me.colDate.MaxInputLength = 100
        Me.colDate.MinimumWidth = 55
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.Width = 55
        '
        'colSender
        '
        Me.colSender.HeaderText = "X-Sender"
        Me.colSender.MaxInputLength = 500
        Me.colSender.MinimumWidth = 100
        Me.colSender.Name = "colSender"
        Me.colSender.ReadOnly = True
        '
        'colFrom
        '
        Me.colFrom.HeaderText = "From"
        Me.colFrom.MaxInputLength = 500
        Me.colFrom.MinimumWidth = 100
        Me.colFrom.Name = "colFrom"
        Me.colFrom.ReadOnly = True
        '
        'colSCL
        '
        Me.colSCL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
        Me.colSCL.HeaderText = "SCL"
        Me.colSCL.MaxInputLength = 20
        Me.colSCL.MinimumWidth = 28
        Me.colSCL.Name = "colSCL"
        Me.colSCL.ReadOnly = True
        Me.colSCL.Width = 28
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.ToolStripSeparator1, Me.ViewWithOutlookExpressToolStripMenuItem, Me.ToolStripSeparator2, Me.DeleteToolStripMenuItem, Me.ResubmitToolStripMenuItem, Me.ToAddToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(187, 126)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.RefreshToolStripMenuItem.Text = "&Refresh"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(183, 6)
        '
        'ViewWithOutlookExpressToolStripMenuItem
        '
        Me.ViewWithOutlookExpressToolStripMenuItem.Name = "ViewWithOutlookExpressToolStripMenuItem"
        Me.ViewWithOutlookExpressToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ViewWithOutlookExpressToolStripMenuItem.Text = "&View with Outlook Express"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(183, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.DeleteToolStripMenuItem.Text = "&Delete"
        '
        'ResubmitToolStripMenuItem
        '
        Me.ResubmitToolStripMenuItem.Name = "ResubmitToolStripMenuItem"
        Me.ResubmitToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ResubmitToolStripMenuItem.Text = "Re&submit"
        '
        'ToAddToolStripMenuItem
        '
        Me.ToAddToolStripMenuItem.Name = "ToAddToolStripMenuItem"
        Me.ToAddToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ToAddToolStripMenuItem.Text = "&Move ToAdd"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.RawEmail)
        Me.Panel4.Location = New System.Drawing.Point(3, 109)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(415, 358)
        Me.Panel4.TabIndex = 1
        '
        'RawEmail
        '
        Me.RawEmail.BackColor = System.Drawing.SystemColors.Window
        Me.RawEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RawEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RawEmail.Location = New System.Drawing.Point(0, 0)
        Me.RawEmail.MaxLength = 3072000
        Me.RawEmail.Multiline = True
        Me.RawEmail.Name = "RawEmail"
        Me.RawEmail.ReadOnly = True
        Me.RawEmail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.RawEmail.Size = New System.Drawing.Size(415, 358)
        Me.RawEmail.TabIndex = 7
        Me.RawEmail.TabStop = False
        Me.RawEmail.WordWrap = False
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.CodePage)
        Me.Panel3.Controls.Add(Me.CheckBoxBCC)
        Me.Panel3.Controls.Add(Me.CheckBoxCC)
        Me.Panel3.Controls.Add(Me.TextReceiver)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.TextSCL)
        Me.Panel3.Controls.Add(Me.TextSubject)
        Me.Panel3.Controls.Add(Me.TextTo)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Location = New System.Drawing.Point(3, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(415, 109)
        Me.Panel3.TabIndex = 0
        '
        'CodePage
        '
        Me.CodePage.AutoSize = True
        Me.CodePage.Location = New System.Drawing.Point(317, 86)
        Me.CodePage.Name = "CodePage"
        Me.CodePage.Size = New System.Drawing.Size(41, 13)
        Me.CodePage.TabIndex = 7
        Me.CodePage.Text = "Default"
        Me.ToolTip1.SetToolTip(Me.CodePage, "Code Page")
        '
        'CheckBoxBCC
        '
        Me.CheckBoxBCC.AutoCheck = False
        Me.CheckBoxBCC.AutoSize = True
        Me.CheckBoxBCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBoxBCC, "Tips")
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBoxBCC, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.CheckBoxBCC.Location = New System.Drawing.Point(204, 85)
        Me.CheckBoxBCC.Name = "CheckBoxBCC"
        Me.HelpProvider1.SetShowHelp(Me.CheckBoxBCC, True)
        Me.CheckBoxBCC.Size = New System.Drawing.Size(45, 17)
        Me.CheckBoxBCC.TabIndex = 6
        Me.CheckBoxBCC.TabStop = False
        Me.CheckBoxBCC.Text = "Bcc"
        Me.CheckBoxBCC.UseVisualStyleBackColor = True
        '
        'CheckBoxCC
        '
        Me.CheckBoxCC.AutoCheck = False
        Me.CheckBoxCC.AutoSize = True
        Me.CheckBoxCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.CheckBoxCC, "Tips")
        Me.HelpProvider1.SetHelpNavigator(Me.CheckBoxCC, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.CheckBoxCC.Location = New System.Drawing.Point(155, 85)
        Me.CheckBoxCC.Name = "CheckBoxCC"
        Me.HelpProvider1.SetShowHelp(Me.CheckBoxCC, True)
        Me.CheckBoxCC.Size = New System.Drawing.Size(39, 17)
        Me.CheckBoxCC.TabIndex = 5
        Me.CheckBoxCC.TabStop = False
        Me.CheckBoxCC.Text = "Cc"
        Me.CheckBoxCC.UseVisualStyleBackColor = True
        '
        'TextReceiver
        '
        Me.TextReceiver.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextReceiver.BackColor = System.Drawing.SystemColors.Window
        Me.TextReceiver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.TextReceiver, "Tips")
        Me.HelpProvider1.SetHelpNavigator(Me.TextReceiver, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.TextReceiver.Location = New System.Drawing.Point(64, 31)
        Me.TextReceiver.Name = "TextReceiver"
        Me.TextReceiver.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.TextReceiver, True)
        Me.TextReceiver.Size = New System.Drawing.Size(348, 20)
        Me.TextReceiver.TabIndex = 2
        Me.TextReceiver.WordWrap = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "X-Receiver"
        '
        'TextSCL
        '
        Me.TextSCL.BackColor = System.Drawing.SystemColors.Window
        Me.TextSCL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextSCL.Location = New System.Drawing.Point(64, 83)
        Me.TextSCL.MaxLength = 100
        Me.TextSCL.Name = "TextSCL"
        Me.TextSCL.ReadOnly = True
        Me.TextSCL.Size = New System.Drawing.Size(70, 20)
        Me.TextSCL.TabIndex = 4
        Me.TextSCL.WordWrap = False
        '
        'TextSubject
        '
        Me.TextSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextSubject.BackColor = System.Drawing.SystemColors.Window
        Me.TextSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.TextSubject, "Tips")
        Me.HelpProvider1.SetHelpNavigator(Me.TextSubject, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.TextSubject.Location = New System.Drawing.Point(64, 57)
        Me.TextSubject.Name = "TextSubject"
        Me.TextSubject.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.TextSubject, True)
        Me.TextSubject.Size = New System.Drawing.Size(348, 20)
        Me.TextSubject.TabIndex = 3
        Me.TextSubject.WordWrap = False
        '
        'TextTo
        '
        Me.TextTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextTo.BackColor = System.Drawing.SystemColors.Window
        Me.TextTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.TextTo, "Tips")
        Me.HelpProvider1.SetHelpNavigator(Me.TextTo, System.Windows.Forms.HelpNavigator.KeywordIndex)
        Me.TextTo.Location = New System.Drawing.Point(64, 4)
        Me.TextTo.Name = "TextTo"
        Me.TextTo.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.TextTo, True)
        Me.TextTo.Size = New System.Drawing.Size(348, 20)
        Me.TextTo.TabIndex = 1
        Me.TextTo.WordWrap = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "SCL%"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Subject"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "To"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem1, Me.ToolStripSeparator3, Me.ViewWithOutlookExpressToolStripMenuItem1, Me.ToolStripSeparator4, Me.DeleteToolStripMenuItem1, Me.ResubmitToolStripMenuItem1, Me.ToAddToolStripMenuItem1, Me.ToolStripSeparator5, Me.ToolStripMenuItemExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'RefreshToolStripMenuItem1
        '
        Me.RefreshToolStripMenuItem1.Name = "RefreshToolStripMenuItem1"
        Me.RefreshToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.RefreshToolStripMenuItem1.Text = "&Refresh"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(208, 6)
        '
        'ViewWithOutlookExpressToolStripMenuItem1
        '
        Me.ViewWithOutlookExpressToolStripMenuItem1.Name = "ViewWithOutlookExpressToolStripMenuItem1"
        Me.ViewWithOutlookExpressToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.ViewWithOutlookExpressToolStripMenuItem1.Text = "&View with Outlook Express"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(208, 6)
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.DeleteToolStripMenuItem1.Text = "&Delete"
        '
        'ResubmitToolStripMenuItem1
        '
        Me.ResubmitToolStripMenuItem1.Name = "ResubmitToolStripMenuItem1"
        Me.ResubmitToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.ResubmitToolStripMenuItem1.Text = "Re&submit"
        '
        'ToAddToolStripMenuItem1
        '
        Me.ToAddToolStripMenuItem1.Name = "ToAddToolStripMenuItem1"
        Me.ToAddToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.ToAddToolStripMenuItem1.Text = "&Move ToAdd"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(208, 6)
        '
        'ToolStripMenuItemExit
        '
        Me.ToolStripMenuItemExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItemExit.Name = "ToolStripMenuItemExit"
        Me.ToolStripMenuItemExit.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItemExit.Text = "E&xit"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PickupFolderToolStripMenuItem, Me.ShowSplashToolStripMenuItem, Me.ConfirmAllDeletionsToolStripMenuItem, Me.ConfirmAllResubmitsToolStripMenuItem, Me.HideWhenViewingToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.SettingsToolStripMenuItem.Text = "&Settings"
        Me.SettingsToolStripMenuItem.ToolTipText = "Change application settings."
        '
        'PickupFolderToolStripMenuItem
        '
        Me.PickupFolderToolStripMenuItem.Name = "PickupFolderToolStripMenuItem"
        Me.PickupFolderToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.PickupFolderToolStripMenuItem.Text = "&Pickup Folder"
        Me.PickupFolderToolStripMenuItem.ToolTipText = "Set the pickup (resubmit) folder."
        '
        'ShowSplashToolStripMenuItem
        '
        Me.ShowSplashToolStripMenuItem.Checked = True
        Me.ShowSplashToolStripMenuItem.CheckOnClick = True
        Me.ShowSplashToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowSplashToolStripMenuItem.Name = "ShowSplashToolStripMenuItem"
        Me.ShowSplashToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ShowSplashToolStripMenuItem.Text = "&Show Splash"
        Me.ShowSplashToolStripMenuItem.ToolTipText = "When checked the startup splash will be displayed"
        '
        'ConfirmAllDeletionsToolStripMenuItem
        '
        Me.ConfirmAllDeletionsToolStripMenuItem.Checked = True
        Me.ConfirmAllDeletionsToolStripMenuItem.CheckOnClick = True
        Me.ConfirmAllDeletionsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ConfirmAllDeletionsToolStripMenuItem.Name = "ConfirmAllDeletionsToolStripMenuItem"
        Me.ConfirmAllDeletionsToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ConfirmAllDeletionsToolStripMenuItem.Tag = "Prompt for confirmation before deleting"
        Me.ConfirmAllDeletionsToolStripMenuItem.Text = "Confirm All &Deletions"
        '
        'ConfirmAllResubmitsToolStripMenuItem
        '
        Me.ConfirmAllResubmitsToolStripMenuItem.Checked = True
        Me.ConfirmAllResubmitsToolStripMenuItem.CheckOnClick = True
        Me.ConfirmAllResubmitsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ConfirmAllResubmitsToolStripMenuItem.Name = "ConfirmAllResubmitsToolStripMenuItem"
        Me.ConfirmAllResubmitsToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.ConfirmAllResubmitsToolStripMenuItem.Tag = "Prompt for confirmation before resubmitting"
        Me.ConfirmAllResubmitsToolStripMenuItem.Text = "Confirm All &Resubmits"
        '
        'HideWhenViewingToolStripMenuItem
        '
        Me.HideWhenViewingToolStripMenuItem.Checked = True
        Me.HideWhenViewingToolStripMenuItem.CheckOnClick = True
        Me.HideWhenViewingToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HideWhenViewingToolStripMenuItem.Name = "HideWhenViewingToolStripMenuItem"
        Me.HideWhenViewingToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.HideWhenViewingToolStripMenuItem.Text = "&Hide While Viewing"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.ToolStripSeparator6, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(114, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(111, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 1000
        Me.ToolTip1.ReshowDelay = 100
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipTitle = "IMFAP Archive Manager"
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "IMFAP Archive Manager"
        Me.NotifyIcon1.Visible = True
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.Filter = "*.EML"
        Me.FileSystemWatcher1.NotifyFilter = System.IO.NotifyFilters.FileName
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'HelpProvider1
        '
        Me.HelpProvider1.Tag = "Help"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 568)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.DoubleBuffered = True
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "MainForm"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "IMFAP Archive Manager"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS1Total As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents RawEmail As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonRefresh As System.Windows.Forms.Button
    Friend WithEvents ButtonToAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonResubmit As System.Windows.Forms.Button
    Friend WithEvents TextSCL As System.Windows.Forms.TextBox
    Friend WithEvents TextSubject As System.Windows.Forms.TextBox
    Friend WithEvents TextTo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TS1Name As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TS1Size As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DUDArchive As System.Windows.Forms.DomainUpDown
    Friend WithEvents ToolStripMenuItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextReceiver As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PickupFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResubmitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewWithOutlookExpressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefreshToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResubmitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewWithOutlookExpressToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToAddToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBoxBCC As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCC As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonView As System.Windows.Forms.Button
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSender As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSCL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodePage As System.Windows.Forms.Label
    Friend WithEvents ShowSplashToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmAllDeletionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideWhenViewingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmAllResubmitsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
