<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.brow = New System.Windows.Forms.WebBrowser()
        Me.addr = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lat = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lng = New System.Windows.Forms.TextBox()
        Me.vaiIndirizzo = New System.Windows.Forms.Button()
        Me.vaiCoords = New System.Windows.Forms.Button()
        Me.lon1 = New System.Windows.Forms.TextBox()
        Me.lat1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lon2 = New System.Windows.Forms.TextBox()
        Me.lat2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dist = New System.Windows.Forms.TextBox()
        Me.calc = New System.Windows.Forms.Button()
        Me.param = New System.Windows.Forms.DataGridView()
        Me.zgc1 = New ZedGraph.ZedGraphControl()
        Me.slsel = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.labelq = New System.Windows.Forms.Label()
        Me.fattq = New System.Windows.Forms.NumericUpDown()
        Me.input = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.salvasp = New System.Windows.Forms.SaveFileDialog()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.suolo = New System.Windows.Forms.ComboBox()
        Me.tb1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.spNTC = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.limStEC8 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.sptype = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ec8smorz = New System.Windows.Forms.NumericUpDown()
        Me.damp = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tp2 = New System.Windows.Forms.RadioButton()
        Me.tp1 = New System.Windows.Forms.RadioButton()
        Me.ec8ag = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ec8soil = New System.Windows.Forms.ComboBox()
        Me.Ec8fattq = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.calcEC8 = New System.Windows.Forms.Button()
        Me.adrs = New System.Windows.Forms.Button()
        Me.showEl = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.IDpts = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.alBox = New System.Windows.Forms.TextBox()
        Me.kBox = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        CType(Me.param, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fattq, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.input, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tb1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.ec8smorz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Ec8fattq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'brow
        '
        Me.brow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.brow.IsWebBrowserContextMenuEnabled = False
        Me.brow.Location = New System.Drawing.Point(0, 49)
        Me.brow.MinimumSize = New System.Drawing.Size(20, 20)
        Me.brow.Name = "brow"
        Me.brow.ScriptErrorsSuppressed = True
        Me.brow.ScrollBarsEnabled = False
        Me.brow.Size = New System.Drawing.Size(378, 434)
        Me.brow.TabIndex = 0
        Me.brow.WebBrowserShortcutsEnabled = False
        '
        'addr
        '
        Me.addr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.addr.Location = New System.Drawing.Point(55, 13)
        Me.addr.Name = "addr"
        Me.addr.Size = New System.Drawing.Size(746, 20)
        Me.addr.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Address"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(845, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Latitude"
        '
        'lat
        '
        Me.lat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lat.Location = New System.Drawing.Point(904, 3)
        Me.lat.Name = "lat"
        Me.lat.Size = New System.Drawing.Size(77, 20)
        Me.lat.TabIndex = 3
        Me.lat.Text = "45.82163"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(845, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Longitude"
        '
        'lng
        '
        Me.lng.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lng.Location = New System.Drawing.Point(904, 25)
        Me.lng.Name = "lng"
        Me.lng.Size = New System.Drawing.Size(77, 20)
        Me.lng.TabIndex = 5
        Me.lng.Text = "13.486897"
        '
        'vaiIndirizzo
        '
        Me.vaiIndirizzo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vaiIndirizzo.Location = New System.Drawing.Point(807, 3)
        Me.vaiIndirizzo.Name = "vaiIndirizzo"
        Me.vaiIndirizzo.Size = New System.Drawing.Size(36, 38)
        Me.vaiIndirizzo.TabIndex = 7
        Me.vaiIndirizzo.Text = "Go!"
        Me.vaiIndirizzo.UseVisualStyleBackColor = True
        '
        'vaiCoords
        '
        Me.vaiCoords.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.vaiCoords.Location = New System.Drawing.Point(987, 3)
        Me.vaiCoords.Name = "vaiCoords"
        Me.vaiCoords.Size = New System.Drawing.Size(36, 38)
        Me.vaiCoords.TabIndex = 8
        Me.vaiCoords.Text = "Go!"
        Me.vaiCoords.UseVisualStyleBackColor = True
        '
        'lon1
        '
        Me.lon1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lon1.Location = New System.Drawing.Point(40, 538)
        Me.lon1.Name = "lon1"
        Me.lon1.Size = New System.Drawing.Size(77, 20)
        Me.lon1.TabIndex = 10
        '
        'lat1
        '
        Me.lat1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lat1.Location = New System.Drawing.Point(40, 516)
        Me.lat1.Name = "lat1"
        Me.lat1.Size = New System.Drawing.Size(77, 20)
        Me.lat1.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 532)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Set1"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(122, 532)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Set2"
        '
        'lon2
        '
        Me.lon2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lon2.Location = New System.Drawing.Point(158, 538)
        Me.lon2.Name = "lon2"
        Me.lon2.Size = New System.Drawing.Size(77, 20)
        Me.lon2.TabIndex = 13
        '
        'lat2
        '
        Me.lat2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lat2.Location = New System.Drawing.Point(158, 516)
        Me.lat2.Name = "lat2"
        Me.lat2.Size = New System.Drawing.Size(77, 20)
        Me.lat2.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(242, 520)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Distance km:"
        '
        'dist
        '
        Me.dist.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dist.Location = New System.Drawing.Point(245, 537)
        Me.dist.Name = "dist"
        Me.dist.Size = New System.Drawing.Size(72, 20)
        Me.dist.TabIndex = 16
        '
        'calc
        '
        Me.calc.Location = New System.Drawing.Point(110, 240)
        Me.calc.Name = "calc"
        Me.calc.Size = New System.Drawing.Size(65, 39)
        Me.calc.TabIndex = 17
        Me.calc.Text = "Show spectrum"
        Me.calc.UseVisualStyleBackColor = True
        '
        'param
        '
        Me.param.AllowUserToAddRows = False
        Me.param.AllowUserToDeleteRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.param.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.param.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.param.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.param.ColumnHeadersVisible = False
        Me.param.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.param.Location = New System.Drawing.Point(9, 6)
        Me.param.Name = "param"
        Me.param.RowHeadersVisible = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.param.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.param.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.param.Size = New System.Drawing.Size(92, 154)
        Me.param.TabIndex = 18
        '
        'zgc1
        '
        Me.zgc1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.zgc1.Location = New System.Drawing.Point(590, 61)
        Me.zgc1.Name = "zgc1"
        Me.zgc1.ScrollGrace = 0.0R
        Me.zgc1.ScrollMaxX = 0.0R
        Me.zgc1.ScrollMaxY = 0.0R
        Me.zgc1.ScrollMaxY2 = 0.0R
        Me.zgc1.ScrollMinX = 0.0R
        Me.zgc1.ScrollMinY = 0.0R
        Me.zgc1.ScrollMinY2 = 0.0R
        Me.zgc1.Size = New System.Drawing.Size(433, 448)
        Me.zgc1.TabIndex = 19
        '
        'slsel
        '
        Me.slsel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.slsel.FormattingEnabled = True
        Me.slsel.Items.AddRange(New Object() {"SLO", "SLD", "SLV", "SLC"})
        Me.slsel.Location = New System.Drawing.Point(113, 82)
        Me.slsel.Name = "slsel"
        Me.slsel.Size = New System.Drawing.Size(58, 21)
        Me.slsel.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(110, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Limit state:"
        '
        'labelq
        '
        Me.labelq.AutoSize = True
        Me.labelq.Location = New System.Drawing.Point(110, 123)
        Me.labelq.Name = "labelq"
        Me.labelq.Size = New System.Drawing.Size(46, 13)
        Me.labelq.TabIndex = 22
        Me.labelq.Text = "q factor:"
        '
        'fattq
        '
        Me.fattq.DecimalPlaces = 3
        Me.fattq.Enabled = False
        Me.fattq.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.fattq.Location = New System.Drawing.Point(110, 140)
        Me.fattq.Name = "fattq"
        Me.fattq.Size = New System.Drawing.Size(75, 20)
        Me.fattq.TabIndex = 23
        Me.fattq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.fattq.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'input
        '
        Me.input.AllowUserToAddRows = False
        Me.input.AllowUserToDeleteRows = False
        Me.input.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.input.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.input.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.input.ColumnHeadersVisible = False
        Me.input.Location = New System.Drawing.Point(9, 166)
        Me.input.Name = "input"
        Me.input.RowHeadersVisible = False
        Me.input.Size = New System.Drawing.Size(92, 256)
        Me.input.TabIndex = 24
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(956, 518)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(65, 39)
        Me.Button3.TabIndex = 25
        Me.Button3.Text = "Export spectrum"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'salvasp
        '
        Me.salvasp.DefaultExt = "txt"
        Me.salvasp.Filter = "TXT file|*.txt|CSV file|*.csv"
        Me.salvasp.Title = "Salva spettro..."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(110, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Soil:"
        '
        'suolo
        '
        Me.suolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.suolo.FormattingEnabled = True
        Me.suolo.Items.AddRange(New Object() {"A", "B", "C", "D", "E"})
        Me.suolo.Location = New System.Drawing.Point(113, 31)
        Me.suolo.Name = "suolo"
        Me.suolo.Size = New System.Drawing.Size(58, 21)
        Me.suolo.TabIndex = 26
        '
        'tb1
        '
        Me.tb1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tb1.Controls.Add(Me.TabPage1)
        Me.tb1.Controls.Add(Me.TabPage2)
        Me.tb1.Location = New System.Drawing.Point(384, 39)
        Me.tb1.Name = "tb1"
        Me.tb1.SelectedIndex = 0
        Me.tb1.Size = New System.Drawing.Size(200, 474)
        Me.tb1.TabIndex = 28
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.spNTC)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.suolo)
        Me.TabPage1.Controls.Add(Me.input)
        Me.TabPage1.Controls.Add(Me.calc)
        Me.TabPage1.Controls.Add(Me.param)
        Me.TabPage1.Controls.Add(Me.slsel)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.fattq)
        Me.TabPage1.Controls.Add(Me.labelq)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(192, 448)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "D.M.2008 ITA"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'spNTC
        '
        Me.spNTC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spNTC.FormattingEnabled = True
        Me.spNTC.Items.AddRange(New Object() {"elastic", "inelastic"})
        Me.spNTC.Location = New System.Drawing.Point(110, 199)
        Me.spNTC.Name = "spNTC"
        Me.spNTC.Size = New System.Drawing.Size(75, 21)
        Me.spNTC.TabIndex = 39
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(107, 183)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "Design:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.limStEC8)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.sptype)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.ec8smorz)
        Me.TabPage2.Controls.Add(Me.damp)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.ec8ag)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.ec8soil)
        Me.TabPage2.Controls.Add(Me.Ec8fattq)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.calcEC8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(192, 448)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Eurocode 8"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'limStEC8
        '
        Me.limStEC8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.limStEC8.FormattingEnabled = True
        Me.limStEC8.Items.AddRange(New Object() {"SLO", "SLD", "SLV", "SLC"})
        Me.limStEC8.Location = New System.Drawing.Point(118, 219)
        Me.limStEC8.Name = "limStEC8"
        Me.limStEC8.Size = New System.Drawing.Size(58, 21)
        Me.limStEC8.TabIndex = 38
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(115, 203)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 13)
        Me.Label15.TabIndex = 39
        Me.Label15.Text = "Limit state:"
        '
        'sptype
        '
        Me.sptype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sptype.FormattingEnabled = True
        Me.sptype.Items.AddRange(New Object() {"elastic", "inelastic"})
        Me.sptype.Location = New System.Drawing.Point(15, 219)
        Me.sptype.Name = "sptype"
        Me.sptype.Size = New System.Drawing.Size(92, 21)
        Me.sptype.TabIndex = 37
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 203)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 13)
        Me.Label13.TabIndex = 36
        Me.Label13.Text = "Design:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(115, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "g"
        '
        'ec8smorz
        '
        Me.ec8smorz.DecimalPlaces = 3
        Me.ec8smorz.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.ec8smorz.Location = New System.Drawing.Point(111, 138)
        Me.ec8smorz.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ec8smorz.Name = "ec8smorz"
        Me.ec8smorz.Size = New System.Drawing.Size(67, 20)
        Me.ec8smorz.TabIndex = 34
        Me.ec8smorz.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ec8smorz.Value = New Decimal(New Integer() {5, 0, 0, 131072})
        '
        'damp
        '
        Me.damp.AutoSize = True
        Me.damp.Location = New System.Drawing.Point(111, 121)
        Me.damp.Name = "damp"
        Me.damp.Size = New System.Drawing.Size(75, 13)
        Me.damp.TabIndex = 33
        Me.damp.Text = "Damping ratio:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tp2)
        Me.GroupBox1.Controls.Add(Me.tp1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 121)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(94, 73)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type"
        '
        'tp2
        '
        Me.tp2.AutoSize = True
        Me.tp2.Location = New System.Drawing.Point(13, 48)
        Me.tp2.Name = "tp2"
        Me.tp2.Size = New System.Drawing.Size(58, 17)
        Me.tp2.TabIndex = 1
        Me.tp2.Text = "Type 2"
        Me.tp2.UseVisualStyleBackColor = True
        '
        'tp1
        '
        Me.tp1.AutoSize = True
        Me.tp1.Checked = True
        Me.tp1.Location = New System.Drawing.Point(13, 20)
        Me.tp1.Name = "tp1"
        Me.tp1.Size = New System.Drawing.Size(58, 17)
        Me.tp1.TabIndex = 0
        Me.tp1.TabStop = True
        Me.tp1.Text = "Type 1"
        Me.tp1.UseVisualStyleBackColor = True
        '
        'ec8ag
        '
        Me.ec8ag.Location = New System.Drawing.Point(43, 16)
        Me.ec8ag.Name = "ec8ag"
        Me.ec8ag.Size = New System.Drawing.Size(64, 20)
        Me.ec8ag.TabIndex = 31
        Me.ec8ag.Text = "0.35"
        Me.ec8ag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "ag"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Soil:"
        '
        'ec8soil
        '
        Me.ec8soil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ec8soil.FormattingEnabled = True
        Me.ec8soil.Items.AddRange(New Object() {"A", "B", "C", "D", "E"})
        Me.ec8soil.Location = New System.Drawing.Point(18, 76)
        Me.ec8soil.Name = "ec8soil"
        Me.ec8soil.Size = New System.Drawing.Size(58, 21)
        Me.ec8soil.TabIndex = 28
        '
        'Ec8fattq
        '
        Me.Ec8fattq.DecimalPlaces = 3
        Me.Ec8fattq.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Ec8fattq.Location = New System.Drawing.Point(118, 77)
        Me.Ec8fattq.Name = "Ec8fattq"
        Me.Ec8fattq.Size = New System.Drawing.Size(68, 20)
        Me.Ec8fattq.TabIndex = 25
        Me.Ec8fattq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Ec8fattq.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(118, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "q factor:"
        '
        'calcEC8
        '
        Me.calcEC8.Location = New System.Drawing.Point(113, 260)
        Me.calcEC8.Name = "calcEC8"
        Me.calcEC8.Size = New System.Drawing.Size(65, 39)
        Me.calcEC8.TabIndex = 18
        Me.calcEC8.Text = "Show spectrum"
        Me.calcEC8.UseVisualStyleBackColor = True
        '
        'adrs
        '
        Me.adrs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.adrs.Location = New System.Drawing.Point(885, 518)
        Me.adrs.Name = "adrs"
        Me.adrs.Size = New System.Drawing.Size(65, 39)
        Me.adrs.TabIndex = 29
        Me.adrs.Text = "Plot in ADRS"
        Me.adrs.UseVisualStyleBackColor = True
        '
        'showEl
        '
        Me.showEl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.showEl.Location = New System.Drawing.Point(384, 515)
        Me.showEl.Name = "showEl"
        Me.showEl.Size = New System.Drawing.Size(60, 39)
        Me.showEl.TabIndex = 30
        Me.showEl.Text = "Show elastic"
        Me.showEl.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button4.Location = New System.Drawing.Point(524, 516)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 39)
        Me.Button4.TabIndex = 31
        Me.Button4.Text = "Get a, k"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'IDpts
        '
        Me.IDpts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IDpts.AutoSize = True
        Me.IDpts.Location = New System.Drawing.Point(590, 529)
        Me.IDpts.Name = "IDpts"
        Me.IDpts.Size = New System.Drawing.Size(21, 13)
        Me.IDpts.TabIndex = 32
        Me.IDpts.Text = "ID:"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(703, 519)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(36, 13)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "alpha:"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(703, 540)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 13)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "k:"
        '
        'alBox
        '
        Me.alBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.alBox.Location = New System.Drawing.Point(743, 515)
        Me.alBox.Name = "alBox"
        Me.alBox.Size = New System.Drawing.Size(100, 20)
        Me.alBox.TabIndex = 35
        '
        'kBox
        '
        Me.kBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.kBox.Location = New System.Drawing.Point(743, 537)
        Me.kBox.Name = "kBox"
        Me.kBox.Size = New System.Drawing.Size(100, 20)
        Me.kBox.TabIndex = 36
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(9, 490)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(118, 13)
        Me.LinkLabel1.TabIndex = 37
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "OpenStreetMap license"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 559)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.kBox)
        Me.Controls.Add(Me.alBox)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.IDpts)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.showEl)
        Me.Controls.Add(Me.adrs)
        Me.Controls.Add(Me.zgc1)
        Me.Controls.Add(Me.tb1)
        Me.Controls.Add(Me.dist)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.lon2)
        Me.Controls.Add(Me.lat2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lon1)
        Me.Controls.Add(Me.lat1)
        Me.Controls.Add(Me.vaiCoords)
        Me.Controls.Add(Me.vaiIndirizzo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lng)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lat)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.addr)
        Me.Controls.Add(Me.brow)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(740, 413)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Design Spectra v2.0 - J. Sample (c) 2012-2020"
        CType(Me.param, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fattq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.input, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tb1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.ec8smorz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Ec8fattq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents brow As System.Windows.Forms.WebBrowser
    Friend WithEvents addr As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lat As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lng As System.Windows.Forms.TextBox
    Friend WithEvents vaiIndirizzo As System.Windows.Forms.Button
    Friend WithEvents vaiCoords As System.Windows.Forms.Button
    Friend WithEvents lon1 As System.Windows.Forms.TextBox
    Friend WithEvents lat1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lon2 As System.Windows.Forms.TextBox
    Friend WithEvents lat2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dist As System.Windows.Forms.TextBox
    Friend WithEvents calc As System.Windows.Forms.Button
    Friend WithEvents param As System.Windows.Forms.DataGridView
    Friend WithEvents zgc1 As ZedGraph.ZedGraphControl
    Friend WithEvents slsel As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents labelq As System.Windows.Forms.Label
    Friend WithEvents fattq As System.Windows.Forms.NumericUpDown
    Friend WithEvents input As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents salvasp As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents suolo As System.Windows.Forms.ComboBox
    Friend WithEvents tb1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents calcEC8 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ec8soil As System.Windows.Forms.ComboBox
    Friend WithEvents Ec8fattq As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ec8ag As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tp2 As System.Windows.Forms.RadioButton
    Friend WithEvents tp1 As System.Windows.Forms.RadioButton
    Friend WithEvents ec8smorz As System.Windows.Forms.NumericUpDown
    Friend WithEvents damp As System.Windows.Forms.Label
    Friend WithEvents adrs As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents sptype As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents spNTC As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents showEl As System.Windows.Forms.Button
    Friend WithEvents limStEC8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents IDpts As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents alBox As System.Windows.Forms.TextBox
    Friend WithEvents kBox As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
