Imports Ascend.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GradientNavigationButtonWrapper
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.GradientNavigationButtonControl = New Ascend.Windows.Forms.GradientNavigationButton()
        Me.SuspendLayout()
        '
        'GradientNavigationButtonControl
        '
        Me.GradientNavigationButtonControl.ActiveGradientHighColor = System.Drawing.Color.White
        Me.GradientNavigationButtonControl.ActiveGradientLowColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GradientNavigationButtonControl.ActiveOnClick = False
        Me.GradientNavigationButtonControl.AntiAlias = True
        Me.GradientNavigationButtonControl.BorderColor = New Ascend.BorderColor(Global.System.Drawing.SystemColors.ButtonShadow)
        Me.GradientNavigationButtonControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientNavigationButtonControl.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GradientNavigationButtonControl.GradientHighColor = System.Drawing.SystemColors.Control
        Me.GradientNavigationButtonControl.GradientLowColor = System.Drawing.Color.Silver
        Me.GradientNavigationButtonControl.HighlightGradientLowColor = System.Drawing.Color.PowderBlue
        Me.GradientNavigationButtonControl.Location = New System.Drawing.Point(0, 0)
        Me.GradientNavigationButtonControl.Margin = New System.Windows.Forms.Padding(0)
        Me.GradientNavigationButtonControl.Name = "GradientNavigationButtonControl"
        Me.GradientNavigationButtonControl.RenderMode = Ascend.Windows.Forms.RenderMode.Highlight
        Me.GradientNavigationButtonControl.Size = New System.Drawing.Size(115, 42)
        Me.GradientNavigationButtonControl.TabIndex = 0
        Me.GradientNavigationButtonControl.Text = "Button"
        Me.GradientNavigationButtonControl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GradientNavigationButtonWrapper
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GradientNavigationButtonControl)
        Me.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "GradientNavigationButtonWrapper"
        Me.Size = New System.Drawing.Size(115, 42)
        Me.ResumeLayout(False)

    End Sub
    Protected Friend WithEvents GradientNavigationButtonControl As Ascend.Windows.Forms.GradientNavigationButton

End Class
