<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSPLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSPLogin))
        Me.grpinput = New System.Windows.Forms.GroupBox()
        Me.b_sharepoint_login_2 = New System.Windows.Forms.PictureBox()
        Me.b_sharepoint_login = New System.Windows.Forms.Button()
        Me.i_sp_site_url = New System.Windows.Forms.ComboBox()
        Me.p_custom_credentials = New System.Windows.Forms.GroupBox()
        Me.b_delete_connection = New System.Windows.Forms.Button()
        Me.label8 = New System.Windows.Forms.Label()
        Me.i_sp_login = New System.Windows.Forms.TextBox()
        Me.label10 = New System.Windows.Forms.Label()
        Me.label9 = New System.Windows.Forms.Label()
        Me.i_sp_password = New System.Windows.Forms.TextBox()
        Me.i_sp_domain = New System.Windows.Forms.TextBox()
        Me.txtbGuidView = New System.Windows.Forms.TextBox()
        Me.txtbGuidList = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.o_custom_credentials = New System.Windows.Forms.RadioButton()
        Me.o_current_credentials = New System.Windows.Forms.RadioButton()
        Me.grpinput.SuspendLayout()
        CType(Me.b_sharepoint_login_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.p_custom_credentials.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpinput
        '
        Me.grpinput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpinput.Controls.Add(Me.b_sharepoint_login_2)
        Me.grpinput.Controls.Add(Me.b_sharepoint_login)
        Me.grpinput.Controls.Add(Me.i_sp_site_url)
        Me.grpinput.Controls.Add(Me.p_custom_credentials)
        Me.grpinput.Location = New System.Drawing.Point(12, 12)
        Me.grpinput.MaximumSize = New System.Drawing.Size(660, 159)
        Me.grpinput.MinimumSize = New System.Drawing.Size(660, 159)
        Me.grpinput.Name = "grpinput"
        Me.grpinput.Size = New System.Drawing.Size(660, 159)
        Me.grpinput.TabIndex = 2
        Me.grpinput.TabStop = False
        Me.grpinput.Text = "SharePoint Site Url"
        '
        'b_sharepoint_login_2
        '
        Me.b_sharepoint_login_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_sharepoint_login_2.Image = CType(resources.GetObject("b_sharepoint_login_2.Image"), System.Drawing.Image)
        Me.b_sharepoint_login_2.Location = New System.Drawing.Point(400, 76)
        Me.b_sharepoint_login_2.Name = "b_sharepoint_login_2"
        Me.b_sharepoint_login_2.Size = New System.Drawing.Size(145, 48)
        Me.b_sharepoint_login_2.TabIndex = 63
        Me.b_sharepoint_login_2.TabStop = False
        '
        'b_sharepoint_login
        '
        Me.b_sharepoint_login.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.b_sharepoint_login.Location = New System.Drawing.Point(395, 71)
        Me.b_sharepoint_login.Name = "b_sharepoint_login"
        Me.b_sharepoint_login.Size = New System.Drawing.Size(155, 58)
        Me.b_sharepoint_login.TabIndex = 95
        Me.b_sharepoint_login.Text = "SharePoint Login"
        '
        'i_sp_site_url
        '
        Me.i_sp_site_url.FormattingEnabled = True
        Me.i_sp_site_url.Location = New System.Drawing.Point(13, 16)
        Me.i_sp_site_url.Name = "i_sp_site_url"
        Me.i_sp_site_url.Size = New System.Drawing.Size(635, 21)
        Me.i_sp_site_url.TabIndex = 96
        '
        'p_custom_credentials
        '
        Me.p_custom_credentials.Controls.Add(Me.label8)
        Me.p_custom_credentials.Controls.Add(Me.i_sp_login)
        Me.p_custom_credentials.Controls.Add(Me.label10)
        Me.p_custom_credentials.Controls.Add(Me.label9)
        Me.p_custom_credentials.Controls.Add(Me.i_sp_password)
        Me.p_custom_credentials.Controls.Add(Me.i_sp_domain)
        Me.p_custom_credentials.Location = New System.Drawing.Point(190, 49)
        Me.p_custom_credentials.Name = "p_custom_credentials"
        Me.p_custom_credentials.Size = New System.Drawing.Size(184, 96)
        Me.p_custom_credentials.TabIndex = 6
        Me.p_custom_credentials.TabStop = False
        Me.p_custom_credentials.Text = "Custom Credentials"
        '
        'b_delete_connection
        '
        Me.b_delete_connection.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.b_delete_connection.Location = New System.Drawing.Point(1118, 258)
        Me.b_delete_connection.Name = "b_delete_connection"
        Me.b_delete_connection.Size = New System.Drawing.Size(100, 70)
        Me.b_delete_connection.TabIndex = 95
        Me.b_delete_connection.Text = "Delete This Connection"
        Me.b_delete_connection.UseVisualStyleBackColor = False
        Me.b_delete_connection.Visible = False
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(25, 48)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(33, 17)
        Me.label8.TabIndex = 32
        Me.label8.Text = "Login"
        '
        'i_sp_login
        '
        Me.i_sp_login.Location = New System.Drawing.Point(60, 45)
        Me.i_sp_login.Name = "i_sp_login"
        Me.i_sp_login.Size = New System.Drawing.Size(110, 20)
        Me.i_sp_login.TabIndex = 93
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(3, 72)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(54, 17)
        Me.label10.TabIndex = 31
        Me.label10.Text = "Password"
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(17, 23)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(43, 13)
        Me.label9.TabIndex = 30
        Me.label9.Text = "Domain"
        '
        'i_sp_password
        '
        Me.i_sp_password.Location = New System.Drawing.Point(60, 69)
        Me.i_sp_password.Name = "i_sp_password"
        Me.i_sp_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.i_sp_password.Size = New System.Drawing.Size(110, 20)
        Me.i_sp_password.TabIndex = 94
        '
        'i_sp_domain
        '
        Me.i_sp_domain.Location = New System.Drawing.Point(60, 19)
        Me.i_sp_domain.Name = "i_sp_domain"
        Me.i_sp_domain.Size = New System.Drawing.Size(110, 20)
        Me.i_sp_domain.TabIndex = 92
        '
        'txtbGuidView
        '
        Me.txtbGuidView.Location = New System.Drawing.Point(1328, 255)
        Me.txtbGuidView.Name = "txtbGuidView"
        Me.txtbGuidView.ReadOnly = True
        Me.txtbGuidView.Size = New System.Drawing.Size(41, 20)
        Me.txtbGuidView.TabIndex = 16
        Me.txtbGuidView.Text = "---"
        Me.txtbGuidView.Visible = False
        '
        'txtbGuidList
        '
        Me.txtbGuidList.Location = New System.Drawing.Point(1328, 231)
        Me.txtbGuidList.Name = "txtbGuidList"
        Me.txtbGuidList.ReadOnly = True
        Me.txtbGuidList.Size = New System.Drawing.Size(41, 20)
        Me.txtbGuidList.TabIndex = 15
        Me.txtbGuidList.Text = "---"
        Me.txtbGuidList.Visible = False
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(1269, 237)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(53, 13)
        Me.label3.TabIndex = 13
        Me.label3.Text = "GUID List"
        Me.label3.Visible = False
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(1269, 255)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(60, 13)
        Me.label4.TabIndex = 14
        Me.label4.Text = "GUID View"
        Me.label4.Visible = False
        '
        'o_custom_credentials
        '
        Me.o_custom_credentials.AutoSize = True
        Me.o_custom_credentials.Checked = True
        Me.o_custom_credentials.Location = New System.Drawing.Point(924, 251)
        Me.o_custom_credentials.Name = "o_custom_credentials"
        Me.o_custom_credentials.Size = New System.Drawing.Size(115, 17)
        Me.o_custom_credentials.TabIndex = 8
        Me.o_custom_credentials.TabStop = True
        Me.o_custom_credentials.Text = "Custom Credentials"
        Me.o_custom_credentials.UseVisualStyleBackColor = True
        Me.o_custom_credentials.Visible = False
        '
        'o_current_credentials
        '
        Me.o_current_credentials.AutoSize = True
        Me.o_current_credentials.Location = New System.Drawing.Point(924, 274)
        Me.o_current_credentials.Name = "o_current_credentials"
        Me.o_current_credentials.Size = New System.Drawing.Size(151, 17)
        Me.o_current_credentials.TabIndex = 7
        Me.o_current_credentials.Text = "Current logged on account"
        Me.o_current_credentials.UseVisualStyleBackColor = True
        Me.o_current_credentials.Visible = False
        '
        'frmSPLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 184)
        Me.Controls.Add(Me.b_delete_connection)
        Me.Controls.Add(Me.grpinput)
        Me.Controls.Add(Me.o_current_credentials)
        Me.Controls.Add(Me.o_custom_credentials)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.txtbGuidView)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtbGuidList)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(703, 222)
        Me.MinimumSize = New System.Drawing.Size(703, 222)
        Me.Name = "frmSPLogin"
        Me.Text = "SharePoint System Login"
        Me.grpinput.ResumeLayout(False)
        CType(Me.b_sharepoint_login_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.p_custom_credentials.ResumeLayout(False)
        Me.p_custom_credentials.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents grpinput As System.Windows.Forms.GroupBox
    Friend WithEvents i_sp_site_url As System.Windows.Forms.ComboBox
    Private WithEvents o_custom_credentials As System.Windows.Forms.RadioButton
    Private WithEvents o_current_credentials As System.Windows.Forms.RadioButton
    Private WithEvents p_custom_credentials As System.Windows.Forms.GroupBox
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents i_sp_login As System.Windows.Forms.TextBox
    Private WithEvents label10 As System.Windows.Forms.Label
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents i_sp_password As System.Windows.Forms.TextBox
    Private WithEvents i_sp_domain As System.Windows.Forms.TextBox
    Private WithEvents txtbGuidView As System.Windows.Forms.TextBox
    Private WithEvents txtbGuidList As System.Windows.Forms.TextBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents b_sharepoint_login_2 As System.Windows.Forms.PictureBox
    Private WithEvents b_sharepoint_login As System.Windows.Forms.Button
    Friend WithEvents b_delete_connection As System.Windows.Forms.Button
End Class
