<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.first_panel = New System.Windows.Forms.Panel()
        Me.cancel_top = New System.Windows.Forms.Button()
        Me.next_top = New System.Windows.Forms.Button()
        Me.icon_pic = New System.Windows.Forms.PictureBox()
        Me.main_info = New System.Windows.Forms.Label()
        Me.second_panel = New System.Windows.Forms.Panel()
        Me.second_browse = New System.Windows.Forms.Button()
        Me.msys_location = New System.Windows.Forms.TextBox()
        Me.second_info = New System.Windows.Forms.Label()
        Me.install_folder_info = New System.Windows.Forms.Label()
        Me.second_back = New System.Windows.Forms.Button()
        Me.second_next = New System.Windows.Forms.Button()
        Me.third_panel = New System.Windows.Forms.Panel()
        Me.individual_info = New System.Windows.Forms.Label()
        Me.overall = New System.Windows.Forms.ProgressBar()
        Me.individual = New System.Windows.Forms.ProgressBar()
        Me.third_back = New System.Windows.Forms.Button()
        Me.third_next = New System.Windows.Forms.Button()
        Me.folder_dia = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.first_panel.SuspendLayout()
        CType(Me.icon_pic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.second_panel.SuspendLayout()
        Me.third_panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'first_panel
        '
        Me.first_panel.Controls.Add(Me.cancel_top)
        Me.first_panel.Controls.Add(Me.next_top)
        Me.first_panel.Controls.Add(Me.icon_pic)
        Me.first_panel.Controls.Add(Me.main_info)
        Me.first_panel.Location = New System.Drawing.Point(12, 12)
        Me.first_panel.Name = "first_panel"
        Me.first_panel.Size = New System.Drawing.Size(555, 355)
        Me.first_panel.TabIndex = 0
        '
        'cancel_top
        '
        Me.cancel_top.Location = New System.Drawing.Point(395, 330)
        Me.cancel_top.Name = "cancel_top"
        Me.cancel_top.Size = New System.Drawing.Size(75, 23)
        Me.cancel_top.TabIndex = 3
        Me.cancel_top.Text = "Close"
        Me.cancel_top.UseVisualStyleBackColor = True
        '
        'next_top
        '
        Me.next_top.Location = New System.Drawing.Point(470, 330)
        Me.next_top.Name = "next_top"
        Me.next_top.Size = New System.Drawing.Size(75, 23)
        Me.next_top.TabIndex = 2
        Me.next_top.Text = "Next"
        Me.next_top.UseVisualStyleBackColor = True
        '
        'icon_pic
        '
        Me.icon_pic.Image = CType(resources.GetObject("icon_pic.Image"), System.Drawing.Image)
        Me.icon_pic.Location = New System.Drawing.Point(0, 0)
        Me.icon_pic.Name = "icon_pic"
        Me.icon_pic.Size = New System.Drawing.Size(150, 150)
        Me.icon_pic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.icon_pic.TabIndex = 1
        Me.icon_pic.TabStop = False
        '
        'main_info
        '
        Me.main_info.AutoSize = True
        Me.main_info.Location = New System.Drawing.Point(0, 0)
        Me.main_info.Name = "main_info"
        Me.main_info.Size = New System.Drawing.Size(506, 65)
        Me.main_info.TabIndex = 0
        Me.main_info.Text = resources.GetString("main_info.Text")
        '
        'second_panel
        '
        Me.second_panel.Controls.Add(Me.second_browse)
        Me.second_panel.Controls.Add(Me.msys_location)
        Me.second_panel.Controls.Add(Me.second_info)
        Me.second_panel.Controls.Add(Me.install_folder_info)
        Me.second_panel.Controls.Add(Me.second_back)
        Me.second_panel.Controls.Add(Me.second_next)
        Me.second_panel.Location = New System.Drawing.Point(12, 12)
        Me.second_panel.Name = "second_panel"
        Me.second_panel.Size = New System.Drawing.Size(555, 355)
        Me.second_panel.TabIndex = 1
        '
        'second_browse
        '
        Me.second_browse.Location = New System.Drawing.Point(0, 0)
        Me.second_browse.Margin = New System.Windows.Forms.Padding(0)
        Me.second_browse.Name = "second_browse"
        Me.second_browse.Size = New System.Drawing.Size(75, 23)
        Me.second_browse.TabIndex = 4
        Me.second_browse.Text = "Browse"
        Me.second_browse.UseVisualStyleBackColor = True
        '
        'msys_location
        '
        Me.msys_location.Location = New System.Drawing.Point(0, 0)
        Me.msys_location.Margin = New System.Windows.Forms.Padding(0)
        Me.msys_location.Name = "msys_location"
        Me.msys_location.Size = New System.Drawing.Size(300, 20)
        Me.msys_location.TabIndex = 3
        '
        'second_info
        '
        Me.second_info.AutoSize = True
        Me.second_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.second_info.Location = New System.Drawing.Point(0, 0)
        Me.second_info.Name = "second_info"
        Me.second_info.Size = New System.Drawing.Size(423, 20)
        Me.second_info.TabIndex = 2
        Me.second_info.Text = "Please specify the path where you would like to install msys"
        '
        'install_folder_info
        '
        Me.install_folder_info.AutoSize = True
        Me.install_folder_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.install_folder_info.Location = New System.Drawing.Point(0, 0)
        Me.install_folder_info.Margin = New System.Windows.Forms.Padding(0)
        Me.install_folder_info.Name = "install_folder_info"
        Me.install_folder_info.Size = New System.Drawing.Size(164, 25)
        Me.install_folder_info.TabIndex = 5
        Me.install_folder_info.Text = "Installation Folder"
        '
        'second_back
        '
        Me.second_back.Location = New System.Drawing.Point(395, 330)
        Me.second_back.Name = "second_back"
        Me.second_back.Size = New System.Drawing.Size(75, 23)
        Me.second_back.TabIndex = 1
        Me.second_back.Text = "Back"
        Me.second_back.UseVisualStyleBackColor = True
        '
        'second_next
        '
        Me.second_next.Enabled = False
        Me.second_next.Location = New System.Drawing.Point(470, 330)
        Me.second_next.Name = "second_next"
        Me.second_next.Size = New System.Drawing.Size(75, 23)
        Me.second_next.TabIndex = 0
        Me.second_next.Text = "Next"
        Me.second_next.UseVisualStyleBackColor = True
        '
        'third_panel
        '
        Me.third_panel.Controls.Add(Me.individual_info)
        Me.third_panel.Controls.Add(Me.overall)
        Me.third_panel.Controls.Add(Me.individual)
        Me.third_panel.Controls.Add(Me.third_back)
        Me.third_panel.Controls.Add(Me.third_next)
        Me.third_panel.Location = New System.Drawing.Point(12, 12)
        Me.third_panel.Name = "third_panel"
        Me.third_panel.Size = New System.Drawing.Size(555, 355)
        Me.third_panel.TabIndex = 6
        '
        'individual_info
        '
        Me.individual_info.AutoSize = True
        Me.individual_info.Location = New System.Drawing.Point(0, 0)
        Me.individual_info.Name = "individual_info"
        Me.individual_info.Size = New System.Drawing.Size(45, 13)
        Me.individual_info.TabIndex = 4
        Me.individual_info.Text = "<None>"
        '
        'overall
        '
        Me.overall.Location = New System.Drawing.Point(0, 0)
        Me.overall.Name = "overall"
        Me.overall.Size = New System.Drawing.Size(320, 23)
        Me.overall.TabIndex = 3
        '
        'individual
        '
        Me.individual.Location = New System.Drawing.Point(0, 0)
        Me.individual.Name = "individual"
        Me.individual.Size = New System.Drawing.Size(320, 23)
        Me.individual.TabIndex = 2
        '
        'third_back
        '
        Me.third_back.Location = New System.Drawing.Point(395, 330)
        Me.third_back.Name = "third_back"
        Me.third_back.Size = New System.Drawing.Size(75, 23)
        Me.third_back.TabIndex = 1
        Me.third_back.Text = "Cancel"
        Me.third_back.UseVisualStyleBackColor = True
        '
        'third_next
        '
        Me.third_next.Enabled = False
        Me.third_next.Location = New System.Drawing.Point(470, 330)
        Me.third_next.Name = "third_next"
        Me.third_next.Size = New System.Drawing.Size(75, 23)
        Me.third_next.TabIndex = 0
        Me.third_next.Text = "Finish"
        Me.third_next.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 381)
        Me.Controls.Add(Me.third_panel)
        Me.Controls.Add(Me.second_panel)
        Me.Controls.Add(Me.first_panel)
        Me.MaximumSize = New System.Drawing.Size(600, 420)
        Me.MinimumSize = New System.Drawing.Size(600, 420)
        Me.Name = "main"
        Me.Text = "HTML PARSER Installer"
        Me.first_panel.ResumeLayout(False)
        Me.first_panel.PerformLayout()
        CType(Me.icon_pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.second_panel.ResumeLayout(False)
        Me.second_panel.PerformLayout()
        Me.third_panel.ResumeLayout(False)
        Me.third_panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents first_panel As Panel
    Friend WithEvents main_info As Label
    Friend WithEvents icon_pic As PictureBox
    Friend WithEvents cancel_top As Button
    Friend WithEvents next_top As Button
    Friend WithEvents second_panel As Panel
    Friend WithEvents second_back As Button
    Friend WithEvents second_next As Button
    Friend WithEvents second_info As Label
    Friend WithEvents msys_location As TextBox
    Friend WithEvents second_browse As Button
    Friend WithEvents install_folder_info As Label
    Friend WithEvents third_panel As Panel
    Friend WithEvents third_back As Button
    Friend WithEvents third_next As Button
    Friend WithEvents individual As ProgressBar
    Friend WithEvents overall As ProgressBar
    Friend WithEvents individual_info As Label
    Friend WithEvents folder_dia As FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
End Class
