<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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

    'Required by the Windows Form Designer.
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DateInterval1 As Infragistics.Win.UltraWinSchedule.DateInterval = New Infragistics.Win.UltraWinSchedule.DateInterval()
        Dim TimeInterval1 As Infragistics.Win.UltraWinSchedule.TimeInterval = New Infragistics.Win.UltraWinSchedule.TimeInterval()
        Dim UltraListViewSubItemColumn1 As Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn = New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn("EventName")
        Me.UltraCalendarInfo1 = New Infragistics.Win.UltraWinSchedule.UltraCalendarInfo(Me.components)
        Me.UltraDayView1 = New Infragistics.Win.UltraWinSchedule.UltraDayView()
        Me.UltraCalendarLook1 = New Infragistics.Win.UltraWinSchedule.UltraCalendarLook(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UltraTimelineView1 = New Infragistics.Win.UltraWinSchedule.UltraTimelineView()
        Me.UltraWeekView1 = New Infragistics.Win.UltraWinSchedule.UltraWeekView()
        Me.UltraMonthViewSingle1 = New Infragistics.Win.UltraWinSchedule.UltraMonthViewSingle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rbnViewTimeline = New System.Windows.Forms.RadioButton()
        Me.rbnViewMonth = New System.Windows.Forms.RadioButton()
        Me.rbnViewWeek = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbnViewDay = New System.Windows.Forms.RadioButton()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ulvwEvents = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.UltraMonthViewMulti1 = New Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti()
        CType(Me.UltraDayView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.UltraTimelineView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraWeekView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraMonthViewSingle1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.ulvwEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraMonthViewMulti1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraCalendarInfo1
        '
        Me.UltraCalendarInfo1.DataBindingsForAppointments.BindingContextControl = Me
        Me.UltraCalendarInfo1.DataBindingsForOwners.BindingContextControl = Me
        Me.UltraCalendarInfo1.SettingsKey = "Form1.UltraCalendarInfo1"
        '
        'UltraDayView1
        '
        Me.UltraDayView1.CalendarInfo = Me.UltraCalendarInfo1
        Me.UltraDayView1.CalendarLook = Me.UltraCalendarLook1
        Me.UltraDayView1.GroupingStyle = Infragistics.Win.UltraWinSchedule.DayViewGroupingStyle.OwnerWithinDate
        Me.UltraDayView1.Location = New System.Drawing.Point(6, 104)
        Me.UltraDayView1.Name = "UltraDayView1"
        Me.UltraDayView1.Size = New System.Drawing.Size(300, 277)
        Me.UltraDayView1.TabIndex = 0
        Me.UltraDayView1.Text = "UltraDayView1"
        Me.UltraDayView1.TimeSlotInterval = Infragistics.Win.UltraWinSchedule.TimeSlotInterval.SixtyMinutes
        '
        'UltraCalendarLook1
        '
        Me.UltraCalendarLook1.SettingsKey = "Form1.UltraCalendarLook1"
        Me.UltraCalendarLook1.ViewStyle = Infragistics.Win.UltraWinSchedule.ViewStyle.Office2010
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(166, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraDayView1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraTimelineView1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraWeekView1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraMonthViewSingle1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PropertyGrid1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraGroupBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(944, 636)
        Me.SplitContainer1.SplitterDistance = 636
        Me.SplitContainer1.TabIndex = 1
        '
        'UltraTimelineView1
        '
        Me.UltraTimelineView1.AdditionalIntervals.Add(DateInterval1)
        Me.UltraTimelineView1.CalendarInfo = Me.UltraCalendarInfo1
        Me.UltraTimelineView1.CalendarLook = Me.UltraCalendarLook1
        Me.UltraTimelineView1.ColumnWidth = 0
        Me.UltraTimelineView1.Location = New System.Drawing.Point(321, 104)
        Me.UltraTimelineView1.Name = "UltraTimelineView1"
        TimeInterval1.Interval = 60
        Me.UltraTimelineView1.PrimaryInterval = TimeInterval1
        Me.UltraTimelineView1.Size = New System.Drawing.Size(300, 269)
        Me.UltraTimelineView1.TabIndex = 3
        '
        'UltraWeekView1
        '
        Me.UltraWeekView1.AutoAppointmentDialog = False
        Me.UltraWeekView1.CalendarInfo = Me.UltraCalendarInfo1
        Me.UltraWeekView1.CalendarLook = Me.UltraCalendarLook1
        Me.UltraWeekView1.Location = New System.Drawing.Point(6, 387)
        Me.UltraWeekView1.Name = "UltraWeekView1"
        Me.UltraWeekView1.Size = New System.Drawing.Size(300, 246)
        Me.UltraWeekView1.TabIndex = 2
        '
        'UltraMonthViewSingle1
        '
        Me.UltraMonthViewSingle1.AutoAppointmentDialog = False
        Me.UltraMonthViewSingle1.CalendarInfo = Me.UltraCalendarInfo1
        Me.UltraMonthViewSingle1.CalendarLook = Me.UltraCalendarLook1
        Me.UltraMonthViewSingle1.Location = New System.Drawing.Point(321, 387)
        Me.UltraMonthViewSingle1.Name = "UltraMonthViewSingle1"
        Me.UltraMonthViewSingle1.Size = New System.Drawing.Size(300, 244)
        Me.UltraMonthViewSingle1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbnViewTimeline)
        Me.Panel2.Controls.Add(Me.rbnViewMonth)
        Me.Panel2.Controls.Add(Me.rbnViewWeek)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.rbnViewDay)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(6, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(630, 30)
        Me.Panel2.TabIndex = 4
        '
        'rbnViewTimeline
        '
        Me.rbnViewTimeline.AutoSize = True
        Me.rbnViewTimeline.Location = New System.Drawing.Point(224, 6)
        Me.rbnViewTimeline.Name = "rbnViewTimeline"
        Me.rbnViewTimeline.Size = New System.Drawing.Size(64, 17)
        Me.rbnViewTimeline.TabIndex = 4
        Me.rbnViewTimeline.TabStop = True
        Me.rbnViewTimeline.Text = "Timeline"
        Me.rbnViewTimeline.UseVisualStyleBackColor = True
        '
        'rbnViewMonth
        '
        Me.rbnViewMonth.AutoSize = True
        Me.rbnViewMonth.Location = New System.Drawing.Point(163, 6)
        Me.rbnViewMonth.Name = "rbnViewMonth"
        Me.rbnViewMonth.Size = New System.Drawing.Size(55, 17)
        Me.rbnViewMonth.TabIndex = 3
        Me.rbnViewMonth.TabStop = True
        Me.rbnViewMonth.Text = "Month"
        Me.rbnViewMonth.UseVisualStyleBackColor = True
        '
        'rbnViewWeek
        '
        Me.rbnViewWeek.AutoSize = True
        Me.rbnViewWeek.Location = New System.Drawing.Point(103, 6)
        Me.rbnViewWeek.Name = "rbnViewWeek"
        Me.rbnViewWeek.Size = New System.Drawing.Size(54, 17)
        Me.rbnViewWeek.TabIndex = 2
        Me.rbnViewWeek.TabStop = True
        Me.rbnViewWeek.Text = "Week"
        Me.rbnViewWeek.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "View"
        '
        'rbnViewDay
        '
        Me.rbnViewDay.AutoSize = True
        Me.rbnViewDay.Location = New System.Drawing.Point(53, 6)
        Me.rbnViewDay.Name = "rbnViewDay"
        Me.rbnViewDay.Size = New System.Drawing.Size(44, 17)
        Me.rbnViewDay.TabIndex = 0
        Me.rbnViewDay.TabStop = True
        Me.rbnViewDay.Text = "Day"
        Me.rbnViewDay.UseVisualStyleBackColor = True
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 30)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(304, 496)
        Me.PropertyGrid1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtType)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(304, 30)
        Me.Panel1.TabIndex = 1
        '
        'txtType
        '
        Me.txtType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtType.BackColor = System.Drawing.SystemColors.Info
        Me.txtType.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.txtType.Location = New System.Drawing.Point(52, 5)
        Me.txtType.Name = "txtType"
        Me.txtType.ReadOnly = True
        Me.txtType.Size = New System.Drawing.Size(246, 20)
        Me.txtType.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Type"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RoundedSharp
        Me.UltraGroupBox1.Controls.Add(Me.ulvwEvents)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 526)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(304, 110)
        Me.UltraGroupBox1.TabIndex = 2
        Me.UltraGroupBox1.Text = "UltraDayView Events"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007
        '
        'ulvwEvents
        '
        Me.ulvwEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ulvwEvents.ItemSettings.HideSelection = False
        Me.ulvwEvents.Location = New System.Drawing.Point(1, 16)
        Me.ulvwEvents.MainColumn.Text = "Time"
        Me.ulvwEvents.MainColumn.Width = 80
        Me.ulvwEvents.Name = "ulvwEvents"
        Me.ulvwEvents.Size = New System.Drawing.Size(302, 93)
        UltraListViewSubItemColumn1.Key = "EventName"
        UltraListViewSubItemColumn1.Text = "Event Name"
        UltraListViewSubItemColumn1.Width = 200
        Me.ulvwEvents.SubItemColumns.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn() {UltraListViewSubItemColumn1})
        Me.ulvwEvents.TabIndex = 0
        Me.ulvwEvents.Text = "UltraListView1"
        Me.ulvwEvents.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.ulvwEvents.ViewSettingsDetails.FullRowSelect = True
        '
        'UltraMonthViewMulti1
        '
        Me.UltraMonthViewMulti1.BackColor = System.Drawing.SystemColors.Window
        Me.UltraMonthViewMulti1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UltraMonthViewMulti1.CalendarInfo = Me.UltraCalendarInfo1
        Me.UltraMonthViewMulti1.CalendarLook = Me.UltraCalendarLook1
        Me.UltraMonthViewMulti1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraMonthViewMulti1.Location = New System.Drawing.Point(6, 6)
        Me.UltraMonthViewMulti1.MonthDimensions = New System.Drawing.Size(1, 3)
        Me.UltraMonthViewMulti1.Name = "UltraMonthViewMulti1"
        Me.UltraMonthViewMulti1.ResizeMode = Infragistics.Win.UltraWinSchedule.ResizeMode.Lazy
        Me.UltraMonthViewMulti1.Size = New System.Drawing.Size(160, 636)
        Me.UltraMonthViewMulti1.TabIndex = 2
        Me.UltraMonthViewMulti1.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1116, 648)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.UltraMonthViewMulti1)
        Me.Name = "Form1"
        Me.Padding = New System.Windows.Forms.Padding(6)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        CType(Me.UltraDayView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.UltraTimelineView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraWeekView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraMonthViewSingle1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.ulvwEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraMonthViewMulti1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents UltraCalendarInfo1 As Infragistics.Win.UltraWinSchedule.UltraCalendarInfo
    Private WithEvents UltraDayView1 As Infragistics.Win.UltraWinSchedule.UltraDayView
    Private WithEvents UltraCalendarLook1 As Infragistics.Win.UltraWinSchedule.UltraCalendarLook
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraMonthViewMulti1 As Infragistics.Win.UltraWinSchedule.UltraMonthViewMulti
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents ulvwEvents As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents UltraTimelineView1 As Infragistics.Win.UltraWinSchedule.UltraTimelineView
    Friend WithEvents UltraWeekView1 As Infragistics.Win.UltraWinSchedule.UltraWeekView
    Friend WithEvents UltraMonthViewSingle1 As Infragistics.Win.UltraWinSchedule.UltraMonthViewSingle
    Friend WithEvents rbnViewTimeline As System.Windows.Forms.RadioButton
    Friend WithEvents rbnViewMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rbnViewWeek As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbnViewDay As System.Windows.Forms.RadioButton

End Class
