<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxVersion = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxOFVersion = New System.Windows.Forms.TextBox()
        Me.textBoxPfadOF = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.PES2012OFChanger10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonClose = New Button()
        Me.ButtonSave = New Button()
        Me.ButtonOpen = New Button()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 123)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(362, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(162, 17)
        Me.ToolStripStatusLabel1.Text = "Copyright © 2012 by LorroTo"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ComboBoxVersion)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(229, 92)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Firebrick
        Me.Label3.Location = New System.Drawing.Point(115, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "..."
        '
        'ComboBoxVersion
        '
        Me.ComboBoxVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxVersion.FormattingEnabled = True
        Me.ComboBoxVersion.Items.AddRange(New Object() {"Datapacket: 1.0.0", "Datapacket: 2.0.0"})
        Me.ComboBoxVersion.Location = New System.Drawing.Point(100, 55)
        Me.ComboBoxVersion.Name = "ComboBoxVersion"
        Me.ComboBoxVersion.Size = New System.Drawing.Size(119, 21)
        Me.ComboBoxVersion.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "change to ..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "your OF Version:"
        '
        'TextBoxOFVersion
        '
        Me.TextBoxOFVersion.Location = New System.Drawing.Point(440, 58)
        Me.TextBoxOFVersion.Name = "TextBoxOFVersion"
        Me.TextBoxOFVersion.Size = New System.Drawing.Size(40, 21)
        Me.TextBoxOFVersion.TabIndex = 10
        '
        'textBoxPfadOF
        '
        Me.textBoxPfadOF.Location = New System.Drawing.Point(438, 29)
        Me.textBoxPfadOF.Name = "textBoxPfadOF"
        Me.textBoxPfadOF.Size = New System.Drawing.Size(43, 21)
        Me.textBoxPfadOF.TabIndex = 9
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PES2012OFChanger10ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(362, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'PES2012OFChanger10ToolStripMenuItem
        '
        Me.PES2012OFChanger10ToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.PES2012OFChanger10ToolStripMenuItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PES2012OFChanger10ToolStripMenuItem.Enabled = False
        Me.PES2012OFChanger10ToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PES2012OFChanger10ToolStripMenuItem.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.PES2012OFChanger10ToolStripMenuItem.Name = "PES2012OFChanger10ToolStripMenuItem"
        Me.PES2012OFChanger10ToolStripMenuItem.Size = New System.Drawing.Size(151, 20)
        Me.PES2012OFChanger10ToolStripMenuItem.Text = "PES 2012 - OF Changer 1.0"
        '
        'ButtonClose
        '
        Me.ButtonClose.Image = Nothing
        Me.ButtonClose.Location = New System.Drawing.Point(260, 91)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.NoRounding = False
        Me.ButtonClose.Size = New System.Drawing.Size(90, 25)
        Me.ButtonClose.TabIndex = 2
        Me.ButtonClose.Text = "close ..."
        '
        'ButtonSave
        '
        Me.ButtonSave.Image = Nothing
        Me.ButtonSave.Location = New System.Drawing.Point(260, 60)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.NoRounding = False
        Me.ButtonSave.Size = New System.Drawing.Size(90, 25)
        Me.ButtonSave.TabIndex = 1
        Me.ButtonSave.Text = "save ..."
        '
        'ButtonOpen
        '
        Me.ButtonOpen.Image = Nothing
        Me.ButtonOpen.Location = New System.Drawing.Point(260, 29)
        Me.ButtonOpen.Name = "ButtonOpen"
        Me.ButtonOpen.NoRounding = False
        Me.ButtonOpen.Size = New System.Drawing.Size(90, 25)
        Me.ButtonOpen.TabIndex = 0
        Me.ButtonOpen.Text = "open ..."
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(362, 145)
        Me.Controls.Add(Me.TextBoxOFVersion)
        Me.Controls.Add(Me.textBoxPfadOF)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonOpen)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "PES 2012 OF Changer"
        Me.TransparencyKey = System.Drawing.Color.Fuchsia
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonOpen As Button
    Friend WithEvents ButtonSave As Button
    Friend WithEvents ButtonClose As Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxVersion As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxOFVersion As System.Windows.Forms.TextBox
    Friend WithEvents textBoxPfadOF As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents PES2012OFChanger10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
