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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListViewEx1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.ListViewEx2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
        Me.Status = New System.Windows.Forms.TextBox()
        Me.ProgressBarItem1 = New System.Windows.Forms.ProgressBar()
        Me.ButtonStop = New System.Windows.Forms.Button()
        Me.ComboBoxFilter = New System.Windows.Forms.ComboBox()
        Me.ButtonSaveText = New System.Windows.Forms.Button()
        Me.ButtonSaveCsv = New System.Windows.Forms.Button()
        Me.ButtonSaveExcel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListViewEx1
        '
        Me.ListViewEx1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.ListViewEx1.FullRowSelect = True
        Me.ListViewEx1.Location = New System.Drawing.Point(12, 12)
        Me.ListViewEx1.Name = "ListViewEx1"
        Me.ListViewEx1.Size = New System.Drawing.Size(860, 300)
        Me.ListViewEx1.TabIndex = 0
        Me.ListViewEx1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Email ID"
        Me.ColumnHeader1.Width = 180
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Probable Name"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Syntax Valid"
        Me.ColumnHeader3.Width = 75
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "MX Valid"
        Me.ColumnHeader4.Width = 110
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "100% Verification"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Source"
        Me.ColumnHeader6.Width = 160
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Domain"
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Status"
        Me.ColumnHeader8.Width = 80
        '
        'ListViewEx2
        '
        Me.ListViewEx2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10})
        Me.ListViewEx2.Location = New System.Drawing.Point(12, 318)
        Me.ListViewEx2.Name = "ListViewEx2"
        Me.ListViewEx2.Size = New System.Drawing.Size(500, 150)
        Me.ListViewEx2.TabIndex = 1
        Me.ListViewEx2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "URL"
        Me.ColumnHeader9.Width = 400
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Status"
        Me.ColumnHeader10.Width = 80
        '
        'Status
        '
        Me.Status.Location = New System.Drawing.Point(518, 318)
        Me.Status.Multiline = True
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Status.Size = New System.Drawing.Size(354, 150)
        Me.Status.TabIndex = 2
        '
        'ProgressBarItem1
        '
        Me.ProgressBarItem1.Location = New System.Drawing.Point(12, 474)
        Me.ProgressBarItem1.Name = "ProgressBarItem1"
        Me.ProgressBarItem1.Size = New System.Drawing.Size(860, 20)
        Me.ProgressBarItem1.TabIndex = 3
        '
        'ButtonStop
        '
        Me.ButtonStop.Enabled = False
        Me.ButtonStop.Location = New System.Drawing.Point(12, 502)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(90, 25)
        Me.ButtonStop.TabIndex = 4
        Me.ButtonStop.Text = "Stop"
        '
        'ComboBoxFilter
        '
        Me.ComboBoxFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFilter.Items.AddRange(New Object() {"All", "Filtered", "Skipped"})
        Me.ComboBoxFilter.Location = New System.Drawing.Point(442, 504)
        Me.ComboBoxFilter.Name = "ComboBoxFilter"
        Me.ComboBoxFilter.Size = New System.Drawing.Size(100, 21)
        Me.ComboBoxFilter.TabIndex = 5
        '
        'ButtonSaveText
        '
        Me.ButtonSaveText.Location = New System.Drawing.Point(552, 502)
        Me.ButtonSaveText.Name = "ButtonSaveText"
        Me.ButtonSaveText.Size = New System.Drawing.Size(100, 25)
        Me.ButtonSaveText.TabIndex = 6
        Me.ButtonSaveText.Text = "Save as Text"
        '
        'ButtonSaveCsv
        '
        Me.ButtonSaveCsv.Location = New System.Drawing.Point(662, 502)
        Me.ButtonSaveCsv.Name = "ButtonSaveCsv"
        Me.ButtonSaveCsv.Size = New System.Drawing.Size(100, 25)
        Me.ButtonSaveCsv.TabIndex = 7
        Me.ButtonSaveCsv.Text = "Save as CSV"
        '
        'ButtonSaveExcel
        '
        Me.ButtonSaveExcel.Location = New System.Drawing.Point(772, 502)
        Me.ButtonSaveExcel.Name = "ButtonSaveExcel"
        Me.ButtonSaveExcel.Size = New System.Drawing.Size(100, 25)
        Me.ButtonSaveExcel.TabIndex = 8
        Me.ButtonSaveExcel.Text = "Save as Excel"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 539)
        Me.Controls.Add(Me.ListViewEx1)
        Me.Controls.Add(Me.ListViewEx2)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.ProgressBarItem1)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.ComboBoxFilter)
        Me.Controls.Add(Me.ButtonSaveText)
        Me.Controls.Add(Me.ButtonSaveCsv)
        Me.Controls.Add(Me.ButtonSaveExcel)
        Me.Name = "Form1"
        Me.Text = "Valid Email Collector"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListViewEx1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListViewEx2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Status As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBarItem1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents ComboBoxFilter As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonSaveText As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveCsv As System.Windows.Forms.Button
    Friend WithEvents ButtonSaveExcel As System.Windows.Forms.Button

End Class
