<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Launch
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
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Go As System.Windows.Forms.Button
    Friend WithEvents MenuBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ViewIntruct As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BoardBox As System.Windows.Forms.ComboBox
    Friend WithEvents Disclaimer As System.Windows.Forms.RichTextBox
    Friend WithEvents BoardPic As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Launch))
        Me.Go = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.MenuBox = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Disclaimer = New System.Windows.Forms.RichTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ViewIntruct = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.BoardBox = New System.Windows.Forms.ComboBox
        Me.BoardPic = New System.Windows.Forms.PictureBox
        Me.lblVersion = New System.Windows.Forms.Label
        CType(Me.BoardPic, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Go
        '
        Me.Go.Location = New System.Drawing.Point(28, 244)
        Me.Go.Name = "Go"
        Me.Go.Size = New System.Drawing.Size(68, 40)
        Me.Go.TabIndex = 0
        Me.Go.Text = "Accept"
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(172, 244)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(68, 40)
        Me.Cancel.TabIndex = 1
        Me.Cancel.Text = "Quit"
        '
        'MenuBox
        '
        Me.MenuBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MenuBox.Location = New System.Drawing.Point(32, 88)
        Me.MenuBox.Name = "MenuBox"
        Me.MenuBox.Size = New System.Drawing.Size(212, 21)
        Me.MenuBox.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(32, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Select a product and accept agreement."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Disclaimer
        '
        Me.Disclaimer.Location = New System.Drawing.Point(4, 156)
        Me.Disclaimer.Name = "Disclaimer"
        Me.Disclaimer.ReadOnly = true
        Me.Disclaimer.Size = New System.Drawing.Size(264, 72)
        Me.Disclaimer.TabIndex = 7
        Me.Disclaimer.Text = resources.GetString("Disclaimer.Text")
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(260, 28)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Terms and Condition of acceptance of programming: "
        '
        'ViewIntruct
        '
        Me.ViewIntruct.Location = New System.Drawing.Point(96, 244)
        Me.ViewIntruct.Name = "ViewIntruct"
        Me.ViewIntruct.Size = New System.Drawing.Size(76, 40)
        Me.ViewIntruct.TabIndex = 9
        Me.ViewIntruct.Text = "View Instructions"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 44)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Please select a programming board platform."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BoardBox
        '
        Me.BoardBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BoardBox.Items.AddRange(New Object() {"925", "926"})
        Me.BoardBox.Location = New System.Drawing.Point(172, 20)
        Me.BoardBox.Name = "BoardBox"
        Me.BoardBox.Size = New System.Drawing.Size(72, 21)
        Me.BoardBox.TabIndex = 10
        '
        'BoardPic
        '
        Me.BoardPic.Location = New System.Drawing.Point(276, 8)
        Me.BoardPic.Name = "BoardPic"
        Me.BoardPic.Size = New System.Drawing.Size(340, 271)
        Me.BoardPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.BoardPic.TabIndex = 12
        Me.BoardPic.TabStop = false
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(32, 48)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(228, 24)
        Me.lblVersion.TabIndex = 13
        Me.lblVersion.Text = "REV 001 / REL 009"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Launch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(630, 295)
        Me.ControlBox = false
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.BoardPic)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BoardBox)
        Me.Controls.Add(Me.ViewIntruct)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Disclaimer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuBox)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Go)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "Launch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.BoardPic, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

End Class
