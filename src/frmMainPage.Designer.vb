Partial Class frmMainPage
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainPage))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grpinput = New System.Windows.Forms.GroupBox()
        Me.o_sp_login_sw = New System.Windows.Forms.CheckBox()
        Me.o_custom_credentials = New System.Windows.Forms.RadioButton()
        Me.o_current_credentials = New System.Windows.Forms.RadioButton()
        Me.p_custom_credentials = New System.Windows.Forms.GroupBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.i_sp_login = New System.Windows.Forms.TextBox()
        Me.label10 = New System.Windows.Forms.Label()
        Me.label9 = New System.Windows.Forms.Label()
        Me.i_sp_password = New System.Windows.Forms.TextBox()
        Me.i_sp_domain = New System.Windows.Forms.TextBox()
        Me.b_sp_login = New System.Windows.Forms.Button()
        Me.txtbGuidView = New System.Windows.Forms.TextBox()
        Me.txtbGuidList = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.i_view_name = New System.Windows.Forms.ComboBox()
        Me.b_delete_profile = New System.Windows.Forms.Button()
        Me.b_save_profile = New System.Windows.Forms.Button()
        Me.o_profile_changed = New System.Windows.Forms.CheckBox()
        Me.i_document_category = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.o_all_columns = New System.Windows.Forms.TextBox()
        Me.grpList = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.i_list_type = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.i_sp_list = New System.Windows.Forms.ListBox()
        Me.i_view_guid = New System.Windows.Forms.ListBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.o_list_content = New System.Windows.Forms.DataGridView()
        Me.b_download_file = New System.Windows.Forms.Button()
        Me.i_column_names = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.g_column_display = New System.Windows.Forms.GroupBox()
        Me.p_filter = New System.Windows.Forms.GroupBox()
        Me.o_filter_delete = New System.Windows.Forms.RadioButton()
        Me.o_filter_select = New System.Windows.Forms.RadioButton()
        Me.b_clear_filters = New System.Windows.Forms.Button()
        Me.p_filter_delete = New System.Windows.Forms.Panel()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.i_delete_on_removal = New System.Windows.Forms.CheckBox()
        Me.i_column_filter_value_2_delete = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.i_column_filter_operator_2_delete = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.i_column_filter_name_2_delete = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.i_column_filter_value_1_delete = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.i_column_filter_operator_1_delete = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.i_column_filter_name_1_delete = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.p_filter_select = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.i_column_filter_reset_2_select = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.i_column_filter_reset_1_select = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.i_column_filter_value_2_select = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.i_column_filter_operator_2_select = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.i_column_filter_name_2_select = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.i_column_filter_value_1_select = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.i_column_filter_operator_1_select = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.i_column_filter_name_1_select = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.i_profile_folder = New System.Windows.Forms.TextBox()
        Me.b_profile_folder = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.b_login = New System.Windows.Forms.Button()
        Me.i_site_id = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.i_name = New System.Windows.Forms.TextBox()
        Me.l_name = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.i_account_password = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.o_previous_profile_folder = New System.Windows.Forms.TextBox()
        Me.o_tabs = New System.Windows.Forms.TabControl()
        Me.o_tabs_profiles = New System.Windows.Forms.TabPage()
        Me.p_profile = New System.Windows.Forms.Panel()
        Me.i_sp_site_url = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.p_buttons = New System.Windows.Forms.Panel()
        Me.b_save_profile_2 = New System.Windows.Forms.PictureBox()
        Me.b_delete_profile_2 = New System.Windows.Forms.PictureBox()
        Me.p_main = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.o_column_filter_view = New System.Windows.Forms.RadioButton()
        Me.i_approval_email_address = New System.Windows.Forms.TextBox()
        Me.o_column_filter_all = New System.Windows.Forms.RadioButton()
        Me.b_sharepoint_login_2 = New System.Windows.Forms.PictureBox()
        Me.b_sharepoint_login = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.o_tabs_delete = New System.Windows.Forms.TabPage()
        Me.p_delete = New System.Windows.Forms.Panel()
        Me.l_list_actual_name = New System.Windows.Forms.Label()
        Me.b_reload = New System.Windows.Forms.Button()
        Me.b_delete_document_2 = New System.Windows.Forms.PictureBox()
        Me.l_history_file = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.l_list_name = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.l_original_source = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.l_owner = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.l_date_time_stamp = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.l_file_size = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.l_original_file_name = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.i_uploaded_category = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.b_delete_document = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.i_uploaded_file_list = New System.Windows.Forms.ComboBox()
        Me.o_tabs_setup = New System.Windows.Forms.TabPage()
        Me.p_setup = New System.Windows.Forms.Panel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.l_box_validation_status = New System.Windows.Forms.Label()
        Me.b_box_account_validation = New System.Windows.Forms.Button()
        Me.l_box_validation = New System.Windows.Forms.Label()
        Me.l_box_api_key = New System.Windows.Forms.Label()
        Me.o_box_api_key = New System.Windows.Forms.TextBox()
        Me.l_box_login = New System.Windows.Forms.Label()
        Me.o_box_login = New System.Windows.Forms.TextBox()
        Me.l_box_password = New System.Windows.Forms.Label()
        Me.o_box_password = New System.Windows.Forms.TextBox()
        Me.i_use_my_box_account = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.b_setup_update_normal = New System.Windows.Forms.PictureBox()
        Me.b_setup_update_changed = New System.Windows.Forms.PictureBox()
        Me.o_setup_help = New System.Windows.Forms.TextBox()
        Me.b_save_setup = New System.Windows.Forms.Button()
        Me.o_tabs_web_site = New System.Windows.Forms.TabPage()
        Me.p_web_site_contributor = New System.Windows.Forms.Panel()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.b_web_site_view_list_contributor = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.b_web_site_account_status_contributor = New System.Windows.Forms.Button()
        Me.b_web_site_myaccount_contributor = New System.Windows.Forms.Button()
        Me.p_web_site_administrator = New System.Windows.Forms.Panel()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.o_web_site_site_management = New System.Windows.Forms.GroupBox()
        Me.b_web_site_document_list = New System.Windows.Forms.Button()
        Me.b_web_site_view_list = New System.Windows.Forms.Button()
        Me.o_web_site_account_web_pages = New System.Windows.Forms.GroupBox()
        Me.b_web_site_account_status = New System.Windows.Forms.Button()
        Me.b_web_site_billing = New System.Windows.Forms.Button()
        Me.b_web_site_my_account = New System.Windows.Forms.Button()
        Me.o_tabs_login = New System.Windows.Forms.TabPage()
        Me.p_login = New System.Windows.Forms.Panel()
        Me.bb_request_my_account = New System.Windows.Forms.Button()
        Me.bb_request_demo_account = New System.Windows.Forms.Button()
        Me.l_site_name = New System.Windows.Forms.Label()
        Me.b_deactivate_2_disabled = New System.Windows.Forms.PictureBox()
        Me.b_send_password_2 = New System.Windows.Forms.PictureBox()
        Me.b_send_password = New System.Windows.Forms.Button()
        Me.b_deactivate_2 = New System.Windows.Forms.PictureBox()
        Me.i_account_id = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.l_license_error = New System.Windows.Forms.Label()
        Me.b_deactivate = New System.Windows.Forms.Button()
        Me.b_login_2 = New System.Windows.Forms.PictureBox()
        Me.l_account_info = New System.Windows.Forms.Label()
        Me.o_login_help = New System.Windows.Forms.TextBox()
        Me.o_box_authorization_ticket = New System.Windows.Forms.TextBox()
        Me.o_setup_has_changed = New System.Windows.Forms.CheckBox()
        Me.o_statusbar = New System.Windows.Forms.StatusStrip()
        Me.o_view_column_names = New System.Windows.Forms.ListBox()
        Me.i_column_names_2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.i_category_approval_list = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.o_login_credentials_changed = New System.Windows.Forms.CheckBox()
        Me.o_login_sw = New System.Windows.Forms.CheckBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.o_box_mydocpublisher_folder_id = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.o_box_account_disk_used = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.o_box_account_disk_available = New System.Windows.Forms.TextBox()
        Me.o_box_account_files = New System.Windows.Forms.ComboBox()
        Me.o_remove_non_library_sw = New System.Windows.Forms.CheckBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.grpinput.SuspendLayout
        Me.p_custom_credentials.SuspendLayout
        Me.grpList.SuspendLayout
        CType(Me.o_list_content,System.ComponentModel.ISupportInitialize).BeginInit
        Me.g_column_display.SuspendLayout
        Me.p_filter.SuspendLayout
        Me.p_filter_delete.SuspendLayout
        Me.p_filter_select.SuspendLayout
        Me.o_tabs.SuspendLayout
        Me.o_tabs_profiles.SuspendLayout
        Me.p_profile.SuspendLayout
        Me.p_buttons.SuspendLayout
        CType(Me.b_save_profile_2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.b_delete_profile_2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.p_main.SuspendLayout
        CType(Me.b_sharepoint_login_2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.o_tabs_delete.SuspendLayout
        Me.p_delete.SuspendLayout
        CType(Me.b_delete_document_2,System.ComponentModel.ISupportInitialize).BeginInit
        Me.o_tabs_setup.SuspendLayout
        Me.p_setup.SuspendLayout
        CType(Me.b_setup_update_normal,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.b_setup_update_changed,System.ComponentModel.ISupportInitialize).BeginInit
        Me.o_tabs_web_site.SuspendLayout
        Me.p_web_site_contributor.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.p_web_site_administrator.SuspendLayout
        Me.o_web_site_site_management.SuspendLayout
        Me.o_web_site_account_web_pages.SuspendLayout
        Me.o_tabs_login.SuspendLayout
        Me.p_login.SuspendLayout
        CType(Me.b_deactivate_2_disabled,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.b_send_password_2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.b_deactivate_2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.b_login_2,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.i_category_approval_list,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'grpinput
        '
        Me.grpinput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grpinput.Controls.Add(Me.o_sp_login_sw)
        Me.grpinput.Controls.Add(Me.o_custom_credentials)
        Me.grpinput.Controls.Add(Me.o_current_credentials)
        Me.grpinput.Controls.Add(Me.p_custom_credentials)
        Me.grpinput.Controls.Add(Me.b_sp_login)
        Me.grpinput.Controls.Add(Me.txtbGuidView)
        Me.grpinput.Controls.Add(Me.txtbGuidList)
        Me.grpinput.Controls.Add(Me.label3)
        Me.grpinput.Controls.Add(Me.label4)
        Me.grpinput.Location = New System.Drawing.Point(953, 10)
        Me.grpinput.Name = "grpinput"
        Me.grpinput.Size = New System.Drawing.Size(0, 145)
        Me.grpinput.TabIndex = 1
        Me.grpinput.TabStop = false
        Me.grpinput.Text = "SharePoint Site Url"
        Me.grpinput.Visible = false
        '
        'o_sp_login_sw
        '
        Me.o_sp_login_sw.AutoSize = true
        Me.o_sp_login_sw.Location = New System.Drawing.Point(405, 66)
        Me.o_sp_login_sw.Name = "o_sp_login_sw"
        Me.o_sp_login_sw.Size = New System.Drawing.Size(128, 17)
        Me.o_sp_login_sw.TabIndex = 58
        Me.o_sp_login_sw.Text = "SharePoint Login SW"
        Me.o_sp_login_sw.UseVisualStyleBackColor = true
        '
        'o_custom_credentials
        '
        Me.o_custom_credentials.AutoSize = true
        Me.o_custom_credentials.Location = New System.Drawing.Point(52, 18)
        Me.o_custom_credentials.Name = "o_custom_credentials"
        Me.o_custom_credentials.Size = New System.Drawing.Size(115, 17)
        Me.o_custom_credentials.TabIndex = 8
        Me.o_custom_credentials.Text = "Custom Credentials"
        Me.o_custom_credentials.UseVisualStyleBackColor = true
        '
        'o_current_credentials
        '
        Me.o_current_credentials.AutoSize = true
        Me.o_current_credentials.Checked = true
        Me.o_current_credentials.Location = New System.Drawing.Point(239, 18)
        Me.o_current_credentials.Name = "o_current_credentials"
        Me.o_current_credentials.Size = New System.Drawing.Size(151, 17)
        Me.o_current_credentials.TabIndex = 7
        Me.o_current_credentials.TabStop = true
        Me.o_current_credentials.Text = "Current logged on account"
        Me.o_current_credentials.UseVisualStyleBackColor = true
        '
        'p_custom_credentials
        '
        Me.p_custom_credentials.Controls.Add(Me.label8)
        Me.p_custom_credentials.Controls.Add(Me.i_sp_login)
        Me.p_custom_credentials.Controls.Add(Me.label10)
        Me.p_custom_credentials.Controls.Add(Me.label9)
        Me.p_custom_credentials.Controls.Add(Me.i_sp_password)
        Me.p_custom_credentials.Controls.Add(Me.i_sp_domain)
        Me.p_custom_credentials.Enabled = false
        Me.p_custom_credentials.Location = New System.Drawing.Point(16, 35)
        Me.p_custom_credentials.Name = "p_custom_credentials"
        Me.p_custom_credentials.Size = New System.Drawing.Size(181, 91)
        Me.p_custom_credentials.TabIndex = 6
        Me.p_custom_credentials.TabStop = false
        Me.p_custom_credentials.Text = "Custom Credentials"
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
        Me.i_sp_login.TabIndex = 28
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
        Me.label9.AutoSize = true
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
        Me.i_sp_password.TabIndex = 29
        '
        'i_sp_domain
        '
        Me.i_sp_domain.Location = New System.Drawing.Point(60, 19)
        Me.i_sp_domain.Name = "i_sp_domain"
        Me.i_sp_domain.Size = New System.Drawing.Size(110, 20)
        Me.i_sp_domain.TabIndex = 27
        '
        'b_sp_login
        '
        Me.b_sp_login.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.b_sp_login.Location = New System.Drawing.Point(275, 51)
        Me.b_sp_login.Name = "b_sp_login"
        Me.b_sp_login.Size = New System.Drawing.Size(87, 26)
        Me.b_sp_login.TabIndex = 5
        Me.b_sp_login.Text = "Login"
        '
        'txtbGuidView
        '
        Me.txtbGuidView.Location = New System.Drawing.Point(1184, 43)
        Me.txtbGuidView.Name = "txtbGuidView"
        Me.txtbGuidView.ReadOnly = true
        Me.txtbGuidView.Size = New System.Drawing.Size(41, 20)
        Me.txtbGuidView.TabIndex = 16
        Me.txtbGuidView.Text = "---"
        '
        'txtbGuidList
        '
        Me.txtbGuidList.Location = New System.Drawing.Point(1184, 19)
        Me.txtbGuidList.Name = "txtbGuidList"
        Me.txtbGuidList.ReadOnly = true
        Me.txtbGuidList.Size = New System.Drawing.Size(41, 20)
        Me.txtbGuidList.TabIndex = 15
        Me.txtbGuidList.Text = "---"
        '
        'label3
        '
        Me.label3.AutoSize = true
        Me.label3.Location = New System.Drawing.Point(1125, 25)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(53, 13)
        Me.label3.TabIndex = 13
        Me.label3.Text = "GUID List"
        '
        'label4
        '
        Me.label4.AutoSize = true
        Me.label4.Location = New System.Drawing.Point(1125, 43)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(60, 13)
        Me.label4.TabIndex = 14
        Me.label4.Text = "GUID View"
        '
        'i_view_name
        '
        Me.i_view_name.FormattingEnabled = true
        Me.i_view_name.Location = New System.Drawing.Point(13, 69)
        Me.i_view_name.Name = "i_view_name"
        Me.i_view_name.Size = New System.Drawing.Size(223, 21)
        Me.i_view_name.TabIndex = 17
        '
        'b_delete_profile
        '
        Me.b_delete_profile.Location = New System.Drawing.Point(73, 4)
        Me.b_delete_profile.Name = "b_delete_profile"
        Me.b_delete_profile.Size = New System.Drawing.Size(58, 58)
        Me.b_delete_profile.TabIndex = 20
        Me.b_delete_profile.Text = "Delete This Profile"
        Me.b_delete_profile.UseVisualStyleBackColor = true
        '
        'b_save_profile
        '
        Me.b_save_profile.Location = New System.Drawing.Point(4, 4)
        Me.b_save_profile.Name = "b_save_profile"
        Me.b_save_profile.Size = New System.Drawing.Size(58, 58)
        Me.b_save_profile.TabIndex = 19
        Me.b_save_profile.Text = "Save This Profile"
        Me.b_save_profile.UseVisualStyleBackColor = true
        '
        'o_profile_changed
        '
        Me.o_profile_changed.AutoSize = true
        Me.o_profile_changed.Location = New System.Drawing.Point(1317, 566)
        Me.o_profile_changed.Name = "o_profile_changed"
        Me.o_profile_changed.Size = New System.Drawing.Size(123, 17)
        Me.o_profile_changed.TabIndex = 37
        Me.o_profile_changed.Text = "Profile Has Changed"
        Me.o_profile_changed.UseVisualStyleBackColor = true
        Me.o_profile_changed.Visible = false
        '
        'i_document_category
        '
        Me.i_document_category.FormattingEnabled = true
        Me.i_document_category.Location = New System.Drawing.Point(268, 30)
        Me.i_document_category.Name = "i_document_category"
        Me.i_document_category.Size = New System.Drawing.Size(372, 21)
        Me.i_document_category.TabIndex = 20
        '
        'Label14
        '
        Me.Label14.AutoSize = true
        Me.Label14.Location = New System.Drawing.Point(259, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Category"
        '
        'o_all_columns
        '
        Me.o_all_columns.Location = New System.Drawing.Point(1474, 283)
        Me.o_all_columns.Multiline = true
        Me.o_all_columns.Name = "o_all_columns"
        Me.o_all_columns.Size = New System.Drawing.Size(124, 64)
        Me.o_all_columns.TabIndex = 12
        Me.o_all_columns.Visible = false
        '
        'grpList
        '
        Me.grpList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.grpList.Controls.Add(Me.i_view_name)
        Me.grpList.Controls.Add(Me.Label17)
        Me.grpList.Controls.Add(Me.i_list_type)
        Me.grpList.Controls.Add(Me.Label19)
        Me.grpList.Controls.Add(Me.label1)
        Me.grpList.Controls.Add(Me.i_sp_list)
        Me.grpList.Location = New System.Drawing.Point(10, 10)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(243, 424)
        Me.grpList.TabIndex = 2
        Me.grpList.TabStop = false
        Me.grpList.Text = "List selection"
        '
        'Label17
        '
        Me.Label17.AutoSize = true
        Me.Label17.Location = New System.Drawing.Point(13, 53)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 13)
        Me.Label17.TabIndex = 30
        Me.Label17.Text = "View Name"
        '
        'i_list_type
        '
        Me.i_list_type.Location = New System.Drawing.Point(42, 19)
        Me.i_list_type.Name = "i_list_type"
        Me.i_list_type.ReadOnly = true
        Me.i_list_type.Size = New System.Drawing.Size(194, 20)
        Me.i_list_type.TabIndex = 29
        '
        'Label19
        '
        Me.Label19.AutoSize = true
        Me.Label19.Location = New System.Drawing.Point(5, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Type"
        '
        'label1
        '
        Me.label1.AutoSize = true
        Me.label1.Location = New System.Drawing.Point(13, 95)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(52, 13)
        Me.label1.TabIndex = 1
        Me.label1.Text = "List name"
        '
        'i_sp_list
        '
        Me.i_sp_list.HorizontalScrollbar = true
        Me.i_sp_list.Location = New System.Drawing.Point(13, 111)
        Me.i_sp_list.MinimumSize = New System.Drawing.Size(223, 303)
        Me.i_sp_list.Name = "i_sp_list"
        Me.i_sp_list.Size = New System.Drawing.Size(223, 303)
        Me.i_sp_list.TabIndex = 0
        '
        'i_view_guid
        '
        Me.i_view_guid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.i_view_guid.HorizontalScrollbar = true
        Me.i_view_guid.Location = New System.Drawing.Point(1246, 158)
        Me.i_view_guid.Name = "i_view_guid"
        Me.i_view_guid.Size = New System.Drawing.Size(155, 4)
        Me.i_view_guid.TabIndex = 31
        Me.i_view_guid.Visible = false
        '
        'label2
        '
        Me.label2.AutoSize = true
        Me.label2.Location = New System.Drawing.Point(1243, 204)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(59, 13)
        Me.label2.TabIndex = 3
        Me.label2.Text = "View name"
        Me.label2.Visible = false
        '
        'o_list_content
        '
        Me.o_list_content.AllowUserToOrderColumns = true
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.o_list_content.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.o_list_content.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.o_list_content.DefaultCellStyle = DataGridViewCellStyle2
        Me.o_list_content.Location = New System.Drawing.Point(1407, 184)
        Me.o_list_content.Name = "o_list_content"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.o_list_content.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.o_list_content.Size = New System.Drawing.Size(191, 59)
        Me.o_list_content.TabIndex = 17
        Me.o_list_content.Visible = false
        '
        'b_download_file
        '
        Me.b_download_file.Location = New System.Drawing.Point(1513, 254)
        Me.b_download_file.Name = "b_download_file"
        Me.b_download_file.Size = New System.Drawing.Size(85, 23)
        Me.b_download_file.TabIndex = 18
        Me.b_download_file.Text = "Download File"
        Me.b_download_file.UseVisualStyleBackColor = true
        Me.b_download_file.Visible = false
        '
        'i_column_names
        '
        Me.i_column_names.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.i_column_names.FullRowSelect = true
        Me.i_column_names.GridLines = true
        Me.i_column_names.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2})
        Me.i_column_names.LabelWrap = false
        Me.i_column_names.Location = New System.Drawing.Point(6, 19)
        Me.i_column_names.Name = "i_column_names"
        Me.i_column_names.Size = New System.Drawing.Size(366, 282)
        Me.i_column_names.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.i_column_names.TabIndex = 20
        Me.i_column_names.UseCompatibleStateImageBehavior = false
        Me.i_column_names.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Column Name"
        Me.ColumnHeader1.Width = 165
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Static Name"
        Me.ColumnHeader2.Width = 115
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Type"
        Me.ColumnHeader3.Width = 82
        '
        'g_column_display
        '
        Me.g_column_display.Controls.Add(Me.i_column_names)
        Me.g_column_display.Location = New System.Drawing.Point(262, 123)
        Me.g_column_display.Name = "g_column_display"
        Me.g_column_display.Size = New System.Drawing.Size(378, 311)
        Me.g_column_display.TabIndex = 21
        Me.g_column_display.TabStop = false
        Me.g_column_display.Text = "Columns To Display"
        '
        'p_filter
        '
        Me.p_filter.Controls.Add(Me.o_filter_delete)
        Me.p_filter.Controls.Add(Me.o_filter_select)
        Me.p_filter.Controls.Add(Me.b_clear_filters)
        Me.p_filter.Controls.Add(Me.p_filter_delete)
        Me.p_filter.Controls.Add(Me.p_filter_select)
        Me.p_filter.Location = New System.Drawing.Point(646, 10)
        Me.p_filter.Name = "p_filter"
        Me.p_filter.Size = New System.Drawing.Size(228, 414)
        Me.p_filter.TabIndex = 22
        Me.p_filter.TabStop = false
        Me.p_filter.Text = "List Filter"
        '
        'o_filter_delete
        '
        Me.o_filter_delete.AutoSize = true
        Me.o_filter_delete.Location = New System.Drawing.Point(121, 19)
        Me.o_filter_delete.Name = "o_filter_delete"
        Me.o_filter_delete.Size = New System.Drawing.Size(56, 17)
        Me.o_filter_delete.TabIndex = 30
        Me.o_filter_delete.Text = "Delete"
        Me.o_filter_delete.UseVisualStyleBackColor = true
        '
        'o_filter_select
        '
        Me.o_filter_select.AutoSize = true
        Me.o_filter_select.Checked = true
        Me.o_filter_select.Location = New System.Drawing.Point(29, 19)
        Me.o_filter_select.Name = "o_filter_select"
        Me.o_filter_select.Size = New System.Drawing.Size(55, 17)
        Me.o_filter_select.TabIndex = 17
        Me.o_filter_select.TabStop = true
        Me.o_filter_select.Text = "Select"
        Me.o_filter_select.UseVisualStyleBackColor = true
        '
        'b_clear_filters
        '
        Me.b_clear_filters.Location = New System.Drawing.Point(44, 432)
        Me.b_clear_filters.Name = "b_clear_filters"
        Me.b_clear_filters.Size = New System.Drawing.Size(133, 23)
        Me.b_clear_filters.TabIndex = 25
        Me.b_clear_filters.Text = "Clear All Filters"
        Me.b_clear_filters.UseVisualStyleBackColor = true
        '
        'p_filter_delete
        '
        Me.p_filter_delete.Controls.Add(Me.Label46)
        Me.p_filter_delete.Controls.Add(Me.Label45)
        Me.p_filter_delete.Controls.Add(Me.i_delete_on_removal)
        Me.p_filter_delete.Controls.Add(Me.i_column_filter_value_2_delete)
        Me.p_filter_delete.Controls.Add(Me.Label28)
        Me.p_filter_delete.Controls.Add(Me.i_column_filter_operator_2_delete)
        Me.p_filter_delete.Controls.Add(Me.Label29)
        Me.p_filter_delete.Controls.Add(Me.i_column_filter_name_2_delete)
        Me.p_filter_delete.Controls.Add(Me.Label30)
        Me.p_filter_delete.Controls.Add(Me.i_column_filter_value_1_delete)
        Me.p_filter_delete.Controls.Add(Me.Label31)
        Me.p_filter_delete.Controls.Add(Me.i_column_filter_operator_1_delete)
        Me.p_filter_delete.Controls.Add(Me.Label32)
        Me.p_filter_delete.Controls.Add(Me.i_column_filter_name_1_delete)
        Me.p_filter_delete.Controls.Add(Me.Label33)
        Me.p_filter_delete.Location = New System.Drawing.Point(6, 47)
        Me.p_filter_delete.Name = "p_filter_delete"
        Me.p_filter_delete.Size = New System.Drawing.Size(216, 354)
        Me.p_filter_delete.TabIndex = 46
        '
        'Label46
        '
        Me.Label46.AutoSize = true
        Me.Label46.Location = New System.Drawing.Point(34, 44)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(172, 13)
        Me.Label46.TabIndex = 46
        Me.Label46.Text = "have been deleted from the source"
        '
        'Label45
        '
        Me.Label45.AutoSize = true
        Me.Label45.Location = New System.Drawing.Point(34, 30)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(154, 13)
        Me.Label45.TabIndex = 45
        Me.Label45.Text = "Remove documents when they"
        '
        'i_delete_on_removal
        '
        Me.i_delete_on_removal.AutoSize = true
        Me.i_delete_on_removal.Location = New System.Drawing.Point(17, 29)
        Me.i_delete_on_removal.Name = "i_delete_on_removal"
        Me.i_delete_on_removal.Size = New System.Drawing.Size(15, 14)
        Me.i_delete_on_removal.TabIndex = 44
        Me.i_delete_on_removal.UseVisualStyleBackColor = true
        '
        'i_column_filter_value_2_delete
        '
        Me.i_column_filter_value_2_delete.Location = New System.Drawing.Point(10, 328)
        Me.i_column_filter_value_2_delete.Name = "i_column_filter_value_2_delete"
        Me.i_column_filter_value_2_delete.Size = New System.Drawing.Size(196, 20)
        Me.i_column_filter_value_2_delete.TabIndex = 39
        Me.i_column_filter_value_2_delete.Visible = false
        '
        'Label28
        '
        Me.Label28.AutoSize = true
        Me.Label28.Location = New System.Drawing.Point(5, 270)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(109, 13)
        Me.Label28.TabIndex = 38
        Me.Label28.Text = "Comparison Operator:"
        Me.Label28.Visible = false
        '
        'i_column_filter_operator_2_delete
        '
        Me.i_column_filter_operator_2_delete.FormattingEnabled = true
        Me.i_column_filter_operator_2_delete.Items.AddRange(New Object() {"Equal", "Not Equal", "Less Than", "Greater Than", "Like"})
        Me.i_column_filter_operator_2_delete.Location = New System.Drawing.Point(10, 286)
        Me.i_column_filter_operator_2_delete.Name = "i_column_filter_operator_2_delete"
        Me.i_column_filter_operator_2_delete.Size = New System.Drawing.Size(67, 21)
        Me.i_column_filter_operator_2_delete.TabIndex = 37
        Me.i_column_filter_operator_2_delete.Visible = false
        '
        'Label29
        '
        Me.Label29.AutoSize = true
        Me.Label29.Location = New System.Drawing.Point(5, 226)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(103, 13)
        Me.Label29.TabIndex = 36
        Me.Label29.Text = "Select A Column (2):"
        Me.Label29.Visible = false
        '
        'i_column_filter_name_2_delete
        '
        Me.i_column_filter_name_2_delete.FormattingEnabled = true
        Me.i_column_filter_name_2_delete.Location = New System.Drawing.Point(10, 245)
        Me.i_column_filter_name_2_delete.Name = "i_column_filter_name_2_delete"
        Me.i_column_filter_name_2_delete.Size = New System.Drawing.Size(196, 21)
        Me.i_column_filter_name_2_delete.Sorted = true
        Me.i_column_filter_name_2_delete.TabIndex = 35
        Me.i_column_filter_name_2_delete.Visible = false
        '
        'Label30
        '
        Me.Label30.AutoSize = true
        Me.Label30.Location = New System.Drawing.Point(7, 173)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 13)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "Value:"
        Me.Label30.Visible = false
        '
        'i_column_filter_value_1_delete
        '
        Me.i_column_filter_value_1_delete.Location = New System.Drawing.Point(10, 189)
        Me.i_column_filter_value_1_delete.Name = "i_column_filter_value_1_delete"
        Me.i_column_filter_value_1_delete.Size = New System.Drawing.Size(196, 20)
        Me.i_column_filter_value_1_delete.TabIndex = 33
        Me.i_column_filter_value_1_delete.Visible = false
        '
        'Label31
        '
        Me.Label31.AutoSize = true
        Me.Label31.Location = New System.Drawing.Point(5, 131)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(109, 13)
        Me.Label31.TabIndex = 32
        Me.Label31.Text = "Comparison Operator:"
        Me.Label31.Visible = false
        '
        'i_column_filter_operator_1_delete
        '
        Me.i_column_filter_operator_1_delete.FormattingEnabled = true
        Me.i_column_filter_operator_1_delete.Items.AddRange(New Object() {"Equal", "Not Equal", "Less Than", "Greater Than", "Like"})
        Me.i_column_filter_operator_1_delete.Location = New System.Drawing.Point(10, 147)
        Me.i_column_filter_operator_1_delete.Name = "i_column_filter_operator_1_delete"
        Me.i_column_filter_operator_1_delete.Size = New System.Drawing.Size(84, 21)
        Me.i_column_filter_operator_1_delete.TabIndex = 31
        Me.i_column_filter_operator_1_delete.Visible = false
        '
        'Label32
        '
        Me.Label32.AutoSize = true
        Me.Label32.Location = New System.Drawing.Point(7, 85)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(103, 13)
        Me.Label32.TabIndex = 30
        Me.Label32.Text = "Select A Column (1):"
        Me.Label32.Visible = false
        '
        'i_column_filter_name_1_delete
        '
        Me.i_column_filter_name_1_delete.FormattingEnabled = true
        Me.i_column_filter_name_1_delete.Location = New System.Drawing.Point(10, 104)
        Me.i_column_filter_name_1_delete.Name = "i_column_filter_name_1_delete"
        Me.i_column_filter_name_1_delete.Size = New System.Drawing.Size(196, 21)
        Me.i_column_filter_name_1_delete.Sorted = true
        Me.i_column_filter_name_1_delete.TabIndex = 29
        Me.i_column_filter_name_1_delete.Visible = false
        '
        'Label33
        '
        Me.Label33.AutoSize = true
        Me.Label33.Location = New System.Drawing.Point(34, 208)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(115, 13)
        Me.Label33.TabIndex = 43
        Me.Label33.Text = "__________________"
        Me.Label33.Visible = false
        '
        'p_filter_select
        '
        Me.p_filter_select.Controls.Add(Me.Label18)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_reset_2_select)
        Me.p_filter_select.Controls.Add(Me.Label15)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_reset_1_select)
        Me.p_filter_select.Controls.Add(Me.Label11)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_value_2_select)
        Me.p_filter_select.Controls.Add(Me.Label12)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_operator_2_select)
        Me.p_filter_select.Controls.Add(Me.Label13)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_name_2_select)
        Me.p_filter_select.Controls.Add(Me.Label7)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_value_1_select)
        Me.p_filter_select.Controls.Add(Me.Label6)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_operator_1_select)
        Me.p_filter_select.Controls.Add(Me.Label5)
        Me.p_filter_select.Controls.Add(Me.i_column_filter_name_1_select)
        Me.p_filter_select.Controls.Add(Me.Label16)
        Me.p_filter_select.Location = New System.Drawing.Point(6, 47)
        Me.p_filter_select.Name = "p_filter_select"
        Me.p_filter_select.Size = New System.Drawing.Size(216, 354)
        Me.p_filter_select.TabIndex = 29
        '
        'Label18
        '
        Me.Label18.AutoSize = true
        Me.Label18.Location = New System.Drawing.Point(7, 308)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 13)
        Me.Label18.TabIndex = 45
        Me.Label18.Text = "Reset Value:"
        '
        'i_column_filter_reset_2_select
        '
        Me.i_column_filter_reset_2_select.Location = New System.Drawing.Point(10, 324)
        Me.i_column_filter_reset_2_select.Name = "i_column_filter_reset_2_select"
        Me.i_column_filter_reset_2_select.Size = New System.Drawing.Size(196, 20)
        Me.i_column_filter_reset_2_select.TabIndex = 44
        '
        'Label15
        '
        Me.Label15.AutoSize = true
        Me.Label15.Location = New System.Drawing.Point(7, 129)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Reset Value:"
        '
        'i_column_filter_reset_1_select
        '
        Me.i_column_filter_reset_1_select.Location = New System.Drawing.Point(10, 145)
        Me.i_column_filter_reset_1_select.Name = "i_column_filter_reset_1_select"
        Me.i_column_filter_reset_1_select.Size = New System.Drawing.Size(196, 20)
        Me.i_column_filter_reset_1_select.TabIndex = 41
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(7, 267)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 40
        Me.Label11.Text = "Value:"
        '
        'i_column_filter_value_2_select
        '
        Me.i_column_filter_value_2_select.Location = New System.Drawing.Point(10, 283)
        Me.i_column_filter_value_2_select.Name = "i_column_filter_value_2_select"
        Me.i_column_filter_value_2_select.Size = New System.Drawing.Size(196, 20)
        Me.i_column_filter_value_2_select.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.Location = New System.Drawing.Point(5, 225)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 13)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Comparison Operator:"
        '
        'i_column_filter_operator_2_select
        '
        Me.i_column_filter_operator_2_select.FormattingEnabled = true
        Me.i_column_filter_operator_2_select.Items.AddRange(New Object() {"Equal", "Not Equal", "Less Than", "Greater Than", "Like"})
        Me.i_column_filter_operator_2_select.Location = New System.Drawing.Point(10, 241)
        Me.i_column_filter_operator_2_select.Name = "i_column_filter_operator_2_select"
        Me.i_column_filter_operator_2_select.Size = New System.Drawing.Size(67, 21)
        Me.i_column_filter_operator_2_select.TabIndex = 37
        '
        'Label13
        '
        Me.Label13.AutoSize = true
        Me.Label13.Location = New System.Drawing.Point(5, 181)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 13)
        Me.Label13.TabIndex = 36
        Me.Label13.Text = "Select A Column (2):"
        '
        'i_column_filter_name_2_select
        '
        Me.i_column_filter_name_2_select.FormattingEnabled = true
        Me.i_column_filter_name_2_select.Location = New System.Drawing.Point(8, 200)
        Me.i_column_filter_name_2_select.Name = "i_column_filter_name_2_select"
        Me.i_column_filter_name_2_select.Size = New System.Drawing.Size(196, 21)
        Me.i_column_filter_name_2_select.Sorted = true
        Me.i_column_filter_name_2_select.TabIndex = 35
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(7, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Value:"
        '
        'i_column_filter_value_1_select
        '
        Me.i_column_filter_value_1_select.Location = New System.Drawing.Point(10, 105)
        Me.i_column_filter_value_1_select.Name = "i_column_filter_value_1_select"
        Me.i_column_filter_value_1_select.Size = New System.Drawing.Size(196, 20)
        Me.i_column_filter_value_1_select.TabIndex = 33
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(5, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 13)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "Comparison Operator:"
        '
        'i_column_filter_operator_1_select
        '
        Me.i_column_filter_operator_1_select.FormattingEnabled = true
        Me.i_column_filter_operator_1_select.Items.AddRange(New Object() {"Equal", "Not Equal", "Less Than", "Greater Than", "Like"})
        Me.i_column_filter_operator_1_select.Location = New System.Drawing.Point(10, 63)
        Me.i_column_filter_operator_1_select.Name = "i_column_filter_operator_1_select"
        Me.i_column_filter_operator_1_select.Size = New System.Drawing.Size(67, 21)
        Me.i_column_filter_operator_1_select.TabIndex = 31
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(5, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Select A Column (1):"
        '
        'i_column_filter_name_1_select
        '
        Me.i_column_filter_name_1_select.FormattingEnabled = true
        Me.i_column_filter_name_1_select.Location = New System.Drawing.Point(10, 22)
        Me.i_column_filter_name_1_select.Name = "i_column_filter_name_1_select"
        Me.i_column_filter_name_1_select.Size = New System.Drawing.Size(196, 21)
        Me.i_column_filter_name_1_select.Sorted = true
        Me.i_column_filter_name_1_select.TabIndex = 29
        '
        'Label16
        '
        Me.Label16.AutoSize = true
        Me.Label16.Location = New System.Drawing.Point(34, 163)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(115, 13)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "__________________"
        '
        'i_profile_folder
        '
        Me.i_profile_folder.Location = New System.Drawing.Point(150, 191)
        Me.i_profile_folder.Name = "i_profile_folder"
        Me.i_profile_folder.ReadOnly = true
        Me.i_profile_folder.Size = New System.Drawing.Size(585, 20)
        Me.i_profile_folder.TabIndex = 28
        '
        'b_profile_folder
        '
        Me.b_profile_folder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_profile_folder.Location = New System.Drawing.Point(741, 190)
        Me.b_profile_folder.Name = "b_profile_folder"
        Me.b_profile_folder.Size = New System.Drawing.Size(27, 23)
        Me.b_profile_folder.TabIndex = 29
        Me.b_profile_folder.Text = "..."
        Me.b_profile_folder.UseVisualStyleBackColor = true
        '
        'Label20
        '
        Me.Label20.AutoSize = true
        Me.Label20.Location = New System.Drawing.Point(78, 194)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 13)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "Profile Folder"
        '
        'b_login
        '
        Me.b_login.Location = New System.Drawing.Point(187, 209)
        Me.b_login.Name = "b_login"
        Me.b_login.Size = New System.Drawing.Size(133, 58)
        Me.b_login.TabIndex = 64
        Me.b_login.Text = "Login"
        Me.b_login.UseVisualStyleBackColor = true
        '
        'i_site_id
        '
        Me.i_site_id.FormattingEnabled = true
        Me.i_site_id.Location = New System.Drawing.Point(303, 131)
        Me.i_site_id.Name = "i_site_id"
        Me.i_site_id.Size = New System.Drawing.Size(140, 21)
        Me.i_site_id.Sorted = true
        Me.i_site_id.TabIndex = 60
        '
        'Label21
        '
        Me.Label21.AutoSize = true
        Me.Label21.Location = New System.Drawing.Point(265, 134)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 13)
        Me.Label21.TabIndex = 49
        Me.Label21.Text = "Site ID"
        '
        'i_name
        '
        Me.i_name.Location = New System.Drawing.Point(307, 333)
        Me.i_name.Name = "i_name"
        Me.i_name.ReadOnly = true
        Me.i_name.Size = New System.Drawing.Size(346, 20)
        Me.i_name.TabIndex = 43
        Me.i_name.Visible = false
        '
        'l_name
        '
        Me.l_name.AutoSize = true
        Me.l_name.Location = New System.Drawing.Point(248, 336)
        Me.l_name.Name = "l_name"
        Me.l_name.Size = New System.Drawing.Size(35, 13)
        Me.l_name.TabIndex = 45
        Me.l_name.Text = "Name"
        Me.l_name.Visible = false
        '
        'Label23
        '
        Me.Label23.AutoSize = true
        Me.Label23.Location = New System.Drawing.Point(247, 187)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 13)
        Me.Label23.TabIndex = 48
        Me.Label23.Text = "Password"
        '
        'i_account_password
        '
        Me.i_account_password.Location = New System.Drawing.Point(303, 183)
        Me.i_account_password.Name = "i_account_password"
        Me.i_account_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.i_account_password.Size = New System.Drawing.Size(140, 20)
        Me.i_account_password.TabIndex = 62
        '
        'Label25
        '
        Me.Label25.AutoSize = true
        Me.Label25.Location = New System.Drawing.Point(231, 161)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(73, 13)
        Me.Label25.TabIndex = 47
        Me.Label25.Text = "Email Address"
        '
        'o_previous_profile_folder
        '
        Me.o_previous_profile_folder.Location = New System.Drawing.Point(1474, 452)
        Me.o_previous_profile_folder.Name = "o_previous_profile_folder"
        Me.o_previous_profile_folder.ReadOnly = true
        Me.o_previous_profile_folder.Size = New System.Drawing.Size(111, 20)
        Me.o_previous_profile_folder.TabIndex = 52
        Me.o_previous_profile_folder.Visible = false
        '
        'o_tabs
        '
        Me.o_tabs.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.o_tabs.Controls.Add(Me.o_tabs_profiles)
        Me.o_tabs.Controls.Add(Me.o_tabs_delete)
        Me.o_tabs.Controls.Add(Me.o_tabs_setup)
        Me.o_tabs.Controls.Add(Me.o_tabs_web_site)
        Me.o_tabs.Controls.Add(Me.o_tabs_login)
        Me.o_tabs.Location = New System.Drawing.Point(0, 0)
        Me.o_tabs.Name = "o_tabs"
        Me.o_tabs.SelectedIndex = 0
        Me.o_tabs.Size = New System.Drawing.Size(889, 563)
        Me.o_tabs.TabIndex = 53
        '
        'o_tabs_profiles
        '
        Me.o_tabs_profiles.Controls.Add(Me.p_profile)
        Me.o_tabs_profiles.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_profiles.Name = "o_tabs_profiles"
        Me.o_tabs_profiles.Padding = New System.Windows.Forms.Padding(3)
        Me.o_tabs_profiles.Size = New System.Drawing.Size(881, 534)
        Me.o_tabs_profiles.TabIndex = 0
        Me.o_tabs_profiles.Text = "Profiles"
        Me.o_tabs_profiles.UseVisualStyleBackColor = true
        '
        'p_profile
        '
        Me.p_profile.Controls.Add(Me.i_sp_site_url)
        Me.p_profile.Controls.Add(Me.Label24)
        Me.p_profile.Controls.Add(Me.p_buttons)
        Me.p_profile.Controls.Add(Me.p_main)
        Me.p_profile.Controls.Add(Me.b_sharepoint_login_2)
        Me.p_profile.Controls.Add(Me.b_sharepoint_login)
        Me.p_profile.Controls.Add(Me.Button1)
        Me.p_profile.Enabled = false
        Me.p_profile.Location = New System.Drawing.Point(1, 1)
        Me.p_profile.Name = "p_profile"
        Me.p_profile.Size = New System.Drawing.Size(879, 528)
        Me.p_profile.TabIndex = 23
        '
        'i_sp_site_url
        '
        Me.i_sp_site_url.AutoSize = true
        Me.i_sp_site_url.BackColor = System.Drawing.Color.White
        Me.i_sp_site_url.Location = New System.Drawing.Point(199, 33)
        Me.i_sp_site_url.Name = "i_sp_site_url"
        Me.i_sp_site_url.Size = New System.Drawing.Size(0, 13)
        Me.i_sp_site_url.TabIndex = 65
        '
        'Label24
        '
        Me.Label24.AutoSize = true
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(175, 33)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(28, 13)
        Me.Label24.TabIndex = 64
        Me.Label24.Text = "Site:"
        '
        'p_buttons
        '
        Me.p_buttons.Controls.Add(Me.b_save_profile_2)
        Me.p_buttons.Controls.Add(Me.b_save_profile)
        Me.p_buttons.Controls.Add(Me.b_delete_profile_2)
        Me.p_buttons.Controls.Add(Me.b_delete_profile)
        Me.p_buttons.Enabled = false
        Me.p_buttons.Location = New System.Drawing.Point(738, 5)
        Me.p_buttons.Name = "p_buttons"
        Me.p_buttons.Size = New System.Drawing.Size(136, 65)
        Me.p_buttons.TabIndex = 63
        '
        'b_save_profile_2
        '
        Me.b_save_profile_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_save_profile_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_save_profile_2.Image = CType(resources.GetObject("b_save_profile_2.Image"),System.Drawing.Image)
        Me.b_save_profile_2.Location = New System.Drawing.Point(9, 9)
        Me.b_save_profile_2.Name = "b_save_profile_2"
        Me.b_save_profile_2.Size = New System.Drawing.Size(48, 48)
        Me.b_save_profile_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.b_save_profile_2.TabIndex = 59
        Me.b_save_profile_2.TabStop = false
        Me.b_save_profile_2.Tag = "Save This Profile"
        '
        'b_delete_profile_2
        '
        Me.b_delete_profile_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_delete_profile_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_delete_profile_2.Image = CType(resources.GetObject("b_delete_profile_2.Image"),System.Drawing.Image)
        Me.b_delete_profile_2.Location = New System.Drawing.Point(78, 9)
        Me.b_delete_profile_2.Name = "b_delete_profile_2"
        Me.b_delete_profile_2.Size = New System.Drawing.Size(48, 48)
        Me.b_delete_profile_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.b_delete_profile_2.TabIndex = 60
        Me.b_delete_profile_2.TabStop = false
        Me.b_delete_profile_2.Tag = "Delete This Profile"
        '
        'p_main
        '
        Me.p_main.Controls.Add(Me.grpList)
        Me.p_main.Controls.Add(Me.g_column_display)
        Me.p_main.Controls.Add(Me.Label14)
        Me.p_main.Controls.Add(Me.i_document_category)
        Me.p_main.Controls.Add(Me.Label26)
        Me.p_main.Controls.Add(Me.p_filter)
        Me.p_main.Controls.Add(Me.o_column_filter_view)
        Me.p_main.Controls.Add(Me.i_approval_email_address)
        Me.p_main.Controls.Add(Me.o_column_filter_all)
        Me.p_main.Enabled = false
        Me.p_main.Location = New System.Drawing.Point(0, 82)
        Me.p_main.Name = "p_main"
        Me.p_main.Size = New System.Drawing.Size(879, 443)
        Me.p_main.TabIndex = 62
        '
        'Label26
        '
        Me.Label26.AutoSize = true
        Me.Label26.Location = New System.Drawing.Point(259, 56)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(118, 13)
        Me.Label26.TabIndex = 23
        Me.Label26.Text = "Approval Email Address"
        '
        'o_column_filter_view
        '
        Me.o_column_filter_view.AutoSize = true
        Me.o_column_filter_view.Location = New System.Drawing.Point(441, 101)
        Me.o_column_filter_view.Name = "o_column_filter_view"
        Me.o_column_filter_view.Size = New System.Drawing.Size(152, 17)
        Me.o_column_filter_view.TabIndex = 57
        Me.o_column_filter_view.TabStop = true
        Me.o_column_filter_view.Text = "Display View Only Columns"
        Me.o_column_filter_view.UseVisualStyleBackColor = true
        '
        'i_approval_email_address
        '
        Me.i_approval_email_address.Location = New System.Drawing.Point(268, 72)
        Me.i_approval_email_address.Name = "i_approval_email_address"
        Me.i_approval_email_address.Size = New System.Drawing.Size(372, 20)
        Me.i_approval_email_address.TabIndex = 24
        '
        'o_column_filter_all
        '
        Me.o_column_filter_all.AutoSize = true
        Me.o_column_filter_all.Checked = true
        Me.o_column_filter_all.Location = New System.Drawing.Point(295, 99)
        Me.o_column_filter_all.Name = "o_column_filter_all"
        Me.o_column_filter_all.Size = New System.Drawing.Size(116, 17)
        Me.o_column_filter_all.TabIndex = 56
        Me.o_column_filter_all.TabStop = true
        Me.o_column_filter_all.Text = "Display All Columns"
        Me.o_column_filter_all.UseVisualStyleBackColor = true
        '
        'b_sharepoint_login_2
        '
        Me.b_sharepoint_login_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_sharepoint_login_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_sharepoint_login_2.Image = CType(resources.GetObject("b_sharepoint_login_2.Image"),System.Drawing.Image)
        Me.b_sharepoint_login_2.Location = New System.Drawing.Point(14, 15)
        Me.b_sharepoint_login_2.Name = "b_sharepoint_login_2"
        Me.b_sharepoint_login_2.Size = New System.Drawing.Size(145, 48)
        Me.b_sharepoint_login_2.TabIndex = 61
        Me.b_sharepoint_login_2.TabStop = false
        '
        'b_sharepoint_login
        '
        Me.b_sharepoint_login.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.b_sharepoint_login.Location = New System.Drawing.Point(9, 10)
        Me.b_sharepoint_login.Name = "b_sharepoint_login"
        Me.b_sharepoint_login.Size = New System.Drawing.Size(155, 58)
        Me.b_sharepoint_login.TabIndex = 17
        Me.b_sharepoint_login.Text = "SharePoint Login"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.White
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(168, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(561, 36)
        Me.Button1.TabIndex = 66
        Me.Button1.UseVisualStyleBackColor = false
        '
        'o_tabs_delete
        '
        Me.o_tabs_delete.Controls.Add(Me.p_delete)
        Me.o_tabs_delete.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_delete.Name = "o_tabs_delete"
        Me.o_tabs_delete.Padding = New System.Windows.Forms.Padding(3)
        Me.o_tabs_delete.Size = New System.Drawing.Size(881, 534)
        Me.o_tabs_delete.TabIndex = 3
        Me.o_tabs_delete.Text = "Delete"
        Me.o_tabs_delete.UseVisualStyleBackColor = true
        '
        'p_delete
        '
        Me.p_delete.Controls.Add(Me.l_list_actual_name)
        Me.p_delete.Controls.Add(Me.b_reload)
        Me.p_delete.Controls.Add(Me.b_delete_document_2)
        Me.p_delete.Controls.Add(Me.l_history_file)
        Me.p_delete.Controls.Add(Me.Label44)
        Me.p_delete.Controls.Add(Me.l_list_name)
        Me.p_delete.Controls.Add(Me.Label43)
        Me.p_delete.Controls.Add(Me.l_original_source)
        Me.p_delete.Controls.Add(Me.Label37)
        Me.p_delete.Controls.Add(Me.l_owner)
        Me.p_delete.Controls.Add(Me.Label38)
        Me.p_delete.Controls.Add(Me.l_date_time_stamp)
        Me.p_delete.Controls.Add(Me.Label39)
        Me.p_delete.Controls.Add(Me.l_file_size)
        Me.p_delete.Controls.Add(Me.Label40)
        Me.p_delete.Controls.Add(Me.l_original_file_name)
        Me.p_delete.Controls.Add(Me.Label41)
        Me.p_delete.Controls.Add(Me.Label36)
        Me.p_delete.Controls.Add(Me.i_uploaded_category)
        Me.p_delete.Controls.Add(Me.Label27)
        Me.p_delete.Controls.Add(Me.b_delete_document)
        Me.p_delete.Controls.Add(Me.Label34)
        Me.p_delete.Controls.Add(Me.Label35)
        Me.p_delete.Controls.Add(Me.i_uploaded_file_list)
        Me.p_delete.Location = New System.Drawing.Point(10, 10)
        Me.p_delete.Name = "p_delete"
        Me.p_delete.Size = New System.Drawing.Size(862, 518)
        Me.p_delete.TabIndex = 64
        '
        'l_list_actual_name
        '
        Me.l_list_actual_name.AutoSize = true
        Me.l_list_actual_name.Location = New System.Drawing.Point(223, 195)
        Me.l_list_actual_name.Name = "l_list_actual_name"
        Me.l_list_actual_name.Size = New System.Drawing.Size(27, 13)
        Me.l_list_actual_name.TabIndex = 86
        Me.l_list_actual_name.Text = "N/A"
        '
        'b_reload
        '
        Me.b_reload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_reload.Location = New System.Drawing.Point(706, 136)
        Me.b_reload.Name = "b_reload"
        Me.b_reload.Size = New System.Drawing.Size(77, 23)
        Me.b_reload.TabIndex = 85
        Me.b_reload.Text = "Reload"
        Me.b_reload.UseVisualStyleBackColor = true
        '
        'b_delete_document_2
        '
        Me.b_delete_document_2.BackColor = System.Drawing.SystemColors.Control
        Me.b_delete_document_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_delete_document_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_delete_document_2.Image = CType(resources.GetObject("b_delete_document_2.Image"),System.Drawing.Image)
        Me.b_delete_document_2.Location = New System.Drawing.Point(232, 366)
        Me.b_delete_document_2.Name = "b_delete_document_2"
        Me.b_delete_document_2.Size = New System.Drawing.Size(404, 48)
        Me.b_delete_document_2.TabIndex = 84
        Me.b_delete_document_2.TabStop = false
        '
        'l_history_file
        '
        Me.l_history_file.AutoSize = true
        Me.l_history_file.Location = New System.Drawing.Point(229, 440)
        Me.l_history_file.Name = "l_history_file"
        Me.l_history_file.Size = New System.Drawing.Size(27, 13)
        Me.l_history_file.TabIndex = 83
        Me.l_history_file.Text = "N/A"
        Me.l_history_file.Visible = false
        '
        'Label44
        '
        Me.Label44.AutoSize = true
        Me.Label44.Location = New System.Drawing.Point(144, 440)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(58, 13)
        Me.Label44.TabIndex = 82
        Me.Label44.Text = "History File"
        Me.Label44.Visible = false
        '
        'l_list_name
        '
        Me.l_list_name.AutoSize = true
        Me.l_list_name.Location = New System.Drawing.Point(223, 178)
        Me.l_list_name.Name = "l_list_name"
        Me.l_list_name.Size = New System.Drawing.Size(27, 13)
        Me.l_list_name.TabIndex = 81
        Me.l_list_name.Text = "N/A"
        '
        'Label43
        '
        Me.Label43.AutoSize = true
        Me.Label43.Location = New System.Drawing.Point(103, 178)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(114, 13)
        Me.Label43.TabIndex = 80
        Me.Label43.Text = "SharePoint List/Library"
        '
        'l_original_source
        '
        Me.l_original_source.AutoSize = true
        Me.l_original_source.Location = New System.Drawing.Point(223, 334)
        Me.l_original_source.Name = "l_original_source"
        Me.l_original_source.Size = New System.Drawing.Size(27, 13)
        Me.l_original_source.TabIndex = 79
        Me.l_original_source.Text = "N/A"
        '
        'Label37
        '
        Me.Label37.AutoSize = true
        Me.Label37.Location = New System.Drawing.Point(138, 334)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(79, 13)
        Me.Label37.TabIndex = 78
        Me.Label37.Text = "Original Source"
        '
        'l_owner
        '
        Me.l_owner.AutoSize = true
        Me.l_owner.Location = New System.Drawing.Point(224, 311)
        Me.l_owner.Name = "l_owner"
        Me.l_owner.Size = New System.Drawing.Size(27, 13)
        Me.l_owner.TabIndex = 77
        Me.l_owner.Text = "N/A"
        '
        'Label38
        '
        Me.Label38.AutoSize = true
        Me.Label38.Location = New System.Drawing.Point(180, 311)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(38, 13)
        Me.Label38.TabIndex = 76
        Me.Label38.Text = "Owner"
        '
        'l_date_time_stamp
        '
        Me.l_date_time_stamp.AutoSize = true
        Me.l_date_time_stamp.Location = New System.Drawing.Point(223, 288)
        Me.l_date_time_stamp.Name = "l_date_time_stamp"
        Me.l_date_time_stamp.Size = New System.Drawing.Size(27, 13)
        Me.l_date_time_stamp.TabIndex = 75
        Me.l_date_time_stamp.Text = "N/A"
        '
        'Label39
        '
        Me.Label39.AutoSize = true
        Me.Label39.Location = New System.Drawing.Point(126, 288)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(91, 13)
        Me.Label39.TabIndex = 74
        Me.Label39.Text = "Date/Time Stamp"
        '
        'l_file_size
        '
        Me.l_file_size.AutoSize = true
        Me.l_file_size.Location = New System.Drawing.Point(223, 266)
        Me.l_file_size.Name = "l_file_size"
        Me.l_file_size.Size = New System.Drawing.Size(27, 13)
        Me.l_file_size.TabIndex = 73
        Me.l_file_size.Text = "N/A"
        '
        'Label40
        '
        Me.Label40.AutoSize = true
        Me.Label40.Location = New System.Drawing.Point(144, 266)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(73, 13)
        Me.Label40.TabIndex = 72
        Me.Label40.Text = "MDP File Size"
        '
        'l_original_file_name
        '
        Me.l_original_file_name.AutoSize = true
        Me.l_original_file_name.Location = New System.Drawing.Point(223, 243)
        Me.l_original_file_name.Name = "l_original_file_name"
        Me.l_original_file_name.Size = New System.Drawing.Size(27, 13)
        Me.l_original_file_name.TabIndex = 71
        Me.l_original_file_name.Text = "N/A"
        '
        'Label41
        '
        Me.Label41.AutoSize = true
        Me.Label41.Location = New System.Drawing.Point(125, 243)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(92, 13)
        Me.Label41.TabIndex = 70
        Me.Label41.Text = "Original File Name"
        '
        'Label36
        '
        Me.Label36.AutoSize = true
        Me.Label36.Location = New System.Drawing.Point(168, 141)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(49, 13)
        Me.Label36.TabIndex = 65
        Me.Label36.Text = "Category"
        '
        'i_uploaded_category
        '
        Me.i_uploaded_category.FormattingEnabled = true
        Me.i_uploaded_category.Location = New System.Drawing.Point(220, 138)
        Me.i_uploaded_category.Name = "i_uploaded_category"
        Me.i_uploaded_category.Size = New System.Drawing.Size(480, 21)
        Me.i_uploaded_category.TabIndex = 64
        '
        'Label27
        '
        Me.Label27.AutoSize = true
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label27.Location = New System.Drawing.Point(377, 67)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(115, 13)
        Me.Label27.TabIndex = 63
        Me.Label27.Text = "Document Deletion"
        '
        'b_delete_document
        '
        Me.b_delete_document.Location = New System.Drawing.Point(227, 361)
        Me.b_delete_document.Name = "b_delete_document"
        Me.b_delete_document.Size = New System.Drawing.Size(414, 58)
        Me.b_delete_document.TabIndex = 58
        Me.b_delete_document.Text = "Delete This Document"
        Me.b_delete_document.UseVisualStyleBackColor = true
        '
        'Label34
        '
        Me.Label34.AutoSize = true
        Me.Label34.Location = New System.Drawing.Point(254, 107)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(352, 13)
        Me.Label34.TabIndex = 62
        Me.Label34.Text = "To Delete a document, select from one of the previously uploaded entries"
        '
        'Label35
        '
        Me.Label35.AutoSize = true
        Me.Label35.Location = New System.Drawing.Point(107, 215)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 13)
        Me.Label35.TabIndex = 60
        Me.Label35.Text = "Uploaded Documents"
        '
        'i_uploaded_file_list
        '
        Me.i_uploaded_file_list.FormattingEnabled = true
        Me.i_uploaded_file_list.Location = New System.Drawing.Point(220, 211)
        Me.i_uploaded_file_list.Name = "i_uploaded_file_list"
        Me.i_uploaded_file_list.Size = New System.Drawing.Size(480, 21)
        Me.i_uploaded_file_list.TabIndex = 59
        '
        'o_tabs_setup
        '
        Me.o_tabs_setup.Controls.Add(Me.p_setup)
        Me.o_tabs_setup.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_setup.Name = "o_tabs_setup"
        Me.o_tabs_setup.Padding = New System.Windows.Forms.Padding(3)
        Me.o_tabs_setup.Size = New System.Drawing.Size(881, 534)
        Me.o_tabs_setup.TabIndex = 1
        Me.o_tabs_setup.Text = "Setup"
        Me.o_tabs_setup.UseVisualStyleBackColor = true
        '
        'p_setup
        '
        Me.p_setup.Controls.Add(Me.Label47)
        Me.p_setup.Controls.Add(Me.Label22)
        Me.p_setup.Controls.Add(Me.b_setup_update_normal)
        Me.p_setup.Controls.Add(Me.b_setup_update_changed)
        Me.p_setup.Controls.Add(Me.o_setup_help)
        Me.p_setup.Controls.Add(Me.b_save_setup)
        Me.p_setup.Controls.Add(Me.i_profile_folder)
        Me.p_setup.Controls.Add(Me.Label20)
        Me.p_setup.Controls.Add(Me.b_profile_folder)
        Me.p_setup.Enabled = false
        Me.p_setup.Location = New System.Drawing.Point(10, 10)
        Me.p_setup.Name = "p_setup"
        Me.p_setup.Size = New System.Drawing.Size(865, 518)
        Me.p_setup.TabIndex = 53
        '
        'Label51
        '
        Me.Label51.AutoSize = true
        Me.Label51.Location = New System.Drawing.Point(158, 643)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(91, 13)
        Me.Label51.TabIndex = 97
        Me.Label51.Text = "Box.com Account"
        '
        'l_box_validation_status
        '
        Me.l_box_validation_status.AutoSize = true
        Me.l_box_validation_status.Enabled = false
        Me.l_box_validation_status.Location = New System.Drawing.Point(412, 759)
        Me.l_box_validation_status.Name = "l_box_validation_status"
        Me.l_box_validation_status.Size = New System.Drawing.Size(91, 13)
        Me.l_box_validation_status.TabIndex = 87
        Me.l_box_validation_status.Text = "                            "
        '
        'b_box_account_validation
        '
        Me.b_box_account_validation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_box_account_validation.Enabled = false
        Me.b_box_account_validation.Location = New System.Drawing.Point(625, 676)
        Me.b_box_account_validation.Name = "b_box_account_validation"
        Me.b_box_account_validation.Size = New System.Drawing.Size(160, 23)
        Me.b_box_account_validation.TabIndex = 81
        Me.b_box_account_validation.Text = "Validate Box.com Account"
        Me.b_box_account_validation.UseVisualStyleBackColor = true
        '
        'l_box_validation
        '
        Me.l_box_validation.AutoSize = true
        Me.l_box_validation.Enabled = false
        Me.l_box_validation.Location = New System.Drawing.Point(304, 759)
        Me.l_box_validation.Name = "l_box_validation"
        Me.l_box_validation.Size = New System.Drawing.Size(110, 13)
        Me.l_box_validation.TabIndex = 85
        Me.l_box_validation.Text = "Box Validation Status:"
        '
        'l_box_api_key
        '
        Me.l_box_api_key.AutoSize = true
        Me.l_box_api_key.Enabled = false
        Me.l_box_api_key.Location = New System.Drawing.Point(345, 734)
        Me.l_box_api_key.Name = "l_box_api_key"
        Me.l_box_api_key.Size = New System.Drawing.Size(66, 13)
        Me.l_box_api_key.TabIndex = 83
        Me.l_box_api_key.Text = "Box API Key"
        '
        'o_box_api_key
        '
        Me.o_box_api_key.Enabled = false
        Me.o_box_api_key.Location = New System.Drawing.Point(415, 731)
        Me.o_box_api_key.Name = "o_box_api_key"
        Me.o_box_api_key.Size = New System.Drawing.Size(196, 20)
        Me.o_box_api_key.TabIndex = 80
        '
        'l_box_login
        '
        Me.l_box_login.AutoSize = true
        Me.l_box_login.Enabled = false
        Me.l_box_login.Location = New System.Drawing.Point(314, 682)
        Me.l_box_login.Name = "l_box_login"
        Me.l_box_login.Size = New System.Drawing.Size(97, 13)
        Me.l_box_login.TabIndex = 81
        Me.l_box_login.Text = "Box Account Login"
        '
        'o_box_login
        '
        Me.o_box_login.Enabled = false
        Me.o_box_login.Location = New System.Drawing.Point(415, 679)
        Me.o_box_login.Name = "o_box_login"
        Me.o_box_login.Size = New System.Drawing.Size(196, 20)
        Me.o_box_login.TabIndex = 78
        '
        'l_box_password
        '
        Me.l_box_password.AutoSize = true
        Me.l_box_password.Enabled = false
        Me.l_box_password.Location = New System.Drawing.Point(294, 708)
        Me.l_box_password.Name = "l_box_password"
        Me.l_box_password.Size = New System.Drawing.Size(117, 13)
        Me.l_box_password.TabIndex = 79
        Me.l_box_password.Text = "Box Account Password"
        '
        'o_box_password
        '
        Me.o_box_password.Enabled = false
        Me.o_box_password.Location = New System.Drawing.Point(415, 705)
        Me.o_box_password.Name = "o_box_password"
        Me.o_box_password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.o_box_password.Size = New System.Drawing.Size(196, 20)
        Me.o_box_password.TabIndex = 79
        '
        'i_use_my_box_account
        '
        Me.i_use_my_box_account.AutoSize = true
        Me.i_use_my_box_account.BackColor = System.Drawing.SystemColors.Control
        Me.i_use_my_box_account.Location = New System.Drawing.Point(253, 642)
        Me.i_use_my_box_account.Name = "i_use_my_box_account"
        Me.i_use_my_box_account.Size = New System.Drawing.Size(277, 17)
        Me.i_use_my_box_account.TabIndex = 77
        Me.i_use_my_box_account.Text = "Use My Box.com Account as my document repository"
        Me.i_use_my_box_account.UseVisualStyleBackColor = false
        '
        'Label47
        '
        Me.Label47.AutoSize = true
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label47.Location = New System.Drawing.Point(375, 120)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(129, 13)
        Me.Label47.TabIndex = 67
        Me.Label47.Text = "Save Profile Location"
        '
        'Label22
        '
        Me.Label22.AutoSize = true
        Me.Label22.Location = New System.Drawing.Point(86, 154)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(665, 13)
        Me.Label22.TabIndex = 66
        Me.Label22.Text = "SharePoint account, configuration, and other information are stored in profiles. " &
    " Update the folder information below to store your profile data."
        '
        'b_setup_update_normal
        '
        Me.b_setup_update_normal.BackColor = System.Drawing.SystemColors.Control
        Me.b_setup_update_normal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_setup_update_normal.Cursor = System.Windows.Forms.Cursors.No
        Me.b_setup_update_normal.Image = CType(resources.GetObject("b_setup_update_normal.Image"),System.Drawing.Image)
        Me.b_setup_update_normal.Location = New System.Drawing.Point(320, 352)
        Me.b_setup_update_normal.Name = "b_setup_update_normal"
        Me.b_setup_update_normal.Size = New System.Drawing.Size(221, 48)
        Me.b_setup_update_normal.TabIndex = 64
        Me.b_setup_update_normal.TabStop = false
        '
        'b_setup_update_changed
        '
        Me.b_setup_update_changed.BackColor = System.Drawing.SystemColors.Control
        Me.b_setup_update_changed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_setup_update_changed.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_setup_update_changed.Image = CType(resources.GetObject("b_setup_update_changed.Image"),System.Drawing.Image)
        Me.b_setup_update_changed.Location = New System.Drawing.Point(320, 352)
        Me.b_setup_update_changed.Name = "b_setup_update_changed"
        Me.b_setup_update_changed.Size = New System.Drawing.Size(221, 48)
        Me.b_setup_update_changed.TabIndex = 65
        Me.b_setup_update_changed.TabStop = false
        '
        'o_setup_help
        '
        Me.o_setup_help.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.o_setup_help.Location = New System.Drawing.Point(10, 531)
        Me.o_setup_help.Multiline = true
        Me.o_setup_help.Name = "o_setup_help"
        Me.o_setup_help.Size = New System.Drawing.Size(866, 50)
        Me.o_setup_help.TabIndex = 54
        '
        'b_save_setup
        '
        Me.b_save_setup.Location = New System.Drawing.Point(315, 347)
        Me.b_save_setup.Name = "b_save_setup"
        Me.b_save_setup.Size = New System.Drawing.Size(231, 58)
        Me.b_save_setup.TabIndex = 82
        Me.b_save_setup.Text = "Save Setup"
        Me.b_save_setup.UseVisualStyleBackColor = true
        '
        'o_tabs_web_site
        '
        Me.o_tabs_web_site.Controls.Add(Me.p_web_site_contributor)
        Me.o_tabs_web_site.Controls.Add(Me.p_web_site_administrator)
        Me.o_tabs_web_site.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_web_site.Name = "o_tabs_web_site"
        Me.o_tabs_web_site.Size = New System.Drawing.Size(881, 534)
        Me.o_tabs_web_site.TabIndex = 4
        Me.o_tabs_web_site.Text = "Web Site"
        Me.o_tabs_web_site.UseVisualStyleBackColor = true
        '
        'p_web_site_contributor
        '
        Me.p_web_site_contributor.Controls.Add(Me.Label48)
        Me.p_web_site_contributor.Controls.Add(Me.GroupBox1)
        Me.p_web_site_contributor.Controls.Add(Me.GroupBox2)
        Me.p_web_site_contributor.Location = New System.Drawing.Point(10, 10)
        Me.p_web_site_contributor.Name = "p_web_site_contributor"
        Me.p_web_site_contributor.Size = New System.Drawing.Size(865, 518)
        Me.p_web_site_contributor.TabIndex = 56
        '
        'Label48
        '
        Me.Label48.AutoSize = true
        Me.Label48.Location = New System.Drawing.Point(227, 17)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(451, 13)
        Me.Label48.TabIndex = 53
        Me.Label48.Text = "The following buttons will launch and display the various web pages for your web "& _ 
    "site account."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.b_web_site_view_list_contributor)
        Me.GroupBox1.Location = New System.Drawing.Point(461, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(198, 80)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Site Management Web Pages"
        '
        'b_web_site_view_list_contributor
        '
        Me.b_web_site_view_list_contributor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_web_site_view_list_contributor.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_view_list_contributor.Name = "b_web_site_view_list_contributor"
        Me.b_web_site_view_list_contributor.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_view_list_contributor.TabIndex = 2
        Me.b_web_site_view_list_contributor.Text = "View List"
        Me.b_web_site_view_list_contributor.UseVisualStyleBackColor = true
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.b_web_site_account_status_contributor)
        Me.GroupBox2.Controls.Add(Me.b_web_site_myaccount_contributor)
        Me.GroupBox2.Location = New System.Drawing.Point(242, 61)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(198, 80)
        Me.GroupBox2.TabIndex = 51
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Account Web Pages"
        '
        'b_web_site_account_status_contributor
        '
        Me.b_web_site_account_status_contributor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_web_site_account_status_contributor.Location = New System.Drawing.Point(6, 48)
        Me.b_web_site_account_status_contributor.Name = "b_web_site_account_status_contributor"
        Me.b_web_site_account_status_contributor.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_account_status_contributor.TabIndex = 0
        Me.b_web_site_account_status_contributor.Text = "Account Status"
        Me.b_web_site_account_status_contributor.UseVisualStyleBackColor = true
        '
        'b_web_site_myaccount_contributor
        '
        Me.b_web_site_myaccount_contributor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_web_site_myaccount_contributor.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_myaccount_contributor.Name = "b_web_site_myaccount_contributor"
        Me.b_web_site_myaccount_contributor.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_myaccount_contributor.TabIndex = 1
        Me.b_web_site_myaccount_contributor.Text = "My Account"
        Me.b_web_site_myaccount_contributor.UseVisualStyleBackColor = true
        '
        'p_web_site_administrator
        '
        Me.p_web_site_administrator.Controls.Add(Me.Label49)
        Me.p_web_site_administrator.Controls.Add(Me.o_web_site_site_management)
        Me.p_web_site_administrator.Controls.Add(Me.o_web_site_account_web_pages)
        Me.p_web_site_administrator.Location = New System.Drawing.Point(10, 10)
        Me.p_web_site_administrator.Name = "p_web_site_administrator"
        Me.p_web_site_administrator.Size = New System.Drawing.Size(865, 518)
        Me.p_web_site_administrator.TabIndex = 55
        '
        'Label49
        '
        Me.Label49.AutoSize = true
        Me.Label49.Location = New System.Drawing.Point(226, 17)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(451, 13)
        Me.Label49.TabIndex = 53
        Me.Label49.Text = "The following buttons will launch and display the various web pages for your web "& _ 
    "site account."
        '
        'o_web_site_site_management
        '
        Me.o_web_site_site_management.Controls.Add(Me.b_web_site_document_list)
        Me.o_web_site_site_management.Controls.Add(Me.b_web_site_view_list)
        Me.o_web_site_site_management.Location = New System.Drawing.Point(460, 61)
        Me.o_web_site_site_management.Name = "o_web_site_site_management"
        Me.o_web_site_site_management.Size = New System.Drawing.Size(198, 125)
        Me.o_web_site_site_management.TabIndex = 52
        Me.o_web_site_site_management.TabStop = false
        Me.o_web_site_site_management.Text = "Site Management Web Pages"
        '
        'b_web_site_document_list
        '
        Me.b_web_site_document_list.Location = New System.Drawing.Point(6, 48)
        Me.b_web_site_document_list.Name = "b_web_site_document_list"
        Me.b_web_site_document_list.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_document_list.TabIndex = 3
        Me.b_web_site_document_list.Text = "Document List"
        Me.b_web_site_document_list.UseVisualStyleBackColor = true
        '
        'b_web_site_view_list
        '
        Me.b_web_site_view_list.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_view_list.Name = "b_web_site_view_list"
        Me.b_web_site_view_list.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_view_list.TabIndex = 2
        Me.b_web_site_view_list.Text = "View List"
        Me.b_web_site_view_list.UseVisualStyleBackColor = true
        '
        'o_web_site_account_web_pages
        '
        Me.o_web_site_account_web_pages.Controls.Add(Me.b_web_site_account_status)
        Me.o_web_site_account_web_pages.Controls.Add(Me.b_web_site_billing)
        Me.o_web_site_account_web_pages.Controls.Add(Me.b_web_site_my_account)
        Me.o_web_site_account_web_pages.Location = New System.Drawing.Point(241, 61)
        Me.o_web_site_account_web_pages.Name = "o_web_site_account_web_pages"
        Me.o_web_site_account_web_pages.Size = New System.Drawing.Size(198, 125)
        Me.o_web_site_account_web_pages.TabIndex = 51
        Me.o_web_site_account_web_pages.TabStop = false
        Me.o_web_site_account_web_pages.Text = "Account Web Pages"
        '
        'b_web_site_account_status
        '
        Me.b_web_site_account_status.Location = New System.Drawing.Point(6, 48)
        Me.b_web_site_account_status.Name = "b_web_site_account_status"
        Me.b_web_site_account_status.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_account_status.TabIndex = 0
        Me.b_web_site_account_status.Text = "Account Status"
        Me.b_web_site_account_status.UseVisualStyleBackColor = true
        '
        'b_web_site_billing
        '
        Me.b_web_site_billing.Location = New System.Drawing.Point(6, 77)
        Me.b_web_site_billing.Name = "b_web_site_billing"
        Me.b_web_site_billing.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_billing.TabIndex = 2
        Me.b_web_site_billing.Text = "Billing"
        Me.b_web_site_billing.UseVisualStyleBackColor = true
        '
        'b_web_site_my_account
        '
        Me.b_web_site_my_account.Location = New System.Drawing.Point(6, 19)
        Me.b_web_site_my_account.Name = "b_web_site_my_account"
        Me.b_web_site_my_account.Size = New System.Drawing.Size(183, 23)
        Me.b_web_site_my_account.TabIndex = 1
        Me.b_web_site_my_account.Text = "My Account"
        Me.b_web_site_my_account.UseVisualStyleBackColor = true
        '
        'o_tabs_login
        '
        Me.o_tabs_login.Controls.Add(Me.p_login)
        Me.o_tabs_login.Location = New System.Drawing.Point(4, 25)
        Me.o_tabs_login.Name = "o_tabs_login"
        Me.o_tabs_login.Size = New System.Drawing.Size(881, 534)
        Me.o_tabs_login.TabIndex = 2
        Me.o_tabs_login.Text = "Login"
        Me.o_tabs_login.UseVisualStyleBackColor = true
        '
        'p_login
        '
        Me.p_login.Controls.Add(Me.bb_request_my_account)
        Me.p_login.Controls.Add(Me.bb_request_demo_account)
        Me.p_login.Controls.Add(Me.l_site_name)
        Me.p_login.Controls.Add(Me.b_deactivate_2_disabled)
        Me.p_login.Controls.Add(Me.b_send_password_2)
        Me.p_login.Controls.Add(Me.b_send_password)
        Me.p_login.Controls.Add(Me.b_deactivate_2)
        Me.p_login.Controls.Add(Me.i_account_id)
        Me.p_login.Controls.Add(Me.Label42)
        Me.p_login.Controls.Add(Me.l_license_error)
        Me.p_login.Controls.Add(Me.b_deactivate)
        Me.p_login.Controls.Add(Me.b_login_2)
        Me.p_login.Controls.Add(Me.l_account_info)
        Me.p_login.Controls.Add(Me.o_login_help)
        Me.p_login.Controls.Add(Me.b_login)
        Me.p_login.Controls.Add(Me.Label25)
        Me.p_login.Controls.Add(Me.i_name)
        Me.p_login.Controls.Add(Me.i_account_password)
        Me.p_login.Controls.Add(Me.l_name)
        Me.p_login.Controls.Add(Me.i_site_id)
        Me.p_login.Controls.Add(Me.Label21)
        Me.p_login.Controls.Add(Me.Label23)
        Me.p_login.Location = New System.Drawing.Point(10, 10)
        Me.p_login.Name = "p_login"
        Me.p_login.Size = New System.Drawing.Size(865, 518)
        Me.p_login.TabIndex = 52
        '
        'bb_request_my_account
        '
        Me.bb_request_my_account.BackColor = System.Drawing.Color.Black
        Me.bb_request_my_account.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bb_request_my_account.ForeColor = System.Drawing.Color.White
        Me.bb_request_my_account.Location = New System.Drawing.Point(232, 273)
        Me.bb_request_my_account.Name = "bb_request_my_account"
        Me.bb_request_my_account.Size = New System.Drawing.Size(201, 23)
        Me.bb_request_my_account.TabIndex = 67
        Me.bb_request_my_account.Text = "Request My Account Information"
        Me.bb_request_my_account.UseVisualStyleBackColor = false
        '
        'bb_request_demo_account
        '
        Me.bb_request_demo_account.BackColor = System.Drawing.Color.Black
        Me.bb_request_demo_account.ForeColor = System.Drawing.Color.White
        Me.bb_request_demo_account.Location = New System.Drawing.Point(442, 273)
        Me.bb_request_demo_account.Name = "bb_request_demo_account"
        Me.bb_request_demo_account.Size = New System.Drawing.Size(201, 23)
        Me.bb_request_demo_account.TabIndex = 68
        Me.bb_request_demo_account.Text = "Request Demo Account Information"
        Me.bb_request_demo_account.UseVisualStyleBackColor = false
        '
        'l_site_name
        '
        Me.l_site_name.AutoSize = true
        Me.l_site_name.Location = New System.Drawing.Point(449, 134)
        Me.l_site_name.Name = "l_site_name"
        Me.l_site_name.Size = New System.Drawing.Size(232, 13)
        Me.l_site_name.TabIndex = 83
        Me.l_site_name.Text = "                                                                           "
        '
        'b_deactivate_2_disabled
        '
        Me.b_deactivate_2_disabled.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_deactivate_2_disabled.Cursor = System.Windows.Forms.Cursors.No
        Me.b_deactivate_2_disabled.Image = CType(resources.GetObject("b_deactivate_2_disabled.Image"),System.Drawing.Image)
        Me.b_deactivate_2_disabled.Location = New System.Drawing.Point(519, 214)
        Me.b_deactivate_2_disabled.Name = "b_deactivate_2_disabled"
        Me.b_deactivate_2_disabled.Size = New System.Drawing.Size(169, 48)
        Me.b_deactivate_2_disabled.TabIndex = 82
        Me.b_deactivate_2_disabled.TabStop = false
        '
        'b_send_password_2
        '
        Me.b_send_password_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_send_password_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_send_password_2.Image = CType(resources.GetObject("b_send_password_2.Image"),System.Drawing.Image)
        Me.b_send_password_2.Location = New System.Drawing.Point(333, 214)
        Me.b_send_password_2.Name = "b_send_password_2"
        Me.b_send_password_2.Size = New System.Drawing.Size(169, 48)
        Me.b_send_password_2.TabIndex = 79
        Me.b_send_password_2.TabStop = false
        '
        'b_send_password
        '
        Me.b_send_password.Location = New System.Drawing.Point(328, 209)
        Me.b_send_password.Name = "b_send_password"
        Me.b_send_password.Size = New System.Drawing.Size(179, 58)
        Me.b_send_password.TabIndex = 65
        Me.b_send_password.Text = "Login"
        Me.b_send_password.UseVisualStyleBackColor = true
        '
        'b_deactivate_2
        '
        Me.b_deactivate_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_deactivate_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_deactivate_2.Image = CType(resources.GetObject("b_deactivate_2.Image"),System.Drawing.Image)
        Me.b_deactivate_2.Location = New System.Drawing.Point(519, 214)
        Me.b_deactivate_2.Name = "b_deactivate_2"
        Me.b_deactivate_2.Size = New System.Drawing.Size(169, 48)
        Me.b_deactivate_2.TabIndex = 72
        Me.b_deactivate_2.TabStop = false
        '
        'i_account_id
        '
        Me.i_account_id.Location = New System.Drawing.Point(303, 158)
        Me.i_account_id.Name = "i_account_id"
        Me.i_account_id.Size = New System.Drawing.Size(350, 20)
        Me.i_account_id.TabIndex = 61
        '
        'Label42
        '
        Me.Label42.AutoSize = true
        Me.Label42.Location = New System.Drawing.Point(276, 8)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(314, 13)
        Me.Label42.TabIndex = 76
        Me.Label42.Text = "If you don't have your account information, see your Administrator"
        '
        'l_license_error
        '
        Me.l_license_error.AutoSize = true
        Me.l_license_error.ForeColor = System.Drawing.Color.Red
        Me.l_license_error.Location = New System.Drawing.Point(292, 23)
        Me.l_license_error.Name = "l_license_error"
        Me.l_license_error.Size = New System.Drawing.Size(283, 13)
        Me.l_license_error.TabIndex = 75
        Me.l_license_error.Text = "The Installed License Count Exceeds The Maximum Count"
        Me.l_license_error.Visible = false
        '
        'b_deactivate
        '
        Me.b_deactivate.Location = New System.Drawing.Point(514, 209)
        Me.b_deactivate.Name = "b_deactivate"
        Me.b_deactivate.Size = New System.Drawing.Size(179, 58)
        Me.b_deactivate.TabIndex = 66
        Me.b_deactivate.Text = "Deactivate This Installed Version"
        Me.b_deactivate.UseVisualStyleBackColor = true
        '
        'b_login_2
        '
        Me.b_login_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.b_login_2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_login_2.Image = CType(resources.GetObject("b_login_2.Image"),System.Drawing.Image)
        Me.b_login_2.Location = New System.Drawing.Point(192, 214)
        Me.b_login_2.Name = "b_login_2"
        Me.b_login_2.Size = New System.Drawing.Size(123, 48)
        Me.b_login_2.TabIndex = 60
        Me.b_login_2.TabStop = false
        '
        'l_account_info
        '
        Me.l_account_info.AutoSize = true
        Me.l_account_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline),System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.l_account_info.Location = New System.Drawing.Point(247, 308)
        Me.l_account_info.Name = "l_account_info"
        Me.l_account_info.Size = New System.Drawing.Size(121, 13)
        Me.l_account_info.TabIndex = 53
        Me.l_account_info.Text = "Account Information"
        Me.l_account_info.Visible = false
        '
        'o_login_help
        '
        Me.o_login_help.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.o_login_help.Location = New System.Drawing.Point(10, 531)
        Me.o_login_help.Multiline = true
        Me.o_login_help.Name = "o_login_help"
        Me.o_login_help.Size = New System.Drawing.Size(866, 50)
        Me.o_login_help.TabIndex = 52
        '
        'o_box_authorization_ticket
        '
        Me.o_box_authorization_ticket.Enabled = false
        Me.o_box_authorization_ticket.Location = New System.Drawing.Point(1224, 533)
        Me.o_box_authorization_ticket.Name = "o_box_authorization_ticket"
        Me.o_box_authorization_ticket.Size = New System.Drawing.Size(230, 20)
        Me.o_box_authorization_ticket.TabIndex = 84
        Me.o_box_authorization_ticket.Visible = false
        '
        'o_setup_has_changed
        '
        Me.o_setup_has_changed.AutoSize = true
        Me.o_setup_has_changed.Location = New System.Drawing.Point(1125, 566)
        Me.o_setup_has_changed.Name = "o_setup_has_changed"
        Me.o_setup_has_changed.Size = New System.Drawing.Size(122, 17)
        Me.o_setup_has_changed.TabIndex = 54
        Me.o_setup_has_changed.Text = "Setup Has Changed"
        Me.o_setup_has_changed.UseVisualStyleBackColor = true
        Me.o_setup_has_changed.Visible = false
        '
        'o_statusbar
        '
        Me.o_statusbar.Location = New System.Drawing.Point(0, 565)
        Me.o_statusbar.Name = "o_statusbar"
        Me.o_statusbar.Size = New System.Drawing.Size(887, 22)
        Me.o_statusbar.TabIndex = 55
        '
        'o_view_column_names
        '
        Me.o_view_column_names.FormattingEnabled = true
        Me.o_view_column_names.Location = New System.Drawing.Point(1110, 158)
        Me.o_view_column_names.Name = "o_view_column_names"
        Me.o_view_column_names.Size = New System.Drawing.Size(130, 43)
        Me.o_view_column_names.TabIndex = 56
        Me.o_view_column_names.Visible = false
        '
        'i_column_names_2
        '
        Me.i_column_names_2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.i_column_names_2.FullRowSelect = true
        Me.i_column_names_2.GridLines = true
        Me.i_column_names_2.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem11, ListViewItem12})
        Me.i_column_names_2.LabelWrap = false
        Me.i_column_names_2.Location = New System.Drawing.Point(902, 336)
        Me.i_column_names_2.Name = "i_column_names_2"
        Me.i_column_names_2.Size = New System.Drawing.Size(400, 65)
        Me.i_column_names_2.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.i_column_names_2.TabIndex = 21
        Me.i_column_names_2.UseCompatibleStateImageBehavior = false
        Me.i_column_names_2.View = System.Windows.Forms.View.Details
        Me.i_column_names_2.Visible = false
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Column Name"
        Me.ColumnHeader4.Width = 165
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Static Name"
        Me.ColumnHeader5.Width = 115
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Type"
        Me.ColumnHeader6.Width = 82
        '
        'i_category_approval_list
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.i_category_approval_list.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.i_category_approval_list.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.i_category_approval_list.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewCheckBoxColumn2})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.i_category_approval_list.DefaultCellStyle = DataGridViewCellStyle4
        Me.i_category_approval_list.Location = New System.Drawing.Point(902, 226)
        Me.i_category_approval_list.Name = "i_category_approval_list"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.i_category_approval_list.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.i_category_approval_list.Size = New System.Drawing.Size(255, 106)
        Me.i_category_approval_list.TabIndex = 57
        Me.i_category_approval_list.Visible = false
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Requires Approval"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn1.Width = 60
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Approver's Email Address"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.Width = 50
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Pending Review"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn2.Width = 50
        '
        'o_login_credentials_changed
        '
        Me.o_login_credentials_changed.AutoSize = true
        Me.o_login_credentials_changed.Location = New System.Drawing.Point(953, 184)
        Me.o_login_credentials_changed.Name = "o_login_credentials_changed"
        Me.o_login_credentials_changed.Size = New System.Drawing.Size(151, 17)
        Me.o_login_credentials_changed.TabIndex = 78
        Me.o_login_credentials_changed.Text = "Login credentials changed"
        Me.o_login_credentials_changed.UseVisualStyleBackColor = true
        Me.o_login_credentials_changed.Visible = false
        '
        'o_login_sw
        '
        Me.o_login_sw.AutoSize = true
        Me.o_login_sw.Location = New System.Drawing.Point(953, 161)
        Me.o_login_sw.Name = "o_login_sw"
        Me.o_login_sw.Size = New System.Drawing.Size(68, 17)
        Me.o_login_sw.TabIndex = 77
        Me.o_login_sw.Text = "Login sw"
        Me.o_login_sw.UseVisualStyleBackColor = true
        Me.o_login_sw.Visible = false
        '
        'Label54
        '
        Me.Label54.AutoSize = true
        Me.Label54.Enabled = false
        Me.Label54.Location = New System.Drawing.Point(1138, 501)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(84, 13)
        Me.Label54.TabIndex = 91
        Me.Label54.Text = "Box MDP Folder"
        Me.Label54.Visible = false
        '
        'Label55
        '
        Me.Label55.AutoSize = true
        Me.Label55.Enabled = false
        Me.Label55.Location = New System.Drawing.Point(1100, 423)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 13)
        Me.Label55.TabIndex = 92
        Me.Label55.Text = "Box Files"
        Me.Label55.Visible = false
        '
        'o_box_mydocpublisher_folder_id
        '
        Me.o_box_mydocpublisher_folder_id.Enabled = false
        Me.o_box_mydocpublisher_folder_id.Location = New System.Drawing.Point(1224, 498)
        Me.o_box_mydocpublisher_folder_id.Name = "o_box_mydocpublisher_folder_id"
        Me.o_box_mydocpublisher_folder_id.Size = New System.Drawing.Size(78, 20)
        Me.o_box_mydocpublisher_folder_id.TabIndex = 90
        Me.o_box_mydocpublisher_folder_id.Visible = false
        '
        'Label56
        '
        Me.Label56.AutoSize = true
        Me.Label56.Enabled = false
        Me.Label56.Location = New System.Drawing.Point(1106, 475)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(120, 13)
        Me.Label56.TabIndex = 89
        Me.Label56.Text = "Box Account Disk Used"
        Me.Label56.Visible = false
        '
        'o_box_account_disk_used
        '
        Me.o_box_account_disk_used.Enabled = false
        Me.o_box_account_disk_used.Location = New System.Drawing.Point(1229, 472)
        Me.o_box_account_disk_used.Name = "o_box_account_disk_used"
        Me.o_box_account_disk_used.Size = New System.Drawing.Size(73, 20)
        Me.o_box_account_disk_used.TabIndex = 88
        Me.o_box_account_disk_used.Visible = false
        '
        'Label57
        '
        Me.Label57.AutoSize = true
        Me.Label57.Enabled = false
        Me.Label57.Location = New System.Drawing.Point(1069, 449)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(138, 13)
        Me.Label57.TabIndex = 87
        Me.Label57.Text = "Box Account Disk Available"
        Me.Label57.Visible = false
        '
        'o_box_account_disk_available
        '
        Me.o_box_account_disk_available.Enabled = false
        Me.o_box_account_disk_available.Location = New System.Drawing.Point(1210, 446)
        Me.o_box_account_disk_available.Name = "o_box_account_disk_available"
        Me.o_box_account_disk_available.Size = New System.Drawing.Size(92, 20)
        Me.o_box_account_disk_available.TabIndex = 86
        Me.o_box_account_disk_available.Visible = false
        '
        'o_box_account_files
        '
        Me.o_box_account_files.Enabled = false
        Me.o_box_account_files.FormattingEnabled = true
        Me.o_box_account_files.Location = New System.Drawing.Point(1152, 419)
        Me.o_box_account_files.Name = "o_box_account_files"
        Me.o_box_account_files.Size = New System.Drawing.Size(150, 21)
        Me.o_box_account_files.TabIndex = 85
        Me.o_box_account_files.Visible = false
        '
        'o_remove_non_library_sw
        '
        Me.o_remove_non_library_sw.AutoSize = true
        Me.o_remove_non_library_sw.Location = New System.Drawing.Point(1229, 273)
        Me.o_remove_non_library_sw.Name = "o_remove_non_library_sw"
        Me.o_remove_non_library_sw.Size = New System.Drawing.Size(133, 17)
        Me.o_remove_non_library_sw.TabIndex = 93
        Me.o_remove_non_library_sw.Text = "Remove non library sw"
        Me.o_remove_non_library_sw.UseVisualStyleBackColor = true
        Me.o_remove_non_library_sw.Visible = false
        '
        'Label58
        '
        Me.Label58.AutoSize = true
        Me.Label58.Enabled = false
        Me.Label58.Location = New System.Drawing.Point(1359, 456)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(112, 13)
        Me.Label58.TabIndex = 94
        Me.Label58.Text = "Previous Profile Folder"
        Me.Label58.Visible = false
        '
        'Label50
        '
        Me.Label50.AutoSize = true
        Me.Label50.Enabled = false
        Me.Label50.Location = New System.Drawing.Point(1106, 536)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(115, 13)
        Me.Label50.TabIndex = 95
        Me.Label50.Text = "Box account validation"
        Me.Label50.Visible = false
        '
        'frmMainPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(887, 587)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.l_box_validation_status)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.b_box_account_validation)
        Me.Controls.Add(Me.o_remove_non_library_sw)
        Me.Controls.Add(Me.l_box_validation)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.l_box_api_key)
        Me.Controls.Add(Me.o_box_authorization_ticket)
        Me.Controls.Add(Me.o_box_api_key)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.l_box_login)
        Me.Controls.Add(Me.o_box_mydocpublisher_folder_id)
        Me.Controls.Add(Me.o_box_login)
        Me.Controls.Add(Me.Label56)
        Me.Controls.Add(Me.l_box_password)
        Me.Controls.Add(Me.o_box_account_disk_used)
        Me.Controls.Add(Me.o_box_password)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.i_use_my_box_account)
        Me.Controls.Add(Me.o_box_account_disk_available)
        Me.Controls.Add(Me.o_box_account_files)
        Me.Controls.Add(Me.o_login_credentials_changed)
        Me.Controls.Add(Me.o_login_sw)
        Me.Controls.Add(Me.i_category_approval_list)
        Me.Controls.Add(Me.i_column_names_2)
        Me.Controls.Add(Me.o_view_column_names)
        Me.Controls.Add(Me.o_statusbar)
        Me.Controls.Add(Me.o_setup_has_changed)
        Me.Controls.Add(Me.o_profile_changed)
        Me.Controls.Add(Me.o_tabs)
        Me.Controls.Add(Me.o_previous_profile_folder)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.i_view_guid)
        Me.Controls.Add(Me.b_download_file)
        Me.Controls.Add(Me.o_list_content)
        Me.Controls.Add(Me.grpinput)
        Me.Controls.Add(Me.o_all_columns)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(903, 625)
        Me.MinimumSize = New System.Drawing.Size(903, 625)
        Me.Name = "frmMainPage"
        Me.Text = "Form1"
        Me.grpinput.ResumeLayout(false)
        Me.grpinput.PerformLayout
        Me.p_custom_credentials.ResumeLayout(false)
        Me.p_custom_credentials.PerformLayout
        Me.grpList.ResumeLayout(false)
        Me.grpList.PerformLayout
        CType(Me.o_list_content,System.ComponentModel.ISupportInitialize).EndInit
        Me.g_column_display.ResumeLayout(false)
        Me.p_filter.ResumeLayout(false)
        Me.p_filter.PerformLayout
        Me.p_filter_delete.ResumeLayout(false)
        Me.p_filter_delete.PerformLayout
        Me.p_filter_select.ResumeLayout(false)
        Me.p_filter_select.PerformLayout
        Me.o_tabs.ResumeLayout(false)
        Me.o_tabs_profiles.ResumeLayout(false)
        Me.p_profile.ResumeLayout(false)
        Me.p_profile.PerformLayout
        Me.p_buttons.ResumeLayout(false)
        CType(Me.b_save_profile_2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.b_delete_profile_2,System.ComponentModel.ISupportInitialize).EndInit
        Me.p_main.ResumeLayout(false)
        Me.p_main.PerformLayout
        CType(Me.b_sharepoint_login_2,System.ComponentModel.ISupportInitialize).EndInit
        Me.o_tabs_delete.ResumeLayout(false)
        Me.p_delete.ResumeLayout(false)
        Me.p_delete.PerformLayout
        CType(Me.b_delete_document_2,System.ComponentModel.ISupportInitialize).EndInit
        Me.o_tabs_setup.ResumeLayout(false)
        Me.p_setup.ResumeLayout(false)
        Me.p_setup.PerformLayout
        CType(Me.b_setup_update_normal,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.b_setup_update_changed,System.ComponentModel.ISupportInitialize).EndInit
        Me.o_tabs_web_site.ResumeLayout(false)
        Me.p_web_site_contributor.ResumeLayout(false)
        Me.p_web_site_contributor.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox2.ResumeLayout(false)
        Me.p_web_site_administrator.ResumeLayout(false)
        Me.p_web_site_administrator.PerformLayout
        Me.o_web_site_site_management.ResumeLayout(false)
        Me.o_web_site_account_web_pages.ResumeLayout(false)
        Me.o_tabs_login.ResumeLayout(false)
        Me.p_login.ResumeLayout(false)
        Me.p_login.PerformLayout
        CType(Me.b_deactivate_2_disabled,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.b_send_password_2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.b_deactivate_2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.b_login_2,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.i_category_approval_list,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Private WithEvents grpinput As System.Windows.Forms.GroupBox
    Private WithEvents p_custom_credentials As System.Windows.Forms.GroupBox
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents label10 As System.Windows.Forms.Label
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents b_sp_login As System.Windows.Forms.Button
    Private WithEvents grpList As System.Windows.Forms.GroupBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents i_sp_list As System.Windows.Forms.ListBox
    Private WithEvents o_all_columns As System.Windows.Forms.TextBox
    Private WithEvents txtbGuidView As System.Windows.Forms.TextBox
    Private WithEvents txtbGuidList As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents o_list_content As System.Windows.Forms.DataGridView
    Friend WithEvents o_custom_credentials As System.Windows.Forms.RadioButton
    Friend WithEvents o_current_credentials As System.Windows.Forms.RadioButton
    Friend WithEvents i_sp_login As System.Windows.Forms.TextBox
    Friend WithEvents i_sp_password As System.Windows.Forms.TextBox
    Friend WithEvents i_sp_domain As System.Windows.Forms.TextBox
    Friend WithEvents b_download_file As System.Windows.Forms.Button
    Friend WithEvents b_save_profile As System.Windows.Forms.Button
    Friend WithEvents i_column_names As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents g_column_display As System.Windows.Forms.GroupBox
    Friend WithEvents p_filter As System.Windows.Forms.GroupBox
    Private WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents b_clear_filters As System.Windows.Forms.Button
    Friend WithEvents i_document_category As System.Windows.Forms.ComboBox
    Friend WithEvents b_delete_profile As System.Windows.Forms.Button
    Friend WithEvents i_list_type As System.Windows.Forms.TextBox
    Private WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents i_profile_folder As System.Windows.Forms.TextBox
    Friend WithEvents b_profile_folder As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents o_profile_changed As System.Windows.Forms.CheckBox
    Friend WithEvents b_login As System.Windows.Forms.Button
    Friend WithEvents i_site_id As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents i_name As System.Windows.Forms.TextBox
    Friend WithEvents l_name As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents i_account_password As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents o_previous_profile_folder As System.Windows.Forms.TextBox
    Friend WithEvents o_tabs As System.Windows.Forms.TabControl
    Friend WithEvents o_tabs_profiles As System.Windows.Forms.TabPage
    Friend WithEvents o_tabs_setup As System.Windows.Forms.TabPage
    Friend WithEvents o_tabs_login As System.Windows.Forms.TabPage
    Friend WithEvents p_profile As System.Windows.Forms.Panel
    Friend WithEvents p_setup As System.Windows.Forms.Panel
    Friend WithEvents p_login As System.Windows.Forms.Panel
    Friend WithEvents b_save_setup As System.Windows.Forms.Button
    Friend WithEvents o_setup_has_changed As System.Windows.Forms.CheckBox
    Friend WithEvents i_approval_email_address As System.Windows.Forms.TextBox
    Private WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents o_setup_help As System.Windows.Forms.TextBox
    Friend WithEvents o_login_help As System.Windows.Forms.TextBox
    Friend WithEvents l_account_info As System.Windows.Forms.Label
    Friend WithEvents p_filter_delete As System.Windows.Forms.Panel
    Friend WithEvents i_column_filter_value_2_delete As System.Windows.Forms.TextBox
    Private WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_operator_2_delete As System.Windows.Forms.ComboBox
    Private WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_name_2_delete As System.Windows.Forms.ComboBox
    Private WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_value_1_delete As System.Windows.Forms.TextBox
    Private WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_operator_1_delete As System.Windows.Forms.ComboBox
    Private WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_name_1_delete As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Private WithEvents o_filter_delete As System.Windows.Forms.RadioButton
    Private WithEvents o_filter_select As System.Windows.Forms.RadioButton
    Friend WithEvents p_filter_select As System.Windows.Forms.Panel
    Private WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_reset_2_select As System.Windows.Forms.TextBox
    Private WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_reset_1_select As System.Windows.Forms.TextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_value_2_select As System.Windows.Forms.TextBox
    Private WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_operator_2_select As System.Windows.Forms.ComboBox
    Private WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_name_2_select As System.Windows.Forms.ComboBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_value_1_select As System.Windows.Forms.TextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_operator_1_select As System.Windows.Forms.ComboBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents i_column_filter_name_1_select As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents o_statusbar As System.Windows.Forms.StatusStrip
    Private WithEvents i_view_guid As System.Windows.Forms.ListBox
    Private WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents i_view_name As System.Windows.Forms.ComboBox
    Friend WithEvents o_view_column_names As System.Windows.Forms.ListBox
    Private WithEvents o_column_filter_view As System.Windows.Forms.RadioButton
    Private WithEvents o_column_filter_all As System.Windows.Forms.RadioButton
    Private WithEvents b_sharepoint_login As System.Windows.Forms.Button
    Friend WithEvents b_save_profile_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_delete_profile_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_sharepoint_login_2 As System.Windows.Forms.PictureBox
    Friend WithEvents p_main As System.Windows.Forms.Panel
    Friend WithEvents p_buttons As System.Windows.Forms.Panel
    Friend WithEvents b_login_2 As System.Windows.Forms.PictureBox
    Friend WithEvents i_sp_site_url As System.Windows.Forms.Label
    Private WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents b_setup_update_changed As System.Windows.Forms.PictureBox
    Friend WithEvents b_setup_update_normal As System.Windows.Forms.PictureBox
    Friend WithEvents o_tabs_delete As System.Windows.Forms.TabPage
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents i_uploaded_file_list As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents b_delete_document As System.Windows.Forms.Button
    Friend WithEvents p_delete As System.Windows.Forms.Panel
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents i_uploaded_category As System.Windows.Forms.ComboBox
    Friend WithEvents i_column_names_2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents l_original_source As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents l_owner As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents l_date_time_stamp As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents l_file_size As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents l_original_file_name As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents l_list_name As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents i_category_approval_list As System.Windows.Forms.DataGridView
    Friend WithEvents l_history_file As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents o_sp_login_sw As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents b_delete_document_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_deactivate_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_deactivate As System.Windows.Forms.Button
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents l_license_error As System.Windows.Forms.Label
    Friend WithEvents i_account_id As System.Windows.Forms.TextBox
    Friend WithEvents b_send_password_2 As System.Windows.Forms.PictureBox
    Friend WithEvents b_send_password As System.Windows.Forms.Button
    Friend WithEvents b_deactivate_2_disabled As System.Windows.Forms.PictureBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents b_reload As System.Windows.Forms.Button
    Friend WithEvents l_list_actual_name As System.Windows.Forms.Label
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents Label46 As System.Windows.Forms.Label
    Private WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents i_delete_on_removal As System.Windows.Forms.CheckBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents o_tabs_web_site As System.Windows.Forms.TabPage
    Friend WithEvents p_web_site_contributor As System.Windows.Forms.Panel
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_view_list_contributor As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_account_status_contributor As System.Windows.Forms.Button
    Friend WithEvents b_web_site_myaccount_contributor As System.Windows.Forms.Button
    Friend WithEvents p_web_site_administrator As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents o_web_site_site_management As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_document_list As System.Windows.Forms.Button
    Friend WithEvents b_web_site_view_list As System.Windows.Forms.Button
    Friend WithEvents o_web_site_account_web_pages As System.Windows.Forms.GroupBox
    Friend WithEvents b_web_site_account_status As System.Windows.Forms.Button
    Friend WithEvents b_web_site_billing As System.Windows.Forms.Button
    Friend WithEvents b_web_site_my_account As System.Windows.Forms.Button
    Friend WithEvents l_site_name As System.Windows.Forms.Label
    Friend WithEvents o_login_credentials_changed As System.Windows.Forms.CheckBox
    Friend WithEvents o_login_sw As System.Windows.Forms.CheckBox
    Friend WithEvents b_box_account_validation As System.Windows.Forms.Button
    Friend WithEvents l_box_validation As System.Windows.Forms.Label
    Friend WithEvents o_box_authorization_ticket As System.Windows.Forms.TextBox
    Friend WithEvents l_box_api_key As System.Windows.Forms.Label
    Friend WithEvents o_box_api_key As System.Windows.Forms.TextBox
    Friend WithEvents l_box_login As System.Windows.Forms.Label
    Friend WithEvents o_box_login As System.Windows.Forms.TextBox
    Friend WithEvents l_box_password As System.Windows.Forms.Label
    Friend WithEvents o_box_password As System.Windows.Forms.TextBox
    Friend WithEvents i_use_my_box_account As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents o_box_mydocpublisher_folder_id As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents o_box_account_disk_used As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents o_box_account_disk_available As System.Windows.Forms.TextBox
    Friend WithEvents o_box_account_files As System.Windows.Forms.ComboBox
    Friend WithEvents o_remove_non_library_sw As System.Windows.Forms.CheckBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents bb_request_demo_account As System.Windows.Forms.Button
End Class
