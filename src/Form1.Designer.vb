Partial Class Form1
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Grolr = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Checl = New System.Windows.Forms.CheckBox()
        Me.Butlr = New System.Windows.Forms.Button()
        Me.Chetozx = New System.Windows.Forms.CheckBox()
        Me.Butdel = New System.Windows.Forms.Button()
        Me.Butedt = New System.Windows.Forms.Button()
        Me.Butsav = New System.Windows.Forms.Button()
        Me.Grid2 = New FlexCell.Grid()
        Me.Grobm = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Buttj = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Comtj = New System.Windows.Forms.ComboBox()
        Me.Butexi = New System.Windows.Forms.Button()
        Me.Texbt = New System.Windows.Forms.TextBox()
        Me.Grosx = New System.Windows.Forms.GroupBox()
        Me.Butsx = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Radand = New System.Windows.Forms.RadioButton()
        Me.Rador = New System.Windows.Forms.RadioButton()
        Me.Che3 = New System.Windows.Forms.CheckBox()
        Me.Comvu3 = New System.Windows.Forms.ComboBox()
        Me.Comgx3 = New System.Windows.Forms.ComboBox()
        Me.Comxm3 = New System.Windows.Forms.ComboBox()
        Me.Che2 = New System.Windows.Forms.CheckBox()
        Me.Comvu2 = New System.Windows.Forms.ComboBox()
        Me.Comgx2 = New System.Windows.Forms.ComboBox()
        Me.Comxm2 = New System.Windows.Forms.ComboBox()
        Me.Che1 = New System.Windows.Forms.CheckBox()
        Me.Comvu1 = New System.Windows.Forms.ComboBox()
        Me.Comgx1 = New System.Windows.Forms.ComboBox()
        Me.Comxm1 = New System.Windows.Forms.ComboBox()
        Me.Grid1 = New FlexCell.Grid()
        Me.Butall = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Cheref = New System.Windows.Forms.CheckBox()
        Me.Chetolr = New System.Windows.Forms.CheckBox()
        Me.Texsl = New System.Windows.Forms.TextBox()
        Me.Chetex = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Butf = New System.Windows.Forms.Button()
        Me.Chezpa = New System.Windows.Forms.CheckBox()
        Me.Comzp2 = New System.Windows.Forms.ComboBox()
        Me.Comzp1 = New System.Windows.Forms.ComboBox()
        Me.Comsel = New System.Windows.Forms.ComboBox()
        Me.Texsr = New System.Windows.Forms.TextBox()
        Me.Texleft = New System.Windows.Forms.TextBox()
        Me.Textop = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Picold = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Butsize = New System.Windows.Forms.Button()
        Me.Texcjh = New System.Windows.Forms.TextBox()
        Me.Labsh2 = New System.Windows.Forms.Label()
        Me.Labsh1 = New System.Windows.Forms.Label()
        Me.Radfs2 = New System.Windows.Forms.RadioButton()
        Me.Radfs1 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumD1 = New System.Windows.Forms.NumericUpDown()
        Me.Texsrow = New System.Windows.Forms.TextBox()
        Me.Texcjw = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape5 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Butjczp = New System.Windows.Forms.Button()
        Me.Butpzsv = New System.Windows.Forms.Button()
        Me.Comzpgs = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Texqbm = New System.Windows.Forms.TextBox()
        Me.Cheand2 = New System.Windows.Forms.CheckBox()
        Me.Comf1 = New System.Windows.Forms.ComboBox()
        Me.Comf2 = New System.Windows.Forms.ComboBox()
        Me.Labfile = New System.Windows.Forms.Label()
        Me.Comml2 = New System.Windows.Forms.ComboBox()
        Me.Comml1 = New System.Windows.Forms.ComboBox()
        Me.Cheml2 = New System.Windows.Forms.CheckBox()
        Me.Cheml1 = New System.Windows.Forms.CheckBox()
        Me.Butll = New System.Windows.Forms.Button()
        Me.Texml = New System.Windows.Forms.TextBox()
        Me.Labdir = New System.Windows.Forms.Label()
        Me.Rad2 = New System.Windows.Forms.RadioButton()
        Me.Rad1 = New System.Windows.Forms.RadioButton()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Cheand1 = New System.Windows.Forms.CheckBox()
        Me.Texfile = New System.Windows.Forms.TextBox()
        Me.picView = New System.Windows.Forms.PictureBox()
        Me.Picsave = New System.Windows.Forms.PictureBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Rec2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Piccut = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.wjMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.xjMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.退出XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TtMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PtMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TositeMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZcMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ATMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToLab1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labpath = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dailog = New System.Windows.Forms.FolderBrowserDialog()
        Me.Fd = New System.Windows.Forms.FontDialog()
        Me.mdbMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Grolr.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Grobm.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Grosx.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.Picold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumD1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picsave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Piccut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Grolr)
        Me.TabPage1.Controls.Add(Me.Grobm)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Grolr
        '
        resources.ApplyResources(Me.Grolr, "Grolr")
        Me.Grolr.Controls.Add(Me.GroupBox1)
        Me.Grolr.Controls.Add(Me.Grid2)
        Me.Grolr.Name = "Grolr"
        Me.Grolr.TabStop = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Checl)
        Me.GroupBox1.Controls.Add(Me.Butlr)
        Me.GroupBox1.Controls.Add(Me.Chetozx)
        Me.GroupBox1.Controls.Add(Me.Butdel)
        Me.GroupBox1.Controls.Add(Me.Butedt)
        Me.GroupBox1.Controls.Add(Me.Butsav)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Checl
        '
        resources.ApplyResources(Me.Checl, "Checl")
        Me.Checl.Name = "Checl"
        Me.Checl.UseVisualStyleBackColor = True
        '
        'Butlr
        '
        resources.ApplyResources(Me.Butlr, "Butlr")
        Me.Butlr.Name = "Butlr"
        Me.Butlr.UseVisualStyleBackColor = True
        '
        'Chetozx
        '
        resources.ApplyResources(Me.Chetozx, "Chetozx")
        Me.Chetozx.Name = "Chetozx"
        Me.Chetozx.UseVisualStyleBackColor = True
        '
        'Butdel
        '
        resources.ApplyResources(Me.Butdel, "Butdel")
        Me.Butdel.Name = "Butdel"
        Me.Butdel.UseVisualStyleBackColor = True
        '
        'Butedt
        '
        resources.ApplyResources(Me.Butedt, "Butedt")
        Me.Butedt.Name = "Butedt"
        Me.Butedt.UseVisualStyleBackColor = True
        '
        'Butsav
        '
        resources.ApplyResources(Me.Butsav, "Butsav")
        Me.Butsav.Name = "Butsav"
        Me.Butsav.UseVisualStyleBackColor = True
        '
        'Grid2
        '
        resources.ApplyResources(Me.Grid2, "Grid2")
        Me.Grid2.CheckedImage = CType(resources.GetObject("Grid2.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid2.DefaultFont = New System.Drawing.Font("宋体", 10.5!)
        Me.Grid2.EnterKeyMoveTo = FlexCell.MoveToEnum.NextRow
        Me.Grid2.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid2.Name = "Grid2"
        Me.Grid2.UncheckedImage = CType(resources.GetObject("Grid2.UncheckedImage"), System.Drawing.Bitmap)
        '
        'Grobm
        '
        resources.ApplyResources(Me.Grobm, "Grobm")
        Me.Grobm.Controls.Add(Me.GroupBox2)
        Me.Grobm.Controls.Add(Me.Butexi)
        Me.Grobm.Controls.Add(Me.Texbt)
        Me.Grobm.Controls.Add(Me.Grosx)
        Me.Grobm.Controls.Add(Me.Grid1)
        Me.Grobm.Controls.Add(Me.Butall)
        Me.Grobm.Name = "Grobm"
        Me.Grobm.TabStop = False
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Buttj)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Comtj)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Buttj
        '
        resources.ApplyResources(Me.Buttj, "Buttj")
        Me.Buttj.Name = "Buttj"
        Me.Buttj.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Comtj
        '
        Me.Comtj.FormattingEnabled = True
        resources.ApplyResources(Me.Comtj, "Comtj")
        Me.Comtj.Name = "Comtj"
        '
        'Butexi
        '
        resources.ApplyResources(Me.Butexi, "Butexi")
        Me.Butexi.Name = "Butexi"
        Me.Butexi.UseVisualStyleBackColor = True
        '
        'Texbt
        '
        resources.ApplyResources(Me.Texbt, "Texbt")
        Me.Texbt.Name = "Texbt"
        '
        'Grosx
        '
        resources.ApplyResources(Me.Grosx, "Grosx")
        Me.Grosx.Controls.Add(Me.Butsx)
        Me.Grosx.Controls.Add(Me.Label2)
        Me.Grosx.Controls.Add(Me.Radand)
        Me.Grosx.Controls.Add(Me.Rador)
        Me.Grosx.Controls.Add(Me.Che3)
        Me.Grosx.Controls.Add(Me.Comvu3)
        Me.Grosx.Controls.Add(Me.Comgx3)
        Me.Grosx.Controls.Add(Me.Comxm3)
        Me.Grosx.Controls.Add(Me.Che2)
        Me.Grosx.Controls.Add(Me.Comvu2)
        Me.Grosx.Controls.Add(Me.Comgx2)
        Me.Grosx.Controls.Add(Me.Comxm2)
        Me.Grosx.Controls.Add(Me.Che1)
        Me.Grosx.Controls.Add(Me.Comvu1)
        Me.Grosx.Controls.Add(Me.Comgx1)
        Me.Grosx.Controls.Add(Me.Comxm1)
        Me.Grosx.Name = "Grosx"
        Me.Grosx.TabStop = False
        '
        'Butsx
        '
        resources.ApplyResources(Me.Butsx, "Butsx")
        Me.Butsx.Name = "Butsx"
        Me.Butsx.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Radand
        '
        resources.ApplyResources(Me.Radand, "Radand")
        Me.Radand.Name = "Radand"
        Me.Radand.TabStop = True
        Me.Radand.UseVisualStyleBackColor = True
        '
        'Rador
        '
        resources.ApplyResources(Me.Rador, "Rador")
        Me.Rador.Name = "Rador"
        Me.Rador.TabStop = True
        Me.Rador.UseVisualStyleBackColor = True
        '
        'Che3
        '
        resources.ApplyResources(Me.Che3, "Che3")
        Me.Che3.Name = "Che3"
        Me.Che3.UseVisualStyleBackColor = True
        '
        'Comvu3
        '
        Me.Comvu3.FormattingEnabled = True
        resources.ApplyResources(Me.Comvu3, "Comvu3")
        Me.Comvu3.Name = "Comvu3"
        '
        'Comgx3
        '
        Me.Comgx3.FormattingEnabled = True
        resources.ApplyResources(Me.Comgx3, "Comgx3")
        Me.Comgx3.Name = "Comgx3"
        '
        'Comxm3
        '
        Me.Comxm3.FormattingEnabled = True
        resources.ApplyResources(Me.Comxm3, "Comxm3")
        Me.Comxm3.Name = "Comxm3"
        '
        'Che2
        '
        resources.ApplyResources(Me.Che2, "Che2")
        Me.Che2.Name = "Che2"
        Me.Che2.UseVisualStyleBackColor = True
        '
        'Comvu2
        '
        Me.Comvu2.FormattingEnabled = True
        resources.ApplyResources(Me.Comvu2, "Comvu2")
        Me.Comvu2.Name = "Comvu2"
        '
        'Comgx2
        '
        Me.Comgx2.FormattingEnabled = True
        resources.ApplyResources(Me.Comgx2, "Comgx2")
        Me.Comgx2.Name = "Comgx2"
        '
        'Comxm2
        '
        Me.Comxm2.FormattingEnabled = True
        resources.ApplyResources(Me.Comxm2, "Comxm2")
        Me.Comxm2.Name = "Comxm2"
        '
        'Che1
        '
        resources.ApplyResources(Me.Che1, "Che1")
        Me.Che1.Name = "Che1"
        Me.Che1.UseVisualStyleBackColor = True
        '
        'Comvu1
        '
        Me.Comvu1.FormattingEnabled = True
        resources.ApplyResources(Me.Comvu1, "Comvu1")
        Me.Comvu1.Name = "Comvu1"
        '
        'Comgx1
        '
        Me.Comgx1.FormattingEnabled = True
        resources.ApplyResources(Me.Comgx1, "Comgx1")
        Me.Comgx1.Name = "Comgx1"
        '
        'Comxm1
        '
        Me.Comxm1.FormattingEnabled = True
        resources.ApplyResources(Me.Comxm1, "Comxm1")
        Me.Comxm1.Name = "Comxm1"
        '
        'Grid1
        '
        resources.ApplyResources(Me.Grid1, "Grid1")
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid1.DisplayRowNumber = True
        Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid1.Name = "Grid1"
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'Butall
        '
        resources.ApplyResources(Me.Butall, "Butall")
        Me.Butall.Name = "Butall"
        Me.Butall.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.picView)
        Me.TabPage2.Controls.Add(Me.Picsave)
        Me.TabPage2.Controls.Add(Me.ShapeContainer1)
        Me.TabPage2.Controls.Add(Me.Piccut)
        Me.TabPage2.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.GroupBox6)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Controls.Add(Me.Cheref)
        Me.GroupBox6.Controls.Add(Me.Chetolr)
        Me.GroupBox6.Controls.Add(Me.Texsl)
        Me.GroupBox6.Controls.Add(Me.Chetex)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.Button5)
        Me.GroupBox6.Controls.Add(Me.Button4)
        Me.GroupBox6.Controls.Add(Me.Button6)
        Me.GroupBox6.Controls.Add(Me.Button3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'Cheref
        '
        resources.ApplyResources(Me.Cheref, "Cheref")
        Me.Cheref.Name = "Cheref"
        Me.Cheref.UseVisualStyleBackColor = True
        '
        'Chetolr
        '
        resources.ApplyResources(Me.Chetolr, "Chetolr")
        Me.Chetolr.Name = "Chetolr"
        Me.Chetolr.UseVisualStyleBackColor = True
        '
        'Texsl
        '
        Me.Texsl.BackColor = System.Drawing.SystemColors.ScrollBar
        resources.ApplyResources(Me.Texsl, "Texsl")
        Me.Texsl.Name = "Texsl"
        '
        'Chetex
        '
        resources.ApplyResources(Me.Chetex, "Chetex")
        Me.Chetex.Name = "Chetex"
        Me.Chetex.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Butf)
        Me.GroupBox7.Controls.Add(Me.Chezpa)
        Me.GroupBox7.Controls.Add(Me.Comzp2)
        Me.GroupBox7.Controls.Add(Me.Comzp1)
        Me.GroupBox7.Controls.Add(Me.Comsel)
        Me.GroupBox7.Controls.Add(Me.Texsr)
        Me.GroupBox7.Controls.Add(Me.Texleft)
        Me.GroupBox7.Controls.Add(Me.Textop)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'Butf
        '
        Me.Butf.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.Butf, "Butf")
        Me.Butf.ForeColor = System.Drawing.Color.Yellow
        Me.Butf.Name = "Butf"
        Me.Butf.UseVisualStyleBackColor = False
        '
        'Chezpa
        '
        resources.ApplyResources(Me.Chezpa, "Chezpa")
        Me.Chezpa.Name = "Chezpa"
        Me.Chezpa.UseVisualStyleBackColor = True
        '
        'Comzp2
        '
        Me.Comzp2.FormattingEnabled = True
        resources.ApplyResources(Me.Comzp2, "Comzp2")
        Me.Comzp2.Name = "Comzp2"
        '
        'Comzp1
        '
        Me.Comzp1.FormattingEnabled = True
        resources.ApplyResources(Me.Comzp1, "Comzp1")
        Me.Comzp1.Name = "Comzp1"
        '
        'Comsel
        '
        Me.Comsel.FormattingEnabled = True
        resources.ApplyResources(Me.Comsel, "Comsel")
        Me.Comsel.Name = "Comsel"
        '
        'Texsr
        '
        resources.ApplyResources(Me.Texsr, "Texsr")
        Me.Texsr.Name = "Texsr"
        '
        'Texleft
        '
        resources.ApplyResources(Me.Texleft, "Texleft")
        Me.Texleft.Name = "Texleft"
        '
        'Textop
        '
        resources.ApplyResources(Me.Textop, "Textop")
        Me.Textop.Name = "Textop"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Picold)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Butsize)
        Me.GroupBox5.Controls.Add(Me.Texcjh)
        Me.GroupBox5.Controls.Add(Me.Labsh2)
        Me.GroupBox5.Controls.Add(Me.Labsh1)
        Me.GroupBox5.Controls.Add(Me.Radfs2)
        Me.GroupBox5.Controls.Add(Me.Radfs1)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.NumD1)
        Me.GroupBox5.Controls.Add(Me.Texsrow)
        Me.GroupBox5.Controls.Add(Me.Texcjw)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.ShapeContainer3)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'Picold
        '
        Me.Picold.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Picold, "Picold")
        Me.Picold.Name = "Picold"
        Me.Picold.TabStop = False
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Butsize
        '
        resources.ApplyResources(Me.Butsize, "Butsize")
        Me.Butsize.Name = "Butsize"
        Me.Butsize.UseVisualStyleBackColor = True
        '
        'Texcjh
        '
        resources.ApplyResources(Me.Texcjh, "Texcjh")
        Me.Texcjh.Name = "Texcjh"
        '
        'Labsh2
        '
        resources.ApplyResources(Me.Labsh2, "Labsh2")
        Me.Labsh2.Name = "Labsh2"
        '
        'Labsh1
        '
        resources.ApplyResources(Me.Labsh1, "Labsh1")
        Me.Labsh1.Name = "Labsh1"
        '
        'Radfs2
        '
        resources.ApplyResources(Me.Radfs2, "Radfs2")
        Me.Radfs2.Name = "Radfs2"
        Me.Radfs2.TabStop = True
        Me.Radfs2.UseVisualStyleBackColor = True
        '
        'Radfs1
        '
        resources.ApplyResources(Me.Radfs1, "Radfs1")
        Me.Radfs1.Name = "Radfs1"
        Me.Radfs1.TabStop = True
        Me.Radfs1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'NumD1
        '
        resources.ApplyResources(Me.NumD1, "NumD1")
        Me.NumD1.Name = "NumD1"
        '
        'Texsrow
        '
        resources.ApplyResources(Me.Texsrow, "Texsrow")
        Me.Texsrow.Name = "Texsrow"
        '
        'Texcjw
        '
        resources.ApplyResources(Me.Texcjw, "Texcjw")
        Me.Texcjw.Name = "Texcjw"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'ShapeContainer3
        '
        resources.ApplyResources(Me.ShapeContainer3, "ShapeContainer3")
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape5, Me.LineShape4, Me.LineShape3})
        Me.ShapeContainer3.TabStop = False
        '
        'LineShape5
        '
        resources.ApplyResources(Me.LineShape5, "LineShape5")
        Me.LineShape5.Name = "LineShape5"
        '
        'LineShape4
        '
        resources.ApplyResources(Me.LineShape4, "LineShape4")
        Me.LineShape4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LineShape4.Name = "LineShape4"
        '
        'LineShape3
        '
        resources.ApplyResources(Me.LineShape3, "LineShape3")
        Me.LineShape3.Name = "LineShape3"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Butjczp)
        Me.GroupBox4.Controls.Add(Me.Butpzsv)
        Me.GroupBox4.Controls.Add(Me.Comzpgs)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Texqbm)
        Me.GroupBox4.Controls.Add(Me.Cheand2)
        Me.GroupBox4.Controls.Add(Me.Comf1)
        Me.GroupBox4.Controls.Add(Me.Comf2)
        Me.GroupBox4.Controls.Add(Me.Labfile)
        Me.GroupBox4.Controls.Add(Me.Comml2)
        Me.GroupBox4.Controls.Add(Me.Comml1)
        Me.GroupBox4.Controls.Add(Me.Cheml2)
        Me.GroupBox4.Controls.Add(Me.Cheml1)
        Me.GroupBox4.Controls.Add(Me.Butll)
        Me.GroupBox4.Controls.Add(Me.Texml)
        Me.GroupBox4.Controls.Add(Me.Labdir)
        Me.GroupBox4.Controls.Add(Me.Rad2)
        Me.GroupBox4.Controls.Add(Me.Rad1)
        Me.GroupBox4.Controls.Add(Me.ShapeContainer2)
        Me.GroupBox4.Controls.Add(Me.Cheand1)
        Me.GroupBox4.Controls.Add(Me.Texfile)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Butjczp
        '
        resources.ApplyResources(Me.Butjczp, "Butjczp")
        Me.Butjczp.Name = "Butjczp"
        Me.Butjczp.UseVisualStyleBackColor = True
        '
        'Butpzsv
        '
        resources.ApplyResources(Me.Butpzsv, "Butpzsv")
        Me.Butpzsv.Name = "Butpzsv"
        Me.Butpzsv.UseVisualStyleBackColor = True
        '
        'Comzpgs
        '
        Me.Comzpgs.FormattingEnabled = True
        resources.ApplyResources(Me.Comzpgs, "Comzpgs")
        Me.Comzpgs.Name = "Comzpgs"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Texqbm
        '
        resources.ApplyResources(Me.Texqbm, "Texqbm")
        Me.Texqbm.Name = "Texqbm"
        '
        'Cheand2
        '
        resources.ApplyResources(Me.Cheand2, "Cheand2")
        Me.Cheand2.Name = "Cheand2"
        Me.Cheand2.UseVisualStyleBackColor = True
        '
        'Comf1
        '
        Me.Comf1.FormattingEnabled = True
        resources.ApplyResources(Me.Comf1, "Comf1")
        Me.Comf1.Name = "Comf1"
        '
        'Comf2
        '
        Me.Comf2.FormattingEnabled = True
        resources.ApplyResources(Me.Comf2, "Comf2")
        Me.Comf2.Name = "Comf2"
        '
        'Labfile
        '
        resources.ApplyResources(Me.Labfile, "Labfile")
        Me.Labfile.Name = "Labfile"
        '
        'Comml2
        '
        Me.Comml2.FormattingEnabled = True
        resources.ApplyResources(Me.Comml2, "Comml2")
        Me.Comml2.Name = "Comml2"
        '
        'Comml1
        '
        Me.Comml1.FormattingEnabled = True
        resources.ApplyResources(Me.Comml1, "Comml1")
        Me.Comml1.Name = "Comml1"
        '
        'Cheml2
        '
        resources.ApplyResources(Me.Cheml2, "Cheml2")
        Me.Cheml2.Name = "Cheml2"
        Me.Cheml2.UseVisualStyleBackColor = True
        '
        'Cheml1
        '
        resources.ApplyResources(Me.Cheml1, "Cheml1")
        Me.Cheml1.Name = "Cheml1"
        Me.Cheml1.UseVisualStyleBackColor = True
        '
        'Butll
        '
        resources.ApplyResources(Me.Butll, "Butll")
        Me.Butll.Name = "Butll"
        Me.Butll.UseVisualStyleBackColor = True
        '
        'Texml
        '
        resources.ApplyResources(Me.Texml, "Texml")
        Me.Texml.Name = "Texml"
        '
        'Labdir
        '
        resources.ApplyResources(Me.Labdir, "Labdir")
        Me.Labdir.Name = "Labdir"
        '
        'Rad2
        '
        resources.ApplyResources(Me.Rad2, "Rad2")
        Me.Rad2.Name = "Rad2"
        Me.Rad2.TabStop = True
        Me.Rad2.UseVisualStyleBackColor = True
        '
        'Rad1
        '
        resources.ApplyResources(Me.Rad1, "Rad1")
        Me.Rad1.Name = "Rad1"
        Me.Rad1.TabStop = True
        Me.Rad1.UseVisualStyleBackColor = True
        '
        'ShapeContainer2
        '
        resources.ApplyResources(Me.ShapeContainer2, "ShapeContainer2")
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape2, Me.LineShape1})
        Me.ShapeContainer2.TabStop = False
        '
        'LineShape2
        '
        resources.ApplyResources(Me.LineShape2, "LineShape2")
        Me.LineShape2.Name = "LineShape2"
        '
        'LineShape1
        '
        resources.ApplyResources(Me.LineShape1, "LineShape1")
        Me.LineShape1.Name = "LineShape1"
        '
        'Cheand1
        '
        resources.ApplyResources(Me.Cheand1, "Cheand1")
        Me.Cheand1.Name = "Cheand1"
        Me.Cheand1.UseVisualStyleBackColor = True
        '
        'Texfile
        '
        resources.ApplyResources(Me.Texfile, "Texfile")
        Me.Texfile.Name = "Texfile"
        '
        'picView
        '
        resources.ApplyResources(Me.picView, "picView")
        Me.picView.Name = "picView"
        Me.picView.TabStop = False
        '
        'Picsave
        '
        resources.ApplyResources(Me.Picsave, "Picsave")
        Me.Picsave.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Picsave.Name = "Picsave"
        Me.Picsave.TabStop = False
        '
        'ShapeContainer1
        '
        resources.ApplyResources(Me.ShapeContainer1, "ShapeContainer1")
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Rec2})
        Me.ShapeContainer1.TabStop = False
        '
        'Rec2
        '
        resources.ApplyResources(Me.Rec2, "Rec2")
        Me.Rec2.Name = "Rec2"
        '
        'Piccut
        '
        Me.Piccut.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Piccut, "Piccut")
        Me.Piccut.Name = "Piccut"
        Me.Piccut.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.wjMenu, Me.EdMenuItem, Me.帮助HToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'wjMenu
        '
        Me.wjMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.xjMenu, Me.toolStripSeparator, Me.ExMenuItem, Me.mdbMenuItem, Me.toolStripSeparator1, Me.PrMenuItem, Me.PrvMenuItem, Me.StMenuItem1, Me.toolStripSeparator2, Me.退出XToolStripMenuItem})
        Me.wjMenu.Name = "wjMenu"
        resources.ApplyResources(Me.wjMenu, "wjMenu")
        '
        'xjMenu
        '
        resources.ApplyResources(Me.xjMenu, "xjMenu")
        Me.xjMenu.Name = "xjMenu"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'ExMenuItem
        '
        resources.ApplyResources(Me.ExMenuItem, "ExMenuItem")
        Me.ExMenuItem.Name = "ExMenuItem"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        resources.ApplyResources(Me.toolStripSeparator1, "toolStripSeparator1")
        '
        'PrMenuItem
        '
        resources.ApplyResources(Me.PrMenuItem, "PrMenuItem")
        Me.PrMenuItem.Name = "PrMenuItem"
        '
        'PrvMenuItem
        '
        resources.ApplyResources(Me.PrvMenuItem, "PrvMenuItem")
        Me.PrvMenuItem.Name = "PrvMenuItem"
        '
        'StMenuItem1
        '
        Me.StMenuItem1.Name = "StMenuItem1"
        resources.ApplyResources(Me.StMenuItem1, "StMenuItem1")
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        resources.ApplyResources(Me.toolStripSeparator2, "toolStripSeparator2")
        '
        '退出XToolStripMenuItem
        '
        Me.退出XToolStripMenuItem.Name = "退出XToolStripMenuItem"
        resources.ApplyResources(Me.退出XToolStripMenuItem, "退出XToolStripMenuItem")
        '
        'EdMenuItem
        '
        Me.EdMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TtMenuItem, Me.CtMenuItem, Me.PtMenuItem})
        Me.EdMenuItem.Name = "EdMenuItem"
        resources.ApplyResources(Me.EdMenuItem, "EdMenuItem")
        '
        'TtMenuItem
        '
        resources.ApplyResources(Me.TtMenuItem, "TtMenuItem")
        Me.TtMenuItem.Name = "TtMenuItem"
        '
        'CtMenuItem
        '
        resources.ApplyResources(Me.CtMenuItem, "CtMenuItem")
        Me.CtMenuItem.Name = "CtMenuItem"
        '
        'PtMenuItem
        '
        resources.ApplyResources(Me.PtMenuItem, "PtMenuItem")
        Me.PtMenuItem.Name = "PtMenuItem"
        '
        '帮助HToolStripMenuItem
        '
        Me.帮助HToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpMenu, Me.TositeMenu, Me.ZcMenu, Me.toolStripSeparator5, Me.ATMenu})
        Me.帮助HToolStripMenuItem.Name = "帮助HToolStripMenuItem"
        resources.ApplyResources(Me.帮助HToolStripMenuItem, "帮助HToolStripMenuItem")
        '
        'HelpMenu
        '
        Me.HelpMenu.Name = "HelpMenu"
        resources.ApplyResources(Me.HelpMenu, "HelpMenu")
        '
        'TositeMenu
        '
        Me.TositeMenu.Name = "TositeMenu"
        resources.ApplyResources(Me.TositeMenu, "TositeMenu")
        '
        'ZcMenu
        '
        Me.ZcMenu.Name = "ZcMenu"
        resources.ApplyResources(Me.ZcMenu, "ZcMenu")
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        resources.ApplyResources(Me.toolStripSeparator5, "toolStripSeparator5")
        '
        'ATMenu
        '
        Me.ATMenu.Name = "ATMenu"
        resources.ApplyResources(Me.ATMenu, "ATMenu")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToLab1, Me.labpath})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToLab1
        '
        Me.ToLab1.Name = "ToLab1"
        resources.ApplyResources(Me.ToLab1, "ToLab1")
        '
        'labpath
        '
        Me.labpath.Name = "labpath"
        resources.ApplyResources(Me.labpath, "labpath")
        '
        'Fd
        '
        Me.Fd.ShowColor = True
        '
        'mdbMenuItem
        '
        Me.mdbMenuItem.Name = "mdbMenuItem"
        resources.ApplyResources(Me.mdbMenuItem, "mdbMenuItem")
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.Name = "Form1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Grolr.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Grobm.ResumeLayout(False)
        Me.Grobm.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Grosx.ResumeLayout(False)
        Me.Grosx.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.Picold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumD1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picsave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Piccut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
