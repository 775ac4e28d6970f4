<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain2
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain2))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLocalDir = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.butNew = New System.Windows.Forms.Button()
        Me.butEdit = New System.Windows.Forms.Button()
        Me.chkDatetimeFilter = New System.Windows.Forms.CheckBox()
        Me.dtDate = New System.Windows.Forms.DateTimePicker()
        Me.dtTime = New System.Windows.Forms.DateTimePicker()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.butUpload = New System.Windows.Forms.Button()
        Me.butClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtLocalDir
        '
        resources.ApplyResources(Me.txtLocalDir, "txtLocalDir")
        Me.txtLocalDir.Name = "txtLocalDir"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Name = "ComboBox1"
        '
        'butNew
        '
        resources.ApplyResources(Me.butNew, "butNew")
        Me.butNew.Name = "butNew"
        '
        'butEdit
        '
        resources.ApplyResources(Me.butEdit, "butEdit")
        Me.butEdit.Name = "butEdit"
        '
        'chkDatetimeFilter
        '
        resources.ApplyResources(Me.chkDatetimeFilter, "chkDatetimeFilter")
        Me.chkDatetimeFilter.Name = "chkDatetimeFilter"
        '
        'dtDate
        '
        resources.ApplyResources(Me.dtDate, "dtDate")
        Me.dtDate.Enabled = False
        Me.dtDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtDate.Name = "dtDate"
        '
        'dtTime
        '
        resources.ApplyResources(Me.dtTime, "dtTime")
        Me.dtTime.Enabled = False
        Me.dtTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtTime.ShowUpDown = True
        Me.dtTime.Name = "dtTime"
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Name = "lblStatus"
        '
        'butUpload
        '
        resources.ApplyResources(Me.butUpload, "butUpload")
        Me.butUpload.Name = "butUpload"
        '
        'butClose
        '
        resources.ApplyResources(Me.butClose, "butClose")
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClose.Name = "butClose"
        '
        'FormMain2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butClose
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLocalDir)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.butNew)
        Me.Controls.Add(Me.butEdit)
        Me.Controls.Add(Me.chkDatetimeFilter)
        Me.Controls.Add(Me.dtDate)
        Me.Controls.Add(Me.dtTime)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.butUpload)
        Me.Controls.Add(Me.butClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMain2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLocalDir As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents butNew As System.Windows.Forms.Button
    Friend WithEvents butEdit As System.Windows.Forms.Button
    Friend WithEvents chkDatetimeFilter As System.Windows.Forms.CheckBox
    Friend WithEvents dtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents butUpload As System.Windows.Forms.Button
    Friend WithEvents butClose As System.Windows.Forms.Button
End Class
