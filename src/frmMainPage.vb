' Holds the main form's shared state: designer-created controls, public fields for Box account
' details and progress or error flags, SharePoint list and view service proxies with their
' datasets, and tab page references. It also holds the constructor and the disposal logic that
' release the form's designer components.
Imports SPCollectorAdmin.Encryption
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports BoxSync


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMainPage
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents l_box_validation_status As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents bb_request_my_account As Button

#Region " Class Variables "

    ''' <summary>
    ''' Integer fields without an initializer start at 0, so these flags read as off until code sets
    ''' them.
    ''' </summary>
    Public box_account_invalid_sw As Integer

    Public box_api_key As String
    Public box_login As String
    Public box_email_address As String
    Public box_password As String

    Public box_account_disk_available As String
    Public box_account_disk_used As String
    Public box_authorization_ticket As String
    Public box_authentication_url As String
    Public box_authorization_in_progress As Integer
    Public box_finished_authentication_in_progress As Integer
    Public box_delete_in_progress As Integer
    Public box_mydocpublisher_folder_id As String
    Public box_repository As String
    Public box_error_sw As Integer
    Public msgbox_cnt As Integer
    Public MAC_Address As String
    Public site_id As String
    Public selected_category_sw As Integer
    Public column_filter_sw As Integer
    Public tmp_view_name As String
    Public tmp_list_name As String

    Public connect_string As String
    Private WSlists As SPWSLists.Lists
    Private WSViews As SPWSViews.Views
    Private DsLists As DataSet
    Private DsViews As DataSet

    Public profiles_tab As TabPage
    Public delete_tab As TabPage
    Public setup_tab As TabPage
    Public web_site_tab As TabPage
    Public login_tab As TabPage

#End Region

    Public log_sql_statements As Integer = 0

    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so string operations on it work before any URL
    ''' is assigned.
    ''' </summary>
    Private defaultViewurl As String = String.Empty

    ''' <summary>
    ''' The WithEvents controls stay Nothing until InitializeComponent creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes base disposal run even if disposing the components throws.
        Try
            ' The owned components are disposed only on an explicit Dispose call, not during
            ' finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
