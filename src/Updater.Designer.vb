<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Updater
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Updater))
        Me.btnStartUpdate = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Fortschritt = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnStartProgram = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblYourVersion = New System.Windows.Forms.Label()
        Me.lblUpdateDone = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.btnworking = New System.Windows.Forms.Button()
        Me.lblLink = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'btnStartUpdate
        '
        Me.btnStartUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartUpdate.Location = New System.Drawing.Point(70, 82)
        Me.btnStartUpdate.Name = "btnStartUpdate"
        Me.btnStartUpdate.Size = New System.Drawing.Size(142, 33)
        Me.btnStartUpdate.TabIndex = 0
        Me.btnStartUpdate.Text = "Start Update"
        Me.btnStartUpdate.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 45)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(260, 23)
        Me.ProgressBar1.TabIndex = 1
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'Fortschritt
        '
        Me.Fortschritt.Interval = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(60, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "0%"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Progress:"
        '
        'btnStartProgram
        '
        Me.btnStartProgram.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartProgram.ForeColor = System.Drawing.Color.Black
        Me.btnStartProgram.Location = New System.Drawing.Point(70, 82)
        Me.btnStartProgram.Name = "btnStartProgram"
        Me.btnStartProgram.Size = New System.Drawing.Size(142, 33)
        Me.btnStartProgram.TabIndex = 4
        Me.btnStartProgram.Text = "Start X-StreamLoader"
        Me.btnStartProgram.UseVisualStyleBackColor = True
        Me.btnStartProgram.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(167, 134)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(82, 13)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "Current Version:"
        '
        'lblYourVersion
        '
        Me.lblYourVersion.AutoSize = True
        Me.lblYourVersion.Location = New System.Drawing.Point(7, 134)
        Me.lblYourVersion.Name = "lblYourVersion"
        Me.lblYourVersion.Size = New System.Drawing.Size(70, 13)
        Me.lblYourVersion.TabIndex = 6
        Me.lblYourVersion.Text = "Your Version:"
        '
        'lblUpdateDone
        '
        Me.lblUpdateDone.AutoSize = True
        Me.lblUpdateDone.Location = New System.Drawing.Point(89, 19)
        Me.lblUpdateDone.Name = "lblUpdateDone"
        Me.lblUpdateDone.Size = New System.Drawing.Size(116, 13)
        Me.lblUpdateDone.TabIndex = 7
        Me.lblUpdateDone.Text = "Update accomplished.."
        Me.lblUpdateDone.Visible = False
        '
        'lblError
        '
        Me.lblError.AutoSize = True
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(127, 19)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(146, 13)
        Me.lblError.TabIndex = 8
        Me.lblError.Text = "Could not connect to Server.."
        Me.lblError.Visible = False
        '
        'btnworking
        '
        Me.btnworking.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnworking.ForeColor = System.Drawing.Color.Black
        Me.btnworking.Location = New System.Drawing.Point(70, 82)
        Me.btnworking.Name = "btnworking"
        Me.btnworking.Size = New System.Drawing.Size(142, 33)
        Me.btnworking.TabIndex = 9
        Me.btnworking.Text = "working..."
        Me.btnworking.UseVisualStyleBackColor = True
        Me.btnworking.Visible = False
        '
        'lblLink
        '
        Me.lblLink.AutoSize = True
        Me.lblLink.Location = New System.Drawing.Point(209, 19)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(69, 13)
        Me.lblLink.TabIndex = 10
        Me.lblLink.TabStop = True
        Me.lblLink.Text = "What's new?"
        Me.lblLink.Visible = False
        '
        'Updater
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 156)
        Me.Controls.Add(Me.lblLink)
        Me.Controls.Add(Me.btnworking)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.lblUpdateDone)
        Me.Controls.Add(Me.lblYourVersion)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnStartProgram)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnStartUpdate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(300, 194)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 194)
        Me.Name = "Updater"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "X-StreamLoader Updater"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStartUpdate As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Fortschritt As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnStartProgram As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblYourVersion As System.Windows.Forms.Label
    Friend WithEvents lblUpdateDone As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents btnworking As System.Windows.Forms.Button
    Friend WithEvents lblLink As System.Windows.Forms.LinkLabel

End Class
