<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetScheduler
	Inherits System.Windows.Forms.Form

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetScheduler))
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
		Me.lwScheduler = New System.Windows.Forms.ListView()
		Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
		Me.tlpButtons = New System.Windows.Forms.TableLayoutPanel()
		Me.btnOk = New System.Windows.Forms.Button()
		Me.BtnAddScheduleEntry = New System.Windows.Forms.Button()
		Me.BtnDeleteScheduleEntry = New System.Windows.Forms.Button()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.GroupBox3 = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
		Me.dtpEndDate = New System.Windows.Forms.DateTimePicker()
		Me.cbEndAtEnabled = New System.Windows.Forms.CheckBox()
		Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
		Me.cbEndTimeEnabled = New System.Windows.Forms.CheckBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
		Me.cbStartDay = New System.Windows.Forms.CheckBox()
		Me.dtpStartDay = New System.Windows.Forms.DateTimePicker()
		Me.TableLayoutPanelWeekdays = New System.Windows.Forms.TableLayoutPanel()
		Me.CBMo = New System.Windows.Forms.CheckBox()
		Me.CBTu = New System.Windows.Forms.CheckBox()
		Me.CBWe = New System.Windows.Forms.CheckBox()
		Me.CBTh = New System.Windows.Forms.CheckBox()
		Me.CBSu = New System.Windows.Forms.CheckBox()
		Me.CBFr = New System.Windows.Forms.CheckBox()
		Me.CBSa = New System.Windows.Forms.CheckBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
		Me.cbEveryEnabled = New System.Windows.Forms.CheckBox()
		Me.cbEveryUnit = New System.Windows.Forms.ComboBox()
		Me.cbEveryValue = New System.Windows.Forms.ComboBox()
		Me.GroupBox4 = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel13 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
		Me.cbRepeatEnabled = New System.Windows.Forms.CheckBox()
		Me.cbRepeatUnit = New System.Windows.Forms.ComboBox()
		Me.cbRepeatValue = New System.Windows.Forms.ComboBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.nudRepeatTimes = New System.Windows.Forms.NumericUpDown()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
		Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
		Me.cbAtEnabled = New System.Windows.Forms.CheckBox()
		Me.dtpAtTime = New System.Windows.Forms.DateTimePicker()
		Me.TableLayoutPanelFrom = New System.Windows.Forms.TableLayoutPanel()
		Me.dtpToTime = New System.Windows.Forms.DateTimePicker()
		Me.cbFromEnabled = New System.Windows.Forms.CheckBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.dtpFromTime = New System.Windows.Forms.DateTimePicker()
		Me.TableLayoutPanelFor = New System.Windows.Forms.TableLayoutPanel()
		Me.cbForEnabled = New System.Windows.Forms.CheckBox()
		Me.cbForValue = New System.Windows.Forms.ComboBox()
		Me.cbForUnit = New System.Windows.Forms.ComboBox()
		Me.TimerUpdate = New System.Windows.Forms.Timer(Me.components)
		Me.TimerUpdateEvents = New System.Windows.Forms.Timer(Me.components)
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.TableLayoutPanel1.SuspendLayout
		Me.tlpButtons.SuspendLayout
		Me.GroupBox3.SuspendLayout
		Me.TableLayoutPanel10.SuspendLayout
		Me.TableLayoutPanel11.SuspendLayout
		Me.GroupBox1.SuspendLayout
		Me.TableLayoutPanel2.SuspendLayout
		Me.TableLayoutPanel3.SuspendLayout
		Me.TableLayoutPanelWeekdays.SuspendLayout
		Me.TableLayoutPanel5.SuspendLayout
		Me.GroupBox4.SuspendLayout
		Me.TableLayoutPanel13.SuspendLayout
		Me.TableLayoutPanel9.SuspendLayout
		CType(Me.nudRepeatTimes,System.ComponentModel.ISupportInitialize).BeginInit
		Me.GroupBox2.SuspendLayout
		Me.TableLayoutPanel6.SuspendLayout
		Me.TableLayoutPanel7.SuspendLayout
		Me.TableLayoutPanelFrom.SuspendLayout
		Me.TableLayoutPanelFor.SuspendLayout
		Me.SuspendLayout
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top  _
					Or System.Windows.Forms.AnchorStyles.Bottom)  _
					Or System.Windows.Forms.AnchorStyles.Left)  _
					Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel1.AutoSize = false
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel1.Controls.Add(Me.lwScheduler, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.tlpButtons, 0, 7)
		Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 6)
		Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 1)
		Me.TableLayoutPanel1.Controls.Add(Me.GroupBox4, 0, 5)
		Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 4)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 15)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 8
		Me.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(384, 500)
		Me.TableLayoutPanel1.TabIndex = 0
		'
		'lwScheduler
		'
		Me.lwScheduler.Activation = System.Windows.Forms.ItemActivation.OneClick
		Me.lwScheduler.CheckBoxes = true
		Me.lwScheduler.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
		Me.lwScheduler.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lwScheduler.FullRowSelect = true
		Me.lwScheduler.GridLines = true
		Me.lwScheduler.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.lwScheduler.HideSelection = false
		Me.lwScheduler.Location = New System.Drawing.Point(3, 3)
		Me.lwScheduler.MultiSelect = false
		Me.lwScheduler.Name = "lwScheduler"
		Me.lwScheduler.Size = New System.Drawing.Size(378, 89)
		Me.lwScheduler.TabIndex = 0
		Me.lwScheduler.UseCompatibleStateImageBehavior = false
		Me.lwScheduler.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "Active"
		Me.ColumnHeader1.Width = 50
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Text = "Next event date/time"
		Me.ColumnHeader2.Width = 200
		'
		'tlpButtons
		'
		Me.tlpButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)  _
					Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.tlpButtons.AutoSize = true
		Me.tlpButtons.ColumnCount = 5
		Me.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
		Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpButtons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.tlpButtons.Controls.Add(Me.btnOk, 3, 0)
		Me.tlpButtons.Controls.Add(Me.BtnAddScheduleEntry, 0, 0)
		Me.tlpButtons.Controls.Add(Me.BtnDeleteScheduleEntry, 1, 0)
		Me.tlpButtons.Controls.Add(Me.btnCancel, 4, 0)
		Me.tlpButtons.Location = New System.Drawing.Point(0, 469)
		Me.tlpButtons.Margin = New System.Windows.Forms.Padding(0)
		Me.tlpButtons.Name = "tlpButtons"
		Me.tlpButtons.RowCount = 1
		Me.tlpButtons.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.tlpButtons.Size = New System.Drawing.Size(384, 31)
		Me.tlpButtons.TabIndex = 27
		'
		'btnOk
		'
		Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.btnOk.AutoSize = true
		Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.None
		Me.btnOk.Location = New System.Drawing.Point(215, 3)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(80, 25)
		Me.btnOk.TabIndex = 3
		Me.btnOk.Text = "Ok"
		Me.btnOk.UseVisualStyleBackColor = true
		'
		'BtnAddScheduleEntry
		'
		Me.BtnAddScheduleEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
		Me.BtnAddScheduleEntry.AutoSize = true
		Me.BtnAddScheduleEntry.Location = New System.Drawing.Point(3, 5)
		Me.BtnAddScheduleEntry.Name = "BtnAddScheduleEntry"
		Me.BtnAddScheduleEntry.Size = New System.Drawing.Size(75, 23)
		Me.BtnAddScheduleEntry.TabIndex = 1
		Me.BtnAddScheduleEntry.Text = "Add"
		Me.BtnAddScheduleEntry.UseVisualStyleBackColor = true
		'
		'BtnDeleteScheduleEntry
		'
		Me.BtnDeleteScheduleEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
		Me.BtnDeleteScheduleEntry.AutoSize = true
		Me.BtnDeleteScheduleEntry.Enabled = false
		Me.BtnDeleteScheduleEntry.Location = New System.Drawing.Point(84, 5)
		Me.BtnDeleteScheduleEntry.Name = "BtnDeleteScheduleEntry"
		Me.BtnDeleteScheduleEntry.Size = New System.Drawing.Size(75, 23)
		Me.BtnDeleteScheduleEntry.TabIndex = 2
		Me.BtnDeleteScheduleEntry.Text = "Delete"
		Me.BtnDeleteScheduleEntry.UseVisualStyleBackColor = true
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.btnCancel.AutoSize = true
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(301, 3)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(80, 25)
		Me.btnCancel.TabIndex = 4
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = true
		'
		'GroupBox3
		'
		Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
					Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.GroupBox3.AutoSize = true
		Me.GroupBox3.Controls.Add(Me.TableLayoutPanel10)
		Me.GroupBox3.Enabled = false
		Me.GroupBox3.Location = New System.Drawing.Point(3, 386)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(378, 80)
		Me.GroupBox3.TabIndex = 8
		Me.GroupBox3.TabStop = false
		Me.GroupBox3.Text = "End Date/Time"
		'
		'TableLayoutPanel10
		'
		Me.TableLayoutPanel10.AutoSize = true
		Me.TableLayoutPanel10.ColumnCount = 1
		Me.TableLayoutPanel10.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel10.Controls.Add(Me.TableLayoutPanel11, 0, 0)
		Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Top
		Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 17)
		Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
		Me.TableLayoutPanel10.RowCount = 1
		Me.TableLayoutPanel10.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel10.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 58!))
		Me.TableLayoutPanel10.Size = New System.Drawing.Size(372, 60)
		Me.TableLayoutPanel10.TabIndex = 3
		'
		'TableLayoutPanel11
		'
		Me.TableLayoutPanel11.AutoSize = true
		Me.TableLayoutPanel11.ColumnCount = 2
		Me.TableLayoutPanel11.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel11.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel11.Controls.Add(Me.dtpEndDate, 1, 0)
		Me.TableLayoutPanel11.Controls.Add(Me.cbEndAtEnabled, 0, 0)
		Me.TableLayoutPanel11.Controls.Add(Me.dtpEndTime, 1, 1)
		Me.TableLayoutPanel11.Controls.Add(Me.cbEndTimeEnabled, 0, 1)
		Me.TableLayoutPanel11.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
		Me.TableLayoutPanel11.RowCount = 2
		Me.TableLayoutPanel11.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel11.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel11.Size = New System.Drawing.Size(281, 54)
		Me.TableLayoutPanel11.TabIndex = 0
		'
		'dtpEndDate
		'
		Me.dtpEndDate.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.dtpEndDate.CustomFormat = "dddd , dd. MMMM yyyy HH:mm:ss"
		Me.dtpEndDate.Location = New System.Drawing.Point(79, 3)
		Me.dtpEndDate.Name = "dtpEndDate"
		Me.dtpEndDate.Size = New System.Drawing.Size(199, 21)
		Me.dtpEndDate.TabIndex = 1
		Me.dtpEndDate.Value = New Date(2011, 11, 23, 0, 0, 0, 0)
		'
		'cbEndAtEnabled
		'
		Me.cbEndAtEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbEndAtEnabled.AutoSize = true
		Me.cbEndAtEnabled.Location = New System.Drawing.Point(3, 5)
		Me.cbEndAtEnabled.Name = "cbEndAtEnabled"
		Me.cbEndAtEnabled.Size = New System.Drawing.Size(70, 17)
		Me.cbEndAtEnabled.TabIndex = 0
		Me.cbEndAtEnabled.Text = "End Date"
		Me.cbEndAtEnabled.UseVisualStyleBackColor = true
		'
		'dtpEndTime
		'
		Me.dtpEndTime.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.dtpEndTime.CustomFormat = "HH:mm:ss"
		Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpEndTime.Location = New System.Drawing.Point(79, 30)
		Me.dtpEndTime.Name = "dtpEndTime"
		Me.dtpEndTime.ShowUpDown = true
		Me.dtpEndTime.Size = New System.Drawing.Size(85, 21)
		Me.dtpEndTime.TabIndex = 3
		Me.dtpEndTime.Value = New Date(2011, 11, 23, 0, 0, 0, 0)
		'
		'cbEndTimeEnabled
		'
		Me.cbEndTimeEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbEndTimeEnabled.AutoSize = true
		Me.cbEndTimeEnabled.Location = New System.Drawing.Point(3, 32)
		Me.cbEndTimeEnabled.Name = "cbEndTimeEnabled"
		Me.cbEndTimeEnabled.Size = New System.Drawing.Size(69, 17)
		Me.cbEndTimeEnabled.TabIndex = 2
		Me.cbEndTimeEnabled.Text = "End Time"
		Me.cbEndTimeEnabled.UseVisualStyleBackColor = true
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
					Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.AutoSize = true
		Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
		Me.GroupBox1.Enabled = false
		Me.GroupBox1.Location = New System.Drawing.Point(3, 98)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(378, 131)
		Me.GroupBox1.TabIndex = 4
		Me.GroupBox1.TabStop = false
		Me.GroupBox1.Text = "Start Date"
		'
		'TableLayoutPanel2
		'
		Me.TableLayoutPanel2.AutoSize = true
		Me.TableLayoutPanel2.ColumnCount = 1
		Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
		Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 0)
		Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanelWeekdays, 0, 2)
		Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 1)
		Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel5, 0, 3)
		Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
		Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 17)
		Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
		Me.TableLayoutPanel2.RowCount = 4
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel2.Size = New System.Drawing.Size(372, 111)
		Me.TableLayoutPanel2.TabIndex = 56
		'
		'TableLayoutPanel3
		'
		Me.TableLayoutPanel3.AutoSize = true
		Me.TableLayoutPanel3.ColumnCount = 2
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel3.Controls.Add(Me.cbStartDay, 0, 0)
		Me.TableLayoutPanel3.Controls.Add(Me.dtpStartDay, 1, 0)
		Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
		Me.TableLayoutPanel3.RowCount = 1
		Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel3.Size = New System.Drawing.Size(279, 27)
		Me.TableLayoutPanel3.TabIndex = 0
		'
		'cbStartDay
		'
		Me.cbStartDay.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbStartDay.AutoSize = true
		Me.cbStartDay.Location = New System.Drawing.Point(3, 5)
		Me.cbStartDay.Name = "cbStartDay"
		Me.cbStartDay.Size = New System.Drawing.Size(72, 17)
		Me.cbStartDay.TabIndex = 1
		Me.cbStartDay.Text = "Start Day"
		Me.cbStartDay.UseVisualStyleBackColor = true
		'
		'dtpStartDay
		'
		Me.dtpStartDay.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.dtpStartDay.CustomFormat = "dddd, dd. MMMM. yyyy"
		Me.dtpStartDay.Location = New System.Drawing.Point(81, 3)
		Me.dtpStartDay.Name = "dtpStartDay"
		Me.dtpStartDay.Size = New System.Drawing.Size(195, 21)
		Me.dtpStartDay.TabIndex = 2
		Me.dtpStartDay.Value = New Date(2011, 11, 23, 0, 0, 0, 0)
		'
		'TableLayoutPanelWeekdays
		'
		Me.TableLayoutPanelWeekdays.AutoSize = true
		Me.TableLayoutPanelWeekdays.ColumnCount = 7
		Me.TableLayoutPanelWeekdays.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelWeekdays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelWeekdays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelWeekdays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelWeekdays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelWeekdays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelWeekdays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelWeekdays.Controls.Add(Me.CBMo, 0, 0)
		Me.TableLayoutPanelWeekdays.Controls.Add(Me.CBTu, 1, 0)
		Me.TableLayoutPanelWeekdays.Controls.Add(Me.CBWe, 2, 0)
		Me.TableLayoutPanelWeekdays.Controls.Add(Me.CBTh, 3, 0)
		Me.TableLayoutPanelWeekdays.Controls.Add(Me.CBSu, 6, 0)
		Me.TableLayoutPanelWeekdays.Controls.Add(Me.CBFr, 4, 0)
		Me.TableLayoutPanelWeekdays.Controls.Add(Me.CBSa, 5, 0)
		Me.TableLayoutPanelWeekdays.Location = New System.Drawing.Point(3, 52)
		Me.TableLayoutPanelWeekdays.Name = "TableLayoutPanelWeekdays"
		Me.TableLayoutPanelWeekdays.RowCount = 1
		Me.TableLayoutPanelWeekdays.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanelWeekdays.Size = New System.Drawing.Size(312, 23)
		Me.TableLayoutPanelWeekdays.TabIndex = 1
		'
		'CBMo
		'
		Me.CBMo.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.CBMo.AutoSize = true
		Me.CBMo.Location = New System.Drawing.Point(3, 3)
		Me.CBMo.Name = "CBMo"
		Me.CBMo.Size = New System.Drawing.Size(40, 17)
		Me.CBMo.TabIndex = 44
		Me.CBMo.Text = "Mo"
		Me.CBMo.UseVisualStyleBackColor = true
		'
		'CBTu
		'
		Me.CBTu.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.CBTu.AutoSize = true
		Me.CBTu.Location = New System.Drawing.Point(49, 3)
		Me.CBTu.Name = "CBTu"
		Me.CBTu.Size = New System.Drawing.Size(38, 17)
		Me.CBTu.TabIndex = 45
		Me.CBTu.Text = "Tu"
		Me.CBTu.UseVisualStyleBackColor = true
		'
		'CBWe
		'
		Me.CBWe.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.CBWe.AutoSize = true
		Me.CBWe.Location = New System.Drawing.Point(93, 3)
		Me.CBWe.Name = "CBWe"
		Me.CBWe.Size = New System.Drawing.Size(42, 17)
		Me.CBWe.TabIndex = 46
		Me.CBWe.Text = "We"
		Me.CBWe.UseVisualStyleBackColor = true
		'
		'CBTh
		'
		Me.CBTh.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.CBTh.AutoSize = true
		Me.CBTh.Location = New System.Drawing.Point(141, 3)
		Me.CBTh.Name = "CBTh"
		Me.CBTh.Size = New System.Drawing.Size(38, 17)
		Me.CBTh.TabIndex = 47
		Me.CBTh.Text = "Th"
		Me.CBTh.UseVisualStyleBackColor = true
		'
		'CBSu
		'
		Me.CBSu.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.CBSu.AutoSize = true
		Me.CBSu.Location = New System.Drawing.Point(271, 3)
		Me.CBSu.Name = "CBSu"
		Me.CBSu.Size = New System.Drawing.Size(38, 17)
		Me.CBSu.TabIndex = 50
		Me.CBSu.Text = "Su"
		Me.CBSu.UseVisualStyleBackColor = true
		'
		'CBFr
		'
		Me.CBFr.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.CBFr.AutoSize = true
		Me.CBFr.Location = New System.Drawing.Point(185, 3)
		Me.CBFr.Name = "CBFr"
		Me.CBFr.Size = New System.Drawing.Size(36, 17)
		Me.CBFr.TabIndex = 48
		Me.CBFr.Text = "Fr"
		Me.CBFr.UseVisualStyleBackColor = true
		'
		'CBSa
		'
		Me.CBSa.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.CBSa.AutoSize = true
		Me.CBSa.Location = New System.Drawing.Point(227, 3)
		Me.CBSa.Name = "CBSa"
		Me.CBSa.Size = New System.Drawing.Size(38, 17)
		Me.CBSa.TabIndex = 49
		Me.CBSa.Text = "Sa"
		Me.CBSa.UseVisualStyleBackColor = true
		'
		'Label1
		'
		Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label1.AutoSize = true
		Me.Label1.Location = New System.Drawing.Point(3, 36)
		Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(121, 13)
		Me.Label1.TabIndex = 52
		Me.Label1.Text = "Start on this weekdays:"
		'
		'TableLayoutPanel5
		'
		Me.TableLayoutPanel5.AutoSize = true
		Me.TableLayoutPanel5.ColumnCount = 3
		Me.TableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel5.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel5.Controls.Add(Me.cbEveryEnabled, 0, 0)
		Me.TableLayoutPanel5.Controls.Add(Me.cbEveryUnit, 2, 0)
		Me.TableLayoutPanel5.Controls.Add(Me.cbEveryValue, 1, 0)
		Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 81)
		Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
		Me.TableLayoutPanel5.RowCount = 1
		Me.TableLayoutPanel5.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel5.Size = New System.Drawing.Size(225, 27)
		Me.TableLayoutPanel5.TabIndex = 53
		'
		'cbEveryEnabled
		'
		Me.cbEveryEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbEveryEnabled.AutoSize = true
		Me.cbEveryEnabled.Location = New System.Drawing.Point(3, 5)
		Me.cbEveryEnabled.Name = "cbEveryEnabled"
		Me.cbEveryEnabled.Size = New System.Drawing.Size(81, 17)
		Me.cbEveryEnabled.TabIndex = 53
		Me.cbEveryEnabled.Text = "Start every"
		Me.cbEveryEnabled.UseVisualStyleBackColor = true
		'
		'cbEveryUnit
		'
		Me.cbEveryUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbEveryUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbEveryUnit.FormattingEnabled = true
		Me.cbEveryUnit.Items.AddRange(New Object() {"Day(s)", "Week(s)", "Month(s)"})
		Me.cbEveryUnit.Location = New System.Drawing.Point(142, 3)
		Me.cbEveryUnit.Name = "cbEveryUnit"
		Me.cbEveryUnit.Size = New System.Drawing.Size(80, 21)
		Me.cbEveryUnit.TabIndex = 55
		'
		'cbEveryValue
		'
		Me.cbEveryValue.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbEveryValue.FormatString = "N0"
		Me.cbEveryValue.FormattingEnabled = true
		Me.cbEveryValue.Location = New System.Drawing.Point(90, 3)
		Me.cbEveryValue.Name = "cbEveryValue"
		Me.cbEveryValue.Size = New System.Drawing.Size(46, 21)
		Me.cbEveryValue.TabIndex = 54
		'
		'GroupBox4
		'
		Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
					Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.GroupBox4.Controls.Add(Me.TableLayoutPanel13)
		Me.GroupBox4.Location = New System.Drawing.Point(3, 327)
		Me.GroupBox4.Name = "GroupBox4"
		Me.GroupBox4.Size = New System.Drawing.Size(378, 53)
		Me.GroupBox4.TabIndex = 6
		Me.GroupBox4.TabStop = false
		Me.GroupBox4.Text = "Repeat"
		'
		'TableLayoutPanel13
		'
		Me.TableLayoutPanel13.ColumnCount = 1
		Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel13.Controls.Add(Me.TableLayoutPanel9, 0, 0)
		Me.TableLayoutPanel13.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TableLayoutPanel13.Location = New System.Drawing.Point(3, 17)
		Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
		Me.TableLayoutPanel13.RowCount = 1
		Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel13.Size = New System.Drawing.Size(372, 33)
		Me.TableLayoutPanel13.TabIndex = 3
		'
		'TableLayoutPanel9
		'
		Me.TableLayoutPanel9.AutoSize = true
		Me.TableLayoutPanel9.ColumnCount = 5
		Me.TableLayoutPanel9.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel9.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel9.Controls.Add(Me.cbRepeatEnabled, 0, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.cbRepeatUnit, 4, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.cbRepeatValue, 3, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.Label2, 2, 0)
		Me.TableLayoutPanel9.Controls.Add(Me.nudRepeatTimes, 1, 0)
		Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
		Me.TableLayoutPanel9.RowCount = 1
		Me.TableLayoutPanel9.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel9.Size = New System.Drawing.Size(329, 27)
		Me.TableLayoutPanel9.TabIndex = 54
		'
		'cbRepeatEnabled
		'
		Me.cbRepeatEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbRepeatEnabled.AutoSize = true
		Me.cbRepeatEnabled.Location = New System.Drawing.Point(3, 5)
		Me.cbRepeatEnabled.Name = "cbRepeatEnabled"
		Me.cbRepeatEnabled.Size = New System.Drawing.Size(61, 17)
		Me.cbRepeatEnabled.TabIndex = 1
		Me.cbRepeatEnabled.Text = "Repeat"
		Me.cbRepeatEnabled.UseVisualStyleBackColor = true
		'
		'cbRepeatUnit
		'
		Me.cbRepeatUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbRepeatUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbRepeatUnit.FormattingEnabled = true
		Me.cbRepeatUnit.Items.AddRange(New Object() {"Second(s)", "Minute(s)", "Hour(s)"})
		Me.cbRepeatUnit.Location = New System.Drawing.Point(246, 3)
		Me.cbRepeatUnit.Name = "cbRepeatUnit"
		Me.cbRepeatUnit.Size = New System.Drawing.Size(80, 21)
		Me.cbRepeatUnit.TabIndex = 4
		'
		'cbRepeatValue
		'
		Me.cbRepeatValue.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbRepeatValue.FormatString = "N0"
		Me.cbRepeatValue.FormattingEnabled = true
		Me.cbRepeatValue.Location = New System.Drawing.Point(194, 3)
		Me.cbRepeatValue.Name = "cbRepeatValue"
		Me.cbRepeatValue.Size = New System.Drawing.Size(46, 21)
		Me.cbRepeatValue.TabIndex = 3
		'
		'Label2
		'
		Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label2.AutoSize = true
		Me.Label2.Location = New System.Drawing.Point(121, 7)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(67, 13)
		Me.Label2.TabIndex = 56
		Me.Label2.Text = "times, every"
		'
		'nudRepeatTimes
		'
		Me.nudRepeatTimes.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.nudRepeatTimes.AutoSize = false
		Me.nudRepeatTimes.Location = New System.Drawing.Point(67, 3)
		Me.nudRepeatTimes.Margin = New System.Windows.Forms.Padding(0)
		Me.nudRepeatTimes.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
		Me.nudRepeatTimes.Name = "nudRepeatTimes"
		Me.nudRepeatTimes.Size = New System.Drawing.Size(51, 21)
		Me.nudRepeatTimes.TabIndex = 2
		Me.nudRepeatTimes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.ToolTip1.SetToolTip(Me.nudRepeatTimes, "0 = infinite")
		Me.nudRepeatTimes.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'GroupBox2
		'
		Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
					Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.GroupBox2.AutoSize = true
		Me.GroupBox2.Controls.Add(Me.TableLayoutPanel6)
		Me.GroupBox2.Enabled = false
		Me.GroupBox2.Location = New System.Drawing.Point(3, 235)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(378, 86)
		Me.GroupBox2.TabIndex = 5
		Me.GroupBox2.TabStop = false
		Me.GroupBox2.Text = "Start Time span"
		'
		'TableLayoutPanel6
		'
		Me.TableLayoutPanel6.AutoSize = true
		Me.TableLayoutPanel6.ColumnCount = 2
		Me.TableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel6.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel6.Controls.Add(Me.TableLayoutPanel7, 0, 0)
		Me.TableLayoutPanel6.Controls.Add(Me.TableLayoutPanelFrom, 0, 1)
		Me.TableLayoutPanel6.Controls.Add(Me.TableLayoutPanelFor, 1, 0)
		Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Top
		Me.TableLayoutPanel6.Location = New System.Drawing.Point(3, 17)
		Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
		Me.TableLayoutPanel6.RowCount = 2
		Me.TableLayoutPanel6.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel6.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20!))
		Me.TableLayoutPanel6.Size = New System.Drawing.Size(372, 66)
		Me.TableLayoutPanel6.TabIndex = 60
		'
		'TableLayoutPanel7
		'
		Me.TableLayoutPanel7.AutoSize = true
		Me.TableLayoutPanel7.ColumnCount = 2
		Me.TableLayoutPanel7.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel7.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanel7.Controls.Add(Me.cbAtEnabled, 0, 0)
		Me.TableLayoutPanel7.Controls.Add(Me.dtpAtTime, 1, 0)
		Me.TableLayoutPanel7.Location = New System.Drawing.Point(3, 3)
		Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
		Me.TableLayoutPanel7.RowCount = 1
		Me.TableLayoutPanel7.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanel7.Size = New System.Drawing.Size(134, 27)
		Me.TableLayoutPanel7.TabIndex = 0
		'
		'cbAtEnabled
		'
		Me.cbAtEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbAtEnabled.AutoSize = true
		Me.cbAtEnabled.Location = New System.Drawing.Point(3, 5)
		Me.cbAtEnabled.Name = "cbAtEnabled"
		Me.cbAtEnabled.Size = New System.Drawing.Size(37, 17)
		Me.cbAtEnabled.TabIndex = 1
		Me.cbAtEnabled.Text = "At"
		Me.cbAtEnabled.UseVisualStyleBackColor = true
		'
		'dtpAtTime
		'
		Me.dtpAtTime.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.dtpAtTime.CustomFormat = "HH:mm:ss"
		Me.dtpAtTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpAtTime.Location = New System.Drawing.Point(46, 3)
		Me.dtpAtTime.Name = "dtpAtTime"
		Me.dtpAtTime.ShowUpDown = true
		Me.dtpAtTime.Size = New System.Drawing.Size(85, 21)
		Me.dtpAtTime.TabIndex = 2
		Me.dtpAtTime.Value = New Date(2011, 11, 23, 0, 0, 0, 0)
		'
		'TableLayoutPanelFrom
		'
		Me.TableLayoutPanelFrom.AutoSize = true
		Me.TableLayoutPanelFrom.ColumnCount = 4
		Me.TableLayoutPanel6.SetColumnSpan(Me.TableLayoutPanelFrom, 2)
		Me.TableLayoutPanelFrom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelFrom.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelFrom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelFrom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelFrom.Controls.Add(Me.dtpToTime, 3, 0)
		Me.TableLayoutPanelFrom.Controls.Add(Me.cbFromEnabled, 0, 0)
		Me.TableLayoutPanelFrom.Controls.Add(Me.Label3, 2, 0)
		Me.TableLayoutPanelFrom.Controls.Add(Me.dtpFromTime, 1, 0)
		Me.TableLayoutPanelFrom.Location = New System.Drawing.Point(3, 36)
		Me.TableLayoutPanelFrom.Name = "TableLayoutPanelFrom"
		Me.TableLayoutPanelFrom.RowCount = 1
		Me.TableLayoutPanelFrom.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanelFrom.Size = New System.Drawing.Size(261, 27)
		Me.TableLayoutPanelFrom.TabIndex = 3
		'
		'dtpToTime
		'
		Me.dtpToTime.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.dtpToTime.CustomFormat = "HH:mm:ss"
		Me.dtpToTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpToTime.Location = New System.Drawing.Point(173, 3)
		Me.dtpToTime.Name = "dtpToTime"
		Me.dtpToTime.ShowUpDown = true
		Me.dtpToTime.Size = New System.Drawing.Size(85, 21)
		Me.dtpToTime.TabIndex = 9
		Me.dtpToTime.Value = New Date(2011, 11, 23, 0, 0, 0, 0)
		'
		'cbFromEnabled
		'
		Me.cbFromEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbFromEnabled.AutoSize = true
		Me.cbFromEnabled.Location = New System.Drawing.Point(3, 5)
		Me.cbFromEnabled.Name = "cbFromEnabled"
		Me.cbFromEnabled.Size = New System.Drawing.Size(50, 17)
		Me.cbFromEnabled.TabIndex = 6
		Me.cbFromEnabled.Text = "From"
		Me.cbFromEnabled.UseVisualStyleBackColor = true
		'
		'Label3
		'
		Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.Label3.AutoSize = true
		Me.Label3.Location = New System.Drawing.Point(150, 7)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(17, 13)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "to"
		'
		'dtpFromTime
		'
		Me.dtpFromTime.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.dtpFromTime.CustomFormat = "HH:mm:ss"
		Me.dtpFromTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.dtpFromTime.Location = New System.Drawing.Point(59, 3)
		Me.dtpFromTime.Name = "dtpFromTime"
		Me.dtpFromTime.ShowUpDown = true
		Me.dtpFromTime.Size = New System.Drawing.Size(85, 21)
		Me.dtpFromTime.TabIndex = 7
		Me.dtpFromTime.Value = New Date(2011, 11, 23, 0, 0, 0, 0)
		'
		'TableLayoutPanelFor
		'
		Me.TableLayoutPanelFor.AutoSize = true
		Me.TableLayoutPanelFor.ColumnCount = 3
		Me.TableLayoutPanelFor.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelFor.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelFor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
		Me.TableLayoutPanelFor.Controls.Add(Me.cbForEnabled, 0, 0)
		Me.TableLayoutPanelFor.Controls.Add(Me.cbForValue, 1, 0)
		Me.TableLayoutPanelFor.Controls.Add(Me.cbForUnit, 2, 0)
		Me.TableLayoutPanelFor.Location = New System.Drawing.Point(163, 3)
		Me.TableLayoutPanelFor.Margin = New System.Windows.Forms.Padding(23, 3, 3, 3)
		Me.TableLayoutPanelFor.Name = "TableLayoutPanelFor"
		Me.TableLayoutPanelFor.RowCount = 1
		Me.TableLayoutPanelFor.RowStyles.Add(new System.Windows.Forms.RowStyle())
		Me.TableLayoutPanelFor.Size = New System.Drawing.Size(194, 27)
		Me.TableLayoutPanelFor.TabIndex = 2
		'
		'cbForEnabled
		'
		Me.cbForEnabled.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbForEnabled.AutoSize = true
		Me.cbForEnabled.Location = New System.Drawing.Point(3, 5)
		Me.cbForEnabled.Name = "cbForEnabled"
		Me.cbForEnabled.Size = New System.Drawing.Size(42, 17)
		Me.cbForEnabled.TabIndex = 6
		Me.cbForEnabled.Text = "For"
		Me.cbForEnabled.UseVisualStyleBackColor = true
		'
		'cbForValue
		'
		Me.cbForValue.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbForValue.FormatString = "N0"
		Me.cbForValue.FormattingEnabled = true
		Me.cbForValue.Location = New System.Drawing.Point(51, 3)
		Me.cbForValue.Name = "cbForValue"
		Me.cbForValue.Size = New System.Drawing.Size(55, 21)
		Me.cbForValue.TabIndex = 7
		'
		'cbForUnit
		'
		Me.cbForUnit.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.cbForUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbForUnit.FormattingEnabled = true
		Me.cbForUnit.Items.AddRange(New Object() {"Second(s)", "Minute(s)", "Hour(s)"})
		Me.cbForUnit.Location = New System.Drawing.Point(112, 3)
		Me.cbForUnit.Name = "cbForUnit"
		Me.cbForUnit.Size = New System.Drawing.Size(79, 21)
		Me.cbForUnit.TabIndex = 8
		'
		'TimerUpdate
		'
		'
		'TimerUpdateEvents
		'
		Me.TimerUpdateEvents.Interval = 1000
		'
		'ToolTip1
		'
		Me.ToolTip1.AutoPopDelay = 10000
		Me.ToolTip1.InitialDelay = 500
		Me.ToolTip1.ReshowDelay = 100
		'
		'SetScheduler
		'
		Me.AcceptButton = Me.btnOk
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(408, 527)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.KeyPreview = true
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "SetScheduler"
		Me.ShowInTaskbar = false
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Set Scheduler"
		Me.TableLayoutPanel1.ResumeLayout(false)
		Me.TableLayoutPanel1.PerformLayout
		Me.tlpButtons.ResumeLayout(false)
		Me.tlpButtons.PerformLayout
		Me.GroupBox3.ResumeLayout(false)
		Me.GroupBox3.PerformLayout
		Me.TableLayoutPanel10.ResumeLayout(false)
		Me.TableLayoutPanel10.PerformLayout
		Me.TableLayoutPanel11.ResumeLayout(false)
		Me.TableLayoutPanel11.PerformLayout
		Me.GroupBox1.ResumeLayout(false)
		Me.GroupBox1.PerformLayout
		Me.TableLayoutPanel2.ResumeLayout(false)
		Me.TableLayoutPanel2.PerformLayout
		Me.TableLayoutPanel3.ResumeLayout(false)
		Me.TableLayoutPanel3.PerformLayout
		Me.TableLayoutPanelWeekdays.ResumeLayout(false)
		Me.TableLayoutPanelWeekdays.PerformLayout
		Me.TableLayoutPanel5.ResumeLayout(false)
		Me.TableLayoutPanel5.PerformLayout
		Me.GroupBox4.ResumeLayout(false)
		Me.TableLayoutPanel13.ResumeLayout(false)
		Me.TableLayoutPanel13.PerformLayout
		Me.TableLayoutPanel9.ResumeLayout(false)
		Me.TableLayoutPanel9.PerformLayout
		CType(Me.nudRepeatTimes,System.ComponentModel.ISupportInitialize).EndInit
		Me.GroupBox2.ResumeLayout(false)
		Me.GroupBox2.PerformLayout
		Me.TableLayoutPanel6.ResumeLayout(false)
		Me.TableLayoutPanel6.PerformLayout
		Me.TableLayoutPanel7.ResumeLayout(false)
		Me.TableLayoutPanel7.PerformLayout
		Me.TableLayoutPanelFrom.ResumeLayout(false)
		Me.TableLayoutPanelFrom.PerformLayout
		Me.TableLayoutPanelFor.ResumeLayout(false)
		Me.TableLayoutPanelFor.PerformLayout
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents cbForValue As System.Windows.Forms.ComboBox
	Friend WithEvents cbForUnit As System.Windows.Forms.ComboBox
	Friend WithEvents cbForEnabled As System.Windows.Forms.CheckBox
	Friend WithEvents dtpAtTime As System.Windows.Forms.DateTimePicker
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents cbEveryUnit As System.Windows.Forms.ComboBox
	Friend WithEvents cbEveryValue As System.Windows.Forms.ComboBox
	Friend WithEvents cbEveryEnabled As System.Windows.Forms.CheckBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cbStartDay As System.Windows.Forms.CheckBox
	Friend WithEvents CBSu As System.Windows.Forms.CheckBox
	Friend WithEvents CBSa As System.Windows.Forms.CheckBox
	Friend WithEvents CBFr As System.Windows.Forms.CheckBox
	Friend WithEvents CBTh As System.Windows.Forms.CheckBox
	Friend WithEvents CBWe As System.Windows.Forms.CheckBox
	Friend WithEvents CBTu As System.Windows.Forms.CheckBox
	Friend WithEvents CBMo As System.Windows.Forms.CheckBox
	Friend WithEvents dtpStartDay As System.Windows.Forms.DateTimePicker
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
	Friend WithEvents cbEndAtEnabled As System.Windows.Forms.CheckBox
	Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanelFor As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanelWeekdays As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents btnOk As System.Windows.Forms.Button
	Friend WithEvents tlpButtons As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents BtnAddScheduleEntry As System.Windows.Forms.Button
	Friend WithEvents BtnDeleteScheduleEntry As System.Windows.Forms.Button
	Friend WithEvents lwScheduler As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents dtpEndTime As System.Windows.Forms.DateTimePicker
	Friend WithEvents cbAtEnabled As System.Windows.Forms.CheckBox
	Friend WithEvents TableLayoutPanelFrom As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents dtpToTime As System.Windows.Forms.DateTimePicker
	Friend WithEvents cbFromEnabled As System.Windows.Forms.CheckBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents dtpFromTime As System.Windows.Forms.DateTimePicker
	Friend WithEvents TimerUpdate As System.Windows.Forms.Timer
	Friend WithEvents TimerUpdateEvents As System.Windows.Forms.Timer
	Friend WithEvents cbEndTimeEnabled As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents TableLayoutPanel13 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents cbRepeatEnabled As System.Windows.Forms.CheckBox
	Friend WithEvents cbRepeatUnit As System.Windows.Forms.ComboBox
	Friend WithEvents cbRepeatValue As System.Windows.Forms.ComboBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents nudRepeatTimes As System.Windows.Forms.NumericUpDown
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
