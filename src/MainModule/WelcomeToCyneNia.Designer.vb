Namespace MainModule
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WelcomeToCyneNia
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WelcomeToCyneNia))
        Me.WelcomeTimer = New System.Windows.Forms.Timer(Me.components)
        Me.WelcomeImage = New System.Windows.Forms.PictureBox()
        CType(Me.WelcomeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WelcomeTimer
        '
        Me.WelcomeTimer.Enabled = True
        Me.WelcomeTimer.Interval = 3000
        '
        'WelcomeImage
        '
        Me.WelcomeImage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WelcomeImage.Image = CType(resources.GetObject("WelcomeImage.Image"), System.Drawing.Image)
        Me.WelcomeImage.Location = New System.Drawing.Point(0, 0)
        Me.WelcomeImage.Name = "WelcomeImage"
        Me.WelcomeImage.Size = New System.Drawing.Size(412, 246)
        Me.WelcomeImage.TabIndex = 0
        Me.WelcomeImage.TabStop = False
        '
        'WelcomeToCyneNia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 244)
        Me.Controls.Add(Me.WelcomeImage)
        Me.Name = "WelcomeToCyneNia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WelcomeToCyneNia"
        CType(Me.WelcomeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WelcomeTimer As System.Windows.Forms.Timer
    Friend WithEvents WelcomeImage As System.Windows.Forms.PictureBox
End Class
End Namespace
