<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class start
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
        Me.components = New System.ComponentModel.Container()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Remote_Computer = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.UAC_btn = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Portname = New System.Windows.Forms.TextBox()
        Me.Port_choose_btn = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PortIP = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Printer_name = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Printer_location = New System.Windows.Forms.TextBox()
        Me.driver_install = New System.Windows.Forms.CheckBox()
        Me.Driver_inf = New System.Windows.Forms.TextBox()
        Me.Driver_inf_btn = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Driver_name = New System.Windows.Forms.TextBox()
        Me.Driver_choose_btn = New System.Windows.Forms.Button()
        Me.Printer_default = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button_ini = New System.Windows.Forms.Button()
        Me.Label_INI = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Printer_cbo = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Printer_copy_name = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Printer_copy_location = New System.Windows.Forms.TextBox()
        Me.Printer_copy_default = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.connection_share = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.connection_delete_btn = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Port_cbo = New System.Windows.Forms.ComboBox()
        Me.Port_IP_old = New System.Windows.Forms.TextBox()
        Me.Port_IP_new = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Port_add_name = New System.Windows.Forms.TextBox()
        Me.Port_add_IP = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Port_delete_cbo = New System.Windows.Forms.ComboBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.printer_port_change_cbo = New System.Windows.Forms.ComboBox()
        Me.Printer_port_old = New System.Windows.Forms.TextBox()
        Me.Printer_Port_new_cbo = New System.Windows.Forms.ComboBox()
        Me.Printer_port_change_btn = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.printers_rename_cbo = New System.Windows.Forms.ComboBox()
        Me.printer_rename_tb = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Printers_cbo = New System.Windows.Forms.ComboBox()
        Me.Printer_delete_btn = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Status = New System.Windows.Forms.Label()
        Me.Status_Fehler = New System.Windows.Forms.Label()
        Me.Label_version = New System.Windows.Forms.Label()
        Me.Timer_status_ausblenden = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(12, 10)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Lokaler Computer"
        Me.RadioButton1.Checked = True
        Me.RadioButton1.TabStop = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(160, 10)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(140, 20)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Remote Computer"
        '
        'Remote_Computer
        '
        Me.Remote_Computer.Location = New System.Drawing.Point(305, 12)
        Me.Remote_Computer.Name = "Remote_Computer"
        Me.Remote_Computer.Size = New System.Drawing.Size(250, 18)
        Me.Remote_Computer.TabIndex = 2
        Me.Remote_Computer.ForeColor = System.Drawing.Color.DarkGray
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Image = Global.PrinterInstall.My.Resources.Resources.document_view
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(560, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 26)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Neu einlesen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Image = Global.PrinterInstall.My.Resources.Resources.printer_edit
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(665, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(70, 26)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Spooler"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'UAC_btn
        '
        Me.UAC_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.UAC_btn.Image = Global.PrinterInstall.My.Resources.Resources.form_green_add
        Me.UAC_btn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UAC_btn.Location = New System.Drawing.Point(740, 8)
        Me.UAC_btn.Name = "UAC_btn"
        Me.UAC_btn.Size = New System.Drawing.Size(68, 26)
        Me.UAC_btn.TabIndex = 5
        Me.UAC_btn.Text = "Admin"
        Me.UAC_btn.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(12, 40)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(796, 230)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Portname)
        Me.TabPage1.Controls.Add(Me.Port_choose_btn)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.PortIP)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Printer_name)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Printer_location)
        Me.TabPage1.Controls.Add(Me.driver_install)
        Me.TabPage1.Controls.Add(Me.Driver_inf)
        Me.TabPage1.Controls.Add(Me.Driver_inf_btn)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Driver_name)
        Me.TabPage1.Controls.Add(Me.Driver_choose_btn)
        Me.TabPage1.Controls.Add(Me.Printer_default)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Button_ini)
        Me.TabPage1.Controls.Add(Me.Label_INI)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(788, 204)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Drucker installieren"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Printer_cbo)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Printer_copy_name)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Printer_copy_location)
        Me.TabPage2.Controls.Add(Me.Printer_copy_default)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(788, 204)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Drucker kopieren"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.connection_share)
        Me.TabPage3.Controls.Add(Me.Button10)
        Me.TabPage3.Controls.Add(Me.connection_delete_btn)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(788, 204)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Connections"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.Port_cbo)
        Me.TabPage4.Controls.Add(Me.Port_IP_old)
        Me.TabPage4.Controls.Add(Me.Port_IP_new)
        Me.TabPage4.Controls.Add(Me.Button8)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Controls.Add(Me.Port_add_name)
        Me.TabPage4.Controls.Add(Me.Port_add_IP)
        Me.TabPage4.Controls.Add(Me.Button7)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.Port_delete_cbo)
        Me.TabPage4.Controls.Add(Me.Button6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(788, 204)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Ports"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Controls.Add(Me.printer_port_change_cbo)
        Me.TabPage5.Controls.Add(Me.Printer_port_old)
        Me.TabPage5.Controls.Add(Me.Printer_Port_new_cbo)
        Me.TabPage5.Controls.Add(Me.Printer_port_change_btn)
        Me.TabPage5.Controls.Add(Me.Label14)
        Me.TabPage5.Controls.Add(Me.printers_rename_cbo)
        Me.TabPage5.Controls.Add(Me.printer_rename_tb)
        Me.TabPage5.Controls.Add(Me.Button9)
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Controls.Add(Me.Printers_cbo)
        Me.TabPage5.Controls.Add(Me.Printer_delete_btn)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(788, 204)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Drucker"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Portname"
        '
        'Portname
        '
        Me.Portname.Location = New System.Drawing.Point(130, 12)
        Me.Portname.Name = "Portname"
        Me.Portname.Size = New System.Drawing.Size(200, 21)
        Me.Portname.TabIndex = 1
        '
        'Port_choose_btn
        '
        Me.Port_choose_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Port_choose_btn.Image = Global.PrinterInstall.My.Resources.Resources.document_view
        Me.Port_choose_btn.Location = New System.Drawing.Point(335, 10)
        Me.Port_choose_btn.Name = "Port_choose_btn"
        Me.Port_choose_btn.Size = New System.Drawing.Size(37, 26)
        Me.Port_choose_btn.TabIndex = 2
        Me.Port_choose_btn.Text = "..."
        Me.Port_choose_btn.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(400, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "IP-Adresse"
        '
        'PortIP
        '
        Me.PortIP.Location = New System.Drawing.Point(500, 12)
        Me.PortIP.Name = "PortIP"
        Me.PortIP.Size = New System.Drawing.Size(150, 21)
        Me.PortIP.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Druckername"
        '
        'Printer_name
        '
        Me.Printer_name.Location = New System.Drawing.Point(130, 42)
        Me.Printer_name.Name = "Printer_name"
        Me.Printer_name.Size = New System.Drawing.Size(240, 21)
        Me.Printer_name.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(400, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Standort"
        '
        'Printer_location
        '
        Me.Printer_location.Location = New System.Drawing.Point(500, 42)
        Me.Printer_location.Name = "Printer_location"
        Me.Printer_location.Size = New System.Drawing.Size(270, 21)
        Me.Printer_location.TabIndex = 8
        '
        'driver_install
        '
        Me.driver_install.Location = New System.Drawing.Point(12, 72)
        Me.driver_install.Name = "driver_install"
        Me.driver_install.Size = New System.Drawing.Size(115, 20)
        Me.driver_install.TabIndex = 9
        Me.driver_install.Text = "INF-Datei"
        '
        'Driver_inf
        '
        Me.Driver_inf.Enabled = False
        Me.Driver_inf.Location = New System.Drawing.Point(130, 72)
        Me.Driver_inf.Name = "Driver_inf"
        Me.Driver_inf.Size = New System.Drawing.Size(520, 21)
        Me.Driver_inf.TabIndex = 10
        '
        'Driver_inf_btn
        '
        Me.Driver_inf_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Driver_inf_btn.Enabled = False
        Me.Driver_inf_btn.Image = Global.PrinterInstall.My.Resources.Resources.folder1
        Me.Driver_inf_btn.Location = New System.Drawing.Point(655, 70)
        Me.Driver_inf_btn.Name = "Driver_inf_btn"
        Me.Driver_inf_btn.Size = New System.Drawing.Size(37, 26)
        Me.Driver_inf_btn.TabIndex = 11
        Me.Driver_inf_btn.Text = "..."
        Me.Driver_inf_btn.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 18)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Treibername"
        '
        'Driver_name
        '
        Me.Driver_name.Location = New System.Drawing.Point(130, 102)
        Me.Driver_name.Name = "Driver_name"
        Me.Driver_name.Size = New System.Drawing.Size(240, 21)
        Me.Driver_name.TabIndex = 13
        '
        'Driver_choose_btn
        '
        Me.Driver_choose_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Driver_choose_btn.Image = Global.PrinterInstall.My.Resources.Resources.document_view
        Me.Driver_choose_btn.Location = New System.Drawing.Point(375, 100)
        Me.Driver_choose_btn.Name = "Driver_choose_btn"
        Me.Driver_choose_btn.Size = New System.Drawing.Size(37, 26)
        Me.Driver_choose_btn.TabIndex = 14
        Me.Driver_choose_btn.Text = "..."
        Me.Driver_choose_btn.UseVisualStyleBackColor = True
        '
        'Printer_default
        '
        Me.Printer_default.Location = New System.Drawing.Point(130, 132)
        Me.Printer_default.Name = "Printer_default"
        Me.Printer_default.Size = New System.Drawing.Size(260, 20)
        Me.Printer_default.TabIndex = 15
        Me.Printer_default.Text = "Als Standarddrucker festlegen"
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Image = Global.PrinterInstall.My.Resources.Resources.printer_edit1
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(130, 165)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(170, 26)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "Drucker installieren"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button_ini
        '
        Me.Button_ini.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_ini.Image = Global.PrinterInstall.My.Resources.Resources.disk_blue1
        Me.Button_ini.Location = New System.Drawing.Point(500, 165)
        Me.Button_ini.Name = "Button_ini"
        Me.Button_ini.Size = New System.Drawing.Size(37, 26)
        Me.Button_ini.TabIndex = 17
        Me.Button_ini.Visible = False
        Me.Button_ini.UseVisualStyleBackColor = True
        '
        'Label_INI
        '
        Me.Label_INI.Location = New System.Drawing.Point(545, 168)
        Me.Label_INI.Name = "Label_INI"
        Me.Label_INI.Size = New System.Drawing.Size(200, 18)
        Me.Label_INI.TabIndex = 18
        Me.Label_INI.Text = "INI-Datei neu erstellen"
        Me.Label_INI.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(115, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Drucker"
        '
        'Printer_cbo
        '
        Me.Printer_cbo.Location = New System.Drawing.Point(130, 12)
        Me.Printer_cbo.Name = "Printer_cbo"
        Me.Printer_cbo.Size = New System.Drawing.Size(400, 21)
        Me.Printer_cbo.TabIndex = 1
        Me.Printer_cbo.FormattingEnabled = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 18)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Name der Kopie"
        '
        'Printer_copy_name
        '
        Me.Printer_copy_name.Location = New System.Drawing.Point(130, 42)
        Me.Printer_copy_name.Name = "Printer_copy_name"
        Me.Printer_copy_name.Size = New System.Drawing.Size(240, 21)
        Me.Printer_copy_name.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 18)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Standort"
        '
        'Printer_copy_location
        '
        Me.Printer_copy_location.Location = New System.Drawing.Point(130, 72)
        Me.Printer_copy_location.Name = "Printer_copy_location"
        Me.Printer_copy_location.Size = New System.Drawing.Size(240, 21)
        Me.Printer_copy_location.TabIndex = 5
        '
        'Printer_copy_default
        '
        Me.Printer_copy_default.Location = New System.Drawing.Point(130, 102)
        Me.Printer_copy_default.Name = "Printer_copy_default"
        Me.Printer_copy_default.Size = New System.Drawing.Size(260, 20)
        Me.Printer_copy_default.TabIndex = 6
        Me.Printer_copy_default.Text = "Als Standarddrucker festlegen"
        '
        'Button5
        '
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.Image = Global.PrinterInstall.My.Resources.Resources.printer_edit1
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(130, 135)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(170, 26)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Drucker kopieren"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(115, 18)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Freigabe"
        '
        'connection_share
        '
        Me.connection_share.Location = New System.Drawing.Point(130, 12)
        Me.connection_share.Name = "connection_share"
        Me.connection_share.Size = New System.Drawing.Size(300, 21)
        Me.connection_share.TabIndex = 1
        '
        'Button10
        '
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.Image = Global.PrinterInstall.My.Resources.Resources.form_green_add
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button10.Location = New System.Drawing.Point(440, 10)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(110, 26)
        Me.Button10.TabIndex = 2
        Me.Button10.Text = "Hinzufügen"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'connection_delete_btn
        '
        Me.connection_delete_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.connection_delete_btn.Image = Global.PrinterInstall.My.Resources.Resources.delete21
        Me.connection_delete_btn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.connection_delete_btn.Location = New System.Drawing.Point(555, 10)
        Me.connection_delete_btn.Name = "connection_delete_btn"
        Me.connection_delete_btn.Size = New System.Drawing.Size(110, 26)
        Me.connection_delete_btn.TabIndex = 3
        Me.connection_delete_btn.Text = "Entfernen"
        Me.connection_delete_btn.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 18)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "IP ändern"
        '
        'Port_cbo
        '
        Me.Port_cbo.Location = New System.Drawing.Point(130, 12)
        Me.Port_cbo.Name = "Port_cbo"
        Me.Port_cbo.Size = New System.Drawing.Size(250, 21)
        Me.Port_cbo.TabIndex = 1
        Me.Port_cbo.FormattingEnabled = True
        '
        'Port_IP_old
        '
        Me.Port_IP_old.Location = New System.Drawing.Point(390, 12)
        Me.Port_IP_old.Name = "Port_IP_old"
        Me.Port_IP_old.Size = New System.Drawing.Size(110, 21)
        Me.Port_IP_old.TabIndex = 2
        Me.Port_IP_old.ReadOnly = True
        '
        'Port_IP_new
        '
        Me.Port_IP_new.Location = New System.Drawing.Point(505, 12)
        Me.Port_IP_new.Name = "Port_IP_new"
        Me.Port_IP_new.Size = New System.Drawing.Size(110, 21)
        Me.Port_IP_new.TabIndex = 3
        '
        'Button8
        '
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button8.Image = Global.PrinterInstall.My.Resources.Resources.disk_blue1
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button8.Location = New System.Drawing.Point(620, 10)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(150, 26)
        Me.Button8.TabIndex = 4
        Me.Button8.Text = "IP ändern"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(115, 18)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Port hinzufügen"
        '
        'Port_add_name
        '
        Me.Port_add_name.Location = New System.Drawing.Point(130, 52)
        Me.Port_add_name.Name = "Port_add_name"
        Me.Port_add_name.Size = New System.Drawing.Size(250, 21)
        Me.Port_add_name.TabIndex = 6
        '
        'Port_add_IP
        '
        Me.Port_add_IP.Location = New System.Drawing.Point(390, 52)
        Me.Port_add_IP.Name = "Port_add_IP"
        Me.Port_add_IP.Size = New System.Drawing.Size(110, 21)
        Me.Port_add_IP.TabIndex = 7
        '
        'Button7
        '
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button7.Image = Global.PrinterInstall.My.Resources.Resources.form_green_add
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(620, 50)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(150, 26)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Port hinzufügen"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 95)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(115, 18)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Port löschen"
        '
        'Port_delete_cbo
        '
        Me.Port_delete_cbo.Location = New System.Drawing.Point(130, 92)
        Me.Port_delete_cbo.Name = "Port_delete_cbo"
        Me.Port_delete_cbo.Size = New System.Drawing.Size(250, 21)
        Me.Port_delete_cbo.TabIndex = 10
        Me.Port_delete_cbo.FormattingEnabled = True
        '
        'Button6
        '
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.Image = Global.PrinterInstall.My.Resources.Resources.delete2
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(620, 90)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(150, 26)
        Me.Button6.TabIndex = 11
        Me.Button6.Text = "Port löschen"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 18)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Port ändern"
        '
        'printer_port_change_cbo
        '
        Me.printer_port_change_cbo.Location = New System.Drawing.Point(130, 12)
        Me.printer_port_change_cbo.Name = "printer_port_change_cbo"
        Me.printer_port_change_cbo.Size = New System.Drawing.Size(250, 21)
        Me.printer_port_change_cbo.TabIndex = 1
        Me.printer_port_change_cbo.FormattingEnabled = True
        '
        'Printer_port_old
        '
        Me.Printer_port_old.Location = New System.Drawing.Point(390, 12)
        Me.Printer_port_old.Name = "Printer_port_old"
        Me.Printer_port_old.Size = New System.Drawing.Size(110, 21)
        Me.Printer_port_old.TabIndex = 2
        Me.Printer_port_old.ReadOnly = True
        '
        'Printer_Port_new_cbo
        '
        Me.Printer_Port_new_cbo.Location = New System.Drawing.Point(505, 12)
        Me.Printer_Port_new_cbo.Name = "Printer_Port_new_cbo"
        Me.Printer_Port_new_cbo.Size = New System.Drawing.Size(110, 21)
        Me.Printer_Port_new_cbo.TabIndex = 3
        Me.Printer_Port_new_cbo.FormattingEnabled = True
        '
        'Printer_port_change_btn
        '
        Me.Printer_port_change_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Printer_port_change_btn.Image = Global.PrinterInstall.My.Resources.Resources.disk_blue1
        Me.Printer_port_change_btn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Printer_port_change_btn.Location = New System.Drawing.Point(620, 10)
        Me.Printer_port_change_btn.Name = "Printer_port_change_btn"
        Me.Printer_port_change_btn.Size = New System.Drawing.Size(150, 26)
        Me.Printer_port_change_btn.TabIndex = 4
        Me.Printer_port_change_btn.Text = "Port ändern"
        Me.Printer_port_change_btn.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 55)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 18)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Umbenennen"
        '
        'printers_rename_cbo
        '
        Me.printers_rename_cbo.Location = New System.Drawing.Point(130, 52)
        Me.printers_rename_cbo.Name = "printers_rename_cbo"
        Me.printers_rename_cbo.Size = New System.Drawing.Size(250, 21)
        Me.printers_rename_cbo.TabIndex = 6
        Me.printers_rename_cbo.FormattingEnabled = True
        '
        'printer_rename_tb
        '
        Me.printer_rename_tb.Location = New System.Drawing.Point(390, 52)
        Me.printer_rename_tb.Name = "printer_rename_tb"
        Me.printer_rename_tb.Size = New System.Drawing.Size(225, 21)
        Me.printer_rename_tb.TabIndex = 7
        '
        'Button9
        '
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button9.Image = Global.PrinterInstall.My.Resources.Resources.printer_edit
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button9.Location = New System.Drawing.Point(620, 50)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(150, 26)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Umbenennen"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 95)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(115, 18)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Löschen"
        '
        'Printers_cbo
        '
        Me.Printers_cbo.Location = New System.Drawing.Point(130, 92)
        Me.Printers_cbo.Name = "Printers_cbo"
        Me.Printers_cbo.Size = New System.Drawing.Size(250, 21)
        Me.Printers_cbo.TabIndex = 10
        Me.Printers_cbo.FormattingEnabled = True
        '
        'Printer_delete_btn
        '
        Me.Printer_delete_btn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Printer_delete_btn.Image = Global.PrinterInstall.My.Resources.Resources.delete2
        Me.Printer_delete_btn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Printer_delete_btn.Location = New System.Drawing.Point(620, 90)
        Me.Printer_delete_btn.Name = "Printer_delete_btn"
        Me.Printer_delete_btn.Size = New System.Drawing.Size(150, 26)
        Me.Printer_delete_btn.TabIndex = 11
        Me.Printer_delete_btn.Text = "Drucker löschen"
        Me.Printer_delete_btn.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Location = New System.Drawing.Point(12, 280)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(796, 280)
        Me.DataGridView1.TabIndex = 7
        '
        'Status
        '
        Me.Status.Location = New System.Drawing.Point(12, 568)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(796, 20)
        Me.Status.TabIndex = 8
        Me.Status.ForeColor = System.Drawing.Color.Navy
        '
        'Status_Fehler
        '
        Me.Status_Fehler.Location = New System.Drawing.Point(12, 590)
        Me.Status_Fehler.Name = "Status_Fehler"
        Me.Status_Fehler.Size = New System.Drawing.Size(796, 40)
        Me.Status_Fehler.TabIndex = 9
        Me.Status_Fehler.ForeColor = System.Drawing.Color.Red
        '
        'Label_version
        '
        Me.Label_version.Location = New System.Drawing.Point(760, 632)
        Me.Label_version.Name = "Label_version"
        Me.Label_version.Size = New System.Drawing.Size(48, 16)
        Me.Label_version.TabIndex = 10
        Me.Label_version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer_status_ausblenden
        '
        Me.Timer_status_ausblenden.Interval = 2000
        '
        'start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 650)
        Me.Controls.Add(Me.Label_version)
        Me.Controls.Add(Me.Status_Fehler)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.UAC_btn)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Remote_Computer)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "start"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PrinterInstall"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents Remote_Computer As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents UAC_btn As Button
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents Label1 As Label
    Friend WithEvents Portname As TextBox
    Friend WithEvents Port_choose_btn As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents PortIP As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Printer_name As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Printer_location As TextBox
    Friend WithEvents driver_install As CheckBox
    Friend WithEvents Driver_inf As TextBox
    Friend WithEvents Driver_inf_btn As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Driver_name As TextBox
    Friend WithEvents Driver_choose_btn As Button
    Friend WithEvents Printer_default As CheckBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Button_ini As Button
    Friend WithEvents Label_INI As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Printer_cbo As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Printer_copy_name As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Printer_copy_location As TextBox
    Friend WithEvents Printer_copy_default As CheckBox
    Friend WithEvents Button5 As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents connection_share As TextBox
    Friend WithEvents Button10 As Button
    Friend WithEvents connection_delete_btn As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents Port_cbo As ComboBox
    Friend WithEvents Port_IP_old As TextBox
    Friend WithEvents Port_IP_new As TextBox
    Friend WithEvents Button8 As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents Port_add_name As TextBox
    Friend WithEvents Port_add_IP As TextBox
    Friend WithEvents Button7 As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Port_delete_cbo As ComboBox
    Friend WithEvents Button6 As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents printer_port_change_cbo As ComboBox
    Friend WithEvents Printer_port_old As TextBox
    Friend WithEvents Printer_Port_new_cbo As ComboBox
    Friend WithEvents Printer_port_change_btn As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents printers_rename_cbo As ComboBox
    Friend WithEvents printer_rename_tb As TextBox
    Friend WithEvents Button9 As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents Printers_cbo As ComboBox
    Friend WithEvents Printer_delete_btn As Button
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Status As Label
    Friend WithEvents Status_Fehler As Label
    Friend WithEvents Label_version As Label
    Friend WithEvents Timer_status_ausblenden As Timer
End Class
