Partial Public Class DI5_NavigationBar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbGoto As System.Windows.Forms.ComboBox
    Friend WithEvents cmdFinish As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdPrevious As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panel_NavigationBar As RTLPanel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.panel_NavigationBar = New RTLPanel
        Me.cmbGoto = New System.Windows.Forms.ComboBox
        Me.cmdFinish = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdPrevious = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.panel_NavigationBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.panel_NavigationBar)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 45)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'panel_NavigationBar
        '
        Me.panel_NavigationBar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.panel_NavigationBar.BackColor = System.Drawing.Color.Transparent
        Me.panel_NavigationBar.Controls.Add(Me.cmbGoto)
        Me.panel_NavigationBar.Controls.Add(Me.cmdFinish)
        Me.panel_NavigationBar.Controls.Add(Me.cmdNext)
        Me.panel_NavigationBar.Controls.Add(Me.cmdPrevious)
        Me.panel_NavigationBar.Controls.Add(Me.cmdCancel)
        Me.panel_NavigationBar.Location = New System.Drawing.Point(12, 11)
        Me.panel_NavigationBar.Name = "panel_NavigationBar"
        Me.panel_NavigationBar.Size = New System.Drawing.Size(496, 31)
        Me.panel_NavigationBar.TabIndex = 0
        '
        'cmbGoto
        '
        Me.cmbGoto.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmbGoto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGoto.Location = New System.Drawing.Point(192, 5)
        Me.cmbGoto.Name = "cmbGoto"
        Me.cmbGoto.Size = New System.Drawing.Size(136, 21)
        Me.cmbGoto.TabIndex = 24
        '
        'cmdFinish
        '
        Me.cmdFinish.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFinish.Location = New System.Drawing.Point(418, 5)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(73, 21)
        Me.cmdFinish.TabIndex = 23
        Me.cmdFinish.Text = "Finish"
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNext.Location = New System.Drawing.Point(338, 5)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(73, 21)
        Me.cmdNext.TabIndex = 22
        Me.cmdNext.Text = "Next"
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdPrevious.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPrevious.Location = New System.Drawing.Point(113, 5)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(73, 21)
        Me.cmdPrevious.TabIndex = 21
        Me.cmdPrevious.Text = "Previous"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(34, 5)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 21)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "Cancel"
        '
        'DI5_NavigationBar
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DI5_NavigationBar"
        Me.Size = New System.Drawing.Size(512, 45)
        Me.GroupBox1.ResumeLayout(False)
        Me.panel_NavigationBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
