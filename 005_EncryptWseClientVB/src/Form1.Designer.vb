Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    Private WithEvents button1 As System.Windows.Forms.Button
    Private label1 As System.Windows.Forms.Label
    Private checkBox1 As System.Windows.Forms.CheckBox
    Private checkBox2 As System.Windows.Forms.CheckBox
    ' the container for components on the form
    Private components As System.ComponentModel.Container = Nothing

    ' Clean up any resources being used.
    Protected Overrides Overloads Sub Dispose( _
        ByVal disposing As Boolean)

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.label1 = New System.Windows.Forms.Label()
        Me.checkBox1 = New System.Windows.Forms.CheckBox()
        Me.button1 = New System.Windows.Forms.Button()
        Me.checkBox2 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(16, 16)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(192, 23)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Time will be shown here"
        '
        'checkBox1
        '
        Me.checkBox1.Location = New System.Drawing.Point(16, 48)
        Me.checkBox1.Name = "checkBox1"
        Me.checkBox1.TabIndex = 1
        Me.checkBox1.Text = "Show seconds"
        '
        'button1
        '
        Me.button1.Location = New System.Drawing.Point(16, 136)
        Me.button1.Name = "button1"
        Me.button1.TabIndex = 2
        Me.button1.Text = "Do It"
        '
        'checkBox2
        '
        Me.checkBox2.Checked = True
        Me.checkBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBox2.Location = New System.Drawing.Point(16, 88)
        Me.checkBox2.Name = "checkBox2"
        Me.checkBox2.TabIndex = 3
        Me.checkBox2.Text = "Encrypt request"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 198)
        Me.Controls.Add(Me.checkBox2)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.checkBox1)
        Me.Controls.Add(Me.label1)
        Me.Name = "Form1"
        Me.Text = "Encryption WSE Client C#"
        Me.ResumeLayout(False)

    End Sub

End Class
