Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea9 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend9 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series9 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title9 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim SuperTabColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabColorTable = New DevComponents.DotNetBar.Rendering.SuperTabColorTable()
        Dim SuperTabLinearGradientColorTable5 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim KnobColorTable2 As DevComponents.Instrumentation.KnobColorTable = New DevComponents.Instrumentation.KnobColorTable()
        Dim ChartArea10 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend10 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series10 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title10 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea11 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend11 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series11 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title11 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea12 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend12 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series12 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title12 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea13 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend13 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series13 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Title13 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim SuperTabColorTable6 As DevComponents.DotNetBar.Rendering.SuperTabColorTable = New DevComponents.DotNetBar.Rendering.SuperTabColorTable()
        Dim SuperTabLinearGradientColorTable6 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlResultados = New System.Windows.Forms.TableLayoutPanel()
        Me.txtRes_AngMax = New System.Windows.Forms.TextBox()
        Me.txtRes_Percentil10 = New System.Windows.Forms.TextBox()
        Me.txtRes_Media = New System.Windows.Forms.TextBox()
        Me.txtRes_Max = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtRes_Min = New System.Windows.Forms.TextBox()
        Me.txtRes_AngMin = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.lblResultados = New System.Windows.Forms.Label()
        Me.lblProgresoTest = New System.Windows.Forms.Label()
        Me.BarraDeMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuSalir = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarResultadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GuardarTestsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecuperarTestsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuardarResultadosTodosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuModo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModoContinuoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModoTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTestHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTestVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTestHor_Vert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConexionDispositivos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEjecutarTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEscala = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEscala_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEscala_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEscala_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEscala_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEscala_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEscala_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MostrarPuntosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OcultarTodasLasSeriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrosorDeLíneaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Linea1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Linea2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Linea3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Linea4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarTablaResumenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSobre = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComFotometro = New System.IO.Ports.SerialPort(Me.components)
        Me.ofdAbrirArchivo = New System.Windows.Forms.OpenFileDialog()
        Me.lblUltimaMedidaTomada = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbPuertosFotometro = New System.Windows.Forms.ComboBox()
        Me.btnConectar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudNumVueltasXtest = New System.Windows.Forms.NumericUpDown()
        Me.lblNumVuelta = New System.Windows.Forms.Label()
        Me.btnInicializarFotometro = New System.Windows.Forms.Button()
        Me.btnMedida = New System.Windows.Forms.Button()
        Me.lblNumMedidas = New System.Windows.Forms.Label()
        Me.txtModelo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTension = New System.Windows.Forms.TextBox()
        Me.txtCorriente = New System.Windows.Forms.TextBox()
        Me.txtFechaIni = New System.Windows.Forms.TextBox()
        Me.txtPotencia = New System.Windows.Forms.TextBox()
        Me.txtNumSerie = New System.Windows.Forms.TextBox()
        Me.txtColor = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtFichero = New System.Windows.Forms.TextBox()
        Me.nudDistancia = New System.Windows.Forms.NumericUpDown()
        Me.txtB = New System.Windows.Forms.TextBox()
        Me.txtA = New System.Windows.Forms.TextBox()
        Me.txtTemperatura = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnEmularPasoXcero = New System.Windows.Forms.Button()
        Me.txtIDTest = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtProm_Tvuelta = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtProm_RPM = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtProm_DTipica = New System.Windows.Forms.TextBox()
        Me.labld = New System.Windows.Forms.Label()
        Me.btnPromediarMedidas = New System.Windows.Forms.Button()
        Me.txtProm_Percentil = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtProm_Mediana = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtProm_Media = New System.Windows.Forms.TextBox()
        Me.Media = New System.Windows.Forms.Label()
        Me.txtProm_Min = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtProm_Max = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtProm_NumPtos = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkVisualizarPromedio = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnExportarPromedio = New System.Windows.Forms.Button()
        Me.btnActivarPromedio = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkDesviación = New System.Windows.Forms.CheckBox()
        Me.chkPercentil = New System.Windows.Forms.CheckBox()
        Me.chkMedia = New System.Windows.Forms.CheckBox()
        Me.chkMinima = New System.Windows.Forms.CheckBox()
        Me.chkMaxima = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbnMedia = New System.Windows.Forms.RadioButton()
        Me.rbnMinima = New System.Windows.Forms.RadioButton()
        Me.rbnPercentil = New System.Windows.Forms.RadioButton()
        Me.rbnMaxima = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtObservaciones = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.dgvResultados = New System.Windows.Forms.DataGridView()
        Me.cModo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVer = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNumPtos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMax = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMedia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMediana = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cPercentil = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDesTip = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRPM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTVuelta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCSV = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn()
        Me.cBorrar = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn()
        Me.cTipoTest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chartTest = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pnlProgreso = New System.Windows.Forms.Panel()
        Me.lblPanelInfo = New System.Windows.Forms.Label()
        Me.picPanelInfo = New System.Windows.Forms.PictureBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.Supertabpanel_Horizontal = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lblTituloEjeYpolar = New DevComponents.DotNetBar.LabelX()
        Me.lblTituloEjeXpolar = New System.Windows.Forms.Label()
        Me.pboxLogo = New System.Windows.Forms.PictureBox()
        Me.sTabHorizontal = New DevComponents.DotNetBar.SuperTabItem()
        Me.Supertabpanel_Control = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rbnMovimientoAbsoluto = New System.Windows.Forms.RadioButton()
        Me.rbnMovimientoRelativo = New System.Windows.Forms.RadioButton()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.rbnPaso001grado = New System.Windows.Forms.RadioButton()
        Me.rbnPaso01grado = New System.Windows.Forms.RadioButton()
        Me.btnEnabled = New DevComponents.DotNetBar.ButtonX()
        Me.btnDisabled = New DevComponents.DotNetBar.ButtonX()
        Me.rbnNumPuntos = New System.Windows.Forms.RadioButton()
        Me.rbnPasoConfig = New System.Windows.Forms.RadioButton()
        Me.btnPosicionarMesaEn = New DevComponents.DotNetBar.ButtonX()
        Me.rbnPaso1grado = New System.Windows.Forms.RadioButton()
        Me.btnHome = New DevComponents.DotNetBar.ButtonX()
        Me.btnEstablecerPosicionCeroRelativo = New DevComponents.DotNetBar.ButtonItem()
        Me.btnResetCeroFisico = New DevComponents.DotNetBar.ButtonItem()
        Me.nudIntervaloPaso = New System.Windows.Forms.NumericUpDown()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.btnAvanzarMjog = New DevComponents.DotNetBar.ButtonX()
        Me.btnAvanzarMesa = New DevComponents.DotNetBar.ButtonX()
        Me.btnPararMesa = New DevComponents.DotNetBar.ButtonX()
        Me.lblSegRampa = New System.Windows.Forms.Label()
        Me.btnRetrocederMJog = New DevComponents.DotNetBar.ButtonX()
        Me.btnRetrocederMesa = New DevComponents.DotNetBar.ButtonX()
        Me.btnRetrocede1Grado = New DevComponents.DotNetBar.ButtonX()
        Me.nudNumPasosTest = New DevComponents.Editors.IntegerInput()
        Me.btnAvanza001Grado = New DevComponents.DotNetBar.ButtonX()
        Me.btnAvanza1Grado = New DevComponents.DotNetBar.ButtonX()
        Me.lblVelocidad = New System.Windows.Forms.Label()
        Me.sldVelocidad = New DevComponents.DotNetBar.Controls.Slider()
        Me.btnRetrocede001Grado = New DevComponents.DotNetBar.ButtonX()
        Me.btnRetrocede01Grado = New DevComponents.DotNetBar.ButtonX()
        Me.sldSegundosRampas = New DevComponents.DotNetBar.Controls.Slider()
        Me.btnAvanza01Grado = New DevComponents.DotNetBar.ButtonX()
        Me.lblAnguloAbsoluto = New System.Windows.Forms.Label()
        Me.lnkActualizarPosicionMesa = New System.Windows.Forms.LinkLabel()
        Me.lblAnguloMesa = New System.Windows.Forms.Label()
        Me.kncPosicionMesa = New DevComponents.Instrumentation.KnobControl()
        Me.stabControl = New DevComponents.DotNetBar.SuperTabItem()
        Me.Supertabpanel_Vertical = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.pnlChartV3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ChartVertical3 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.pnlVertInfo = New System.Windows.Forms.Panel()
        Me.pnlInfoIzq = New System.Windows.Forms.Panel()
        Me.chkTestSectorial = New System.Windows.Forms.CheckBox()
        Me.txtTestVertTextoLibre_3 = New System.Windows.Forms.TextBox()
        Me.txtTestVertTextoLibre_2 = New System.Windows.Forms.TextBox()
        Me.txtTestVertTextoLibre_1 = New System.Windows.Forms.TextBox()
        Me.txtColorIALA = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.rbtnTestVert_1 = New System.Windows.Forms.RadioButton()
        Me.rbtnTestVert_3 = New System.Windows.Forms.RadioButton()
        Me.txtColorPosY = New System.Windows.Forms.MaskedTextBox()
        Me.rbtnTestVert_2 = New System.Windows.Forms.RadioButton()
        Me.nudAng_1 = New System.Windows.Forms.NumericUpDown()
        Me.txtColorPosX = New System.Windows.Forms.MaskedTextBox()
        Me.nudAng_2 = New System.Windows.Forms.NumericUpDown()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.nudAng_3 = New System.Windows.Forms.NumericUpDown()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.nudTestVert1_Offset = New System.Windows.Forms.NumericUpDown()
        Me.nudTestVert2_Offset = New System.Windows.Forms.NumericUpDown()
        Me.nudTestVert3_Offset = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPuntero = New System.Windows.Forms.Label()
        Me.pboxColor = New System.Windows.Forms.PictureBox()
        Me.pnlChartV1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ChartVertical1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.pnlChartV2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ChartVertical2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.sTabVertical = New DevComponents.DotNetBar.SuperTabItem()
        Me.lnkColdstart = New System.Windows.Forms.LinkLabel()
        Me.lblInfoActual = New System.Windows.Forms.Label()
        Me.lnkHabilitar = New System.Windows.Forms.LinkLabel()
        Me.btnPararTest = New DevComponents.DotNetBar.ButtonX()
        Me.btnEjecutarTest = New DevComponents.DotNetBar.ButtonX()
        Me.pnlConexiones = New DevComponents.DotNetBar.PanelEx()
        Me.chkModoTest = New System.Windows.Forms.CheckBox()
        Me.lnkRefrescarPuertosCom = New System.Windows.Forms.LinkLabel()
        Me.btnContinuar = New DevComponents.DotNetBar.ButtonX()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmbPuertosMesa = New System.Windows.Forms.ComboBox()
        Me.btnConectarMesa = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.SuperTabItem5 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabItem6 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel4 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.SuperTabControlPanel5 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SuperTabControlPanel6 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.dtabOpciones = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel8 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.rbnInformeEnCandelas = New System.Windows.Forms.RadioButton()
        Me.rbnInformeEnLux = New System.Windows.Forms.RadioButton()
        Me.dtabConfig = New DevComponents.DotNetBar.SuperTabItem()
        Me.etabVisualizacion = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.gboxPolar_Cartesiana = New System.Windows.Forms.GroupBox()
        Me.rbtnVisual_Polar = New System.Windows.Forms.RadioButton()
        Me.rbtnVisual_Cartesiana = New System.Windows.Forms.RadioButton()
        Me.dtabVisualizacion = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel10 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.dtabPromedio = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel9 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.SuperTabItem7 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel7 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.SuperTabItem4 = New DevComponents.DotNetBar.SuperTabItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtTituloPDF = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.btnNmuestras = New System.Windows.Forms.Button()
        Me.btn1muestra = New System.Windows.Forms.Button()
        Me.btnHacerPDFSerieActiva = New System.Windows.Forms.Button()
        Me.pboxEstadoBateria = New System.Windows.Forms.PictureBox()
        Me.btnHacerCSVSerieActiva = New System.Windows.Forms.Button()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.chkVerificarPosicionDestino = New System.Windows.Forms.CheckBox()
        Me.statusBar = New DevComponents.DotNetBar.Metro.MetroStatusBar()
        Me.lblIcoEstadoFotometro = New DevComponents.DotNetBar.LabelItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoEstadoMesa = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblEstadoMesa = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoIN1 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblIN1 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoIN2 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblIN2 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoIN3 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblIN3 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoIN4 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblIN4 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoOUT1 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblOUT1 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoOUT2 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblOUT2 = New DevComponents.DotNetBar.LabelItem()
        Me.sbarIcoEnable = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblEnable = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblVelocidad = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlbPosicion = New DevComponents.DotNetBar.LabelItem()
        Me.sbarlblEstado = New DevComponents.DotNetBar.LabelItem()
        Me.sbarPosicionando = New DevComponents.DotNetBar.ProgressBarItem()
        Me.ComMotor = New System.IO.Ports.SerialPort(Me.components)
        Me.StyleManager1 = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.tooltipAyuda = New DevComponents.DotNetBar.SuperTooltip()
        Me.DataGridViewButtonXColumn1 = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn()
        Me.DataGridViewButtonXColumn2 = New DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn()
        Me.GroupBox1.SuspendLayout()
        Me.pnlResultados.SuspendLayout()
        Me.BarraDeMenu.SuspendLayout()
        CType(Me.nudNumVueltasXtest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDistancia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvResultados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgreso.SuspendLayout()
        CType(Me.picPanelInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.Supertabpanel_Horizontal.SuspendLayout()
        CType(Me.pboxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Supertabpanel_Control.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.nudIntervaloPaso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumPasosTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Supertabpanel_Vertical.SuspendLayout()
        Me.pnlChartV3.SuspendLayout()
        CType(Me.ChartVertical3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVertInfo.SuspendLayout()
        Me.pnlInfoIzq.SuspendLayout()
        CType(Me.nudAng_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAng_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAng_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTestVert1_Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTestVert2_Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudTestVert3_Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlChartV1.SuspendLayout()
        CType(Me.ChartVertical1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlChartV2.SuspendLayout()
        CType(Me.ChartVertical2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConexiones.SuspendLayout()
        Me.SuperTabControlPanel5.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel6.SuspendLayout()
        CType(Me.dtabOpciones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dtabOpciones.SuspendLayout()
        Me.SuperTabControlPanel8.SuspendLayout()
        Me.etabVisualizacion.SuspendLayout()
        Me.gboxPolar_Cartesiana.SuspendLayout()
        Me.SuperTabControlPanel10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pboxEstadoBateria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.pnlResultados)
        Me.GroupBox1.Controls.Add(Me.lblResultados)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'pnlResultados
        '
        resources.ApplyResources(Me.pnlResultados, "pnlResultados")
        Me.pnlResultados.Controls.Add(Me.txtRes_AngMax, 1, 1)
        Me.pnlResultados.Controls.Add(Me.txtRes_Percentil10, 5, 0)
        Me.pnlResultados.Controls.Add(Me.txtRes_Media, 5, 1)
        Me.pnlResultados.Controls.Add(Me.txtRes_Max, 1, 0)
        Me.pnlResultados.Controls.Add(Me.Label37, 4, 1)
        Me.pnlResultados.Controls.Add(Me.Label38, 4, 0)
        Me.pnlResultados.Controls.Add(Me.Label33, 0, 1)
        Me.pnlResultados.Controls.Add(Me.Label34, 0, 0)
        Me.pnlResultados.Controls.Add(Me.Label35, 2, 1)
        Me.pnlResultados.Controls.Add(Me.txtRes_Min, 3, 0)
        Me.pnlResultados.Controls.Add(Me.txtRes_AngMin, 3, 1)
        Me.pnlResultados.Controls.Add(Me.Label36, 2, 0)
        Me.pnlResultados.Name = "pnlResultados"
        '
        'txtRes_AngMax
        '
        Me.txtRes_AngMax.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtRes_AngMax, "txtRes_AngMax")
        Me.txtRes_AngMax.Name = "txtRes_AngMax"
        Me.txtRes_AngMax.ReadOnly = True
        '
        'txtRes_Percentil10
        '
        Me.txtRes_Percentil10.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtRes_Percentil10, "txtRes_Percentil10")
        Me.txtRes_Percentil10.Name = "txtRes_Percentil10"
        Me.txtRes_Percentil10.ReadOnly = True
        '
        'txtRes_Media
        '
        Me.txtRes_Media.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtRes_Media, "txtRes_Media")
        Me.txtRes_Media.Name = "txtRes_Media"
        Me.txtRes_Media.ReadOnly = True
        '
        'txtRes_Max
        '
        Me.txtRes_Max.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtRes_Max, "txtRes_Max")
        Me.txtRes_Max.Name = "txtRes_Max"
        Me.txtRes_Max.ReadOnly = True
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        '
        'txtRes_Min
        '
        Me.txtRes_Min.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtRes_Min, "txtRes_Min")
        Me.txtRes_Min.Name = "txtRes_Min"
        Me.txtRes_Min.ReadOnly = True
        '
        'txtRes_AngMin
        '
        Me.txtRes_AngMin.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtRes_AngMin, "txtRes_AngMin")
        Me.txtRes_AngMin.Name = "txtRes_AngMin"
        Me.txtRes_AngMin.ReadOnly = True
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        '
        'lblResultados
        '
        resources.ApplyResources(Me.lblResultados, "lblResultados")
        Me.lblResultados.Name = "lblResultados"
        '
        'lblProgresoTest
        '
        Me.lblProgresoTest.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblProgresoTest, "lblProgresoTest")
        Me.lblProgresoTest.ForeColor = System.Drawing.Color.Red
        Me.lblProgresoTest.Name = "lblProgresoTest"
        '
        'BarraDeMenu
        '
        Me.BarraDeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSalir, Me.mnuModo, Me.mnuTest, Me.mnuSobre})
        resources.ApplyResources(Me.BarraDeMenu, "BarraDeMenu")
        Me.BarraDeMenu.Name = "BarraDeMenu"
        '
        'mnuSalir
        '
        Me.mnuSalir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoTestToolStripMenuItem, Me.GuardarResultadosToolStripMenuItem, Me.ToolStripSeparator2, Me.GuardarTestsToolStripMenuItem, Me.RecuperarTestsToolStripMenuItem, Me.ToolStripSeparator1, Me.SalirToolStripMenuItem, Me.GuardarResultadosTodosToolStripMenuItem})
        Me.mnuSalir.Name = "mnuSalir"
        resources.ApplyResources(Me.mnuSalir, "mnuSalir")
        '
        'NuevoTestToolStripMenuItem
        '
        Me.NuevoTestToolStripMenuItem.Name = "NuevoTestToolStripMenuItem"
        resources.ApplyResources(Me.NuevoTestToolStripMenuItem, "NuevoTestToolStripMenuItem")
        '
        'GuardarResultadosToolStripMenuItem
        '
        Me.GuardarResultadosToolStripMenuItem.Name = "GuardarResultadosToolStripMenuItem"
        resources.ApplyResources(Me.GuardarResultadosToolStripMenuItem, "GuardarResultadosToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'GuardarTestsToolStripMenuItem
        '
        Me.GuardarTestsToolStripMenuItem.Name = "GuardarTestsToolStripMenuItem"
        resources.ApplyResources(Me.GuardarTestsToolStripMenuItem, "GuardarTestsToolStripMenuItem")
        '
        'RecuperarTestsToolStripMenuItem
        '
        Me.RecuperarTestsToolStripMenuItem.Name = "RecuperarTestsToolStripMenuItem"
        resources.ApplyResources(Me.RecuperarTestsToolStripMenuItem, "RecuperarTestsToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'SalirToolStripMenuItem
        '
        Me.SalirToolStripMenuItem.Name = "SalirToolStripMenuItem"
        resources.ApplyResources(Me.SalirToolStripMenuItem, "SalirToolStripMenuItem")
        '
        'GuardarResultadosTodosToolStripMenuItem
        '
        Me.GuardarResultadosTodosToolStripMenuItem.Name = "GuardarResultadosTodosToolStripMenuItem"
        resources.ApplyResources(Me.GuardarResultadosTodosToolStripMenuItem, "GuardarResultadosTodosToolStripMenuItem")
        '
        'mnuModo
        '
        Me.mnuModo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModoContinuoToolStripMenuItem, Me.ModoTestToolStripMenuItem, Me.mnuConexionDispositivos})
        Me.mnuModo.Name = "mnuModo"
        resources.ApplyResources(Me.mnuModo, "mnuModo")
        '
        'ModoContinuoToolStripMenuItem
        '
        Me.ModoContinuoToolStripMenuItem.CheckOnClick = True
        Me.ModoContinuoToolStripMenuItem.Name = "ModoContinuoToolStripMenuItem"
        resources.ApplyResources(Me.ModoContinuoToolStripMenuItem, "ModoContinuoToolStripMenuItem")
        '
        'ModoTestToolStripMenuItem
        '
        Me.ModoTestToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTestHorizontal, Me.mnuTestVertical, Me.mnuTestHor_Vert})
        Me.ModoTestToolStripMenuItem.Name = "ModoTestToolStripMenuItem"
        resources.ApplyResources(Me.ModoTestToolStripMenuItem, "ModoTestToolStripMenuItem")
        '
        'mnuTestHorizontal
        '
        Me.mnuTestHorizontal.Checked = True
        Me.mnuTestHorizontal.CheckOnClick = True
        Me.mnuTestHorizontal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuTestHorizontal.Name = "mnuTestHorizontal"
        resources.ApplyResources(Me.mnuTestHorizontal, "mnuTestHorizontal")
        '
        'mnuTestVertical
        '
        Me.mnuTestVertical.CheckOnClick = True
        Me.mnuTestVertical.Name = "mnuTestVertical"
        resources.ApplyResources(Me.mnuTestVertical, "mnuTestVertical")
        '
        'mnuTestHor_Vert
        '
        Me.mnuTestHor_Vert.CheckOnClick = True
        Me.mnuTestHor_Vert.Name = "mnuTestHor_Vert"
        resources.ApplyResources(Me.mnuTestHor_Vert, "mnuTestHor_Vert")
        '
        'mnuConexionDispositivos
        '
        Me.mnuConexionDispositivos.Name = "mnuConexionDispositivos"
        resources.ApplyResources(Me.mnuConexionDispositivos, "mnuConexionDispositivos")
        '
        'mnuTest
        '
        Me.mnuTest.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEjecutarTest, Me.mnuEscala, Me.MostrarPuntosToolStripMenuItem, Me.OcultarTodasLasSeriesToolStripMenuItem, Me.GrosorDeLíneaToolStripMenuItem, Me.ExportarTablaResumenToolStripMenuItem})
        Me.mnuTest.Name = "mnuTest"
        resources.ApplyResources(Me.mnuTest, "mnuTest")
        '
        'mnuEjecutarTest
        '
        resources.ApplyResources(Me.mnuEjecutarTest, "mnuEjecutarTest")
        Me.mnuEjecutarTest.Name = "mnuEjecutarTest"
        '
        'mnuEscala
        '
        Me.mnuEscala.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEscala_0, Me.mnuEscala_1, Me.mnuEscala_2, Me.mnuEscala_3, Me.mnuEscala_4, Me.mnuEscala_5})
        resources.ApplyResources(Me.mnuEscala, "mnuEscala")
        Me.mnuEscala.Name = "mnuEscala"
        '
        'mnuEscala_0
        '
        Me.mnuEscala_0.CheckOnClick = True
        Me.mnuEscala_0.Name = "mnuEscala_0"
        resources.ApplyResources(Me.mnuEscala_0, "mnuEscala_0")
        '
        'mnuEscala_1
        '
        Me.mnuEscala_1.CheckOnClick = True
        Me.mnuEscala_1.Name = "mnuEscala_1"
        resources.ApplyResources(Me.mnuEscala_1, "mnuEscala_1")
        '
        'mnuEscala_2
        '
        Me.mnuEscala_2.CheckOnClick = True
        Me.mnuEscala_2.Name = "mnuEscala_2"
        resources.ApplyResources(Me.mnuEscala_2, "mnuEscala_2")
        '
        'mnuEscala_3
        '
        Me.mnuEscala_3.CheckOnClick = True
        Me.mnuEscala_3.Name = "mnuEscala_3"
        resources.ApplyResources(Me.mnuEscala_3, "mnuEscala_3")
        '
        'mnuEscala_4
        '
        Me.mnuEscala_4.CheckOnClick = True
        Me.mnuEscala_4.Name = "mnuEscala_4"
        resources.ApplyResources(Me.mnuEscala_4, "mnuEscala_4")
        '
        'mnuEscala_5
        '
        Me.mnuEscala_5.CheckOnClick = True
        Me.mnuEscala_5.Name = "mnuEscala_5"
        resources.ApplyResources(Me.mnuEscala_5, "mnuEscala_5")
        '
        'MostrarPuntosToolStripMenuItem
        '
        Me.MostrarPuntosToolStripMenuItem.CheckOnClick = True
        Me.MostrarPuntosToolStripMenuItem.Name = "MostrarPuntosToolStripMenuItem"
        resources.ApplyResources(Me.MostrarPuntosToolStripMenuItem, "MostrarPuntosToolStripMenuItem")
        '
        'OcultarTodasLasSeriesToolStripMenuItem
        '
        Me.OcultarTodasLasSeriesToolStripMenuItem.CheckOnClick = True
        Me.OcultarTodasLasSeriesToolStripMenuItem.Name = "OcultarTodasLasSeriesToolStripMenuItem"
        resources.ApplyResources(Me.OcultarTodasLasSeriesToolStripMenuItem, "OcultarTodasLasSeriesToolStripMenuItem")
        '
        'GrosorDeLíneaToolStripMenuItem
        '
        Me.GrosorDeLíneaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Linea1ToolStripMenuItem, Me.Linea2ToolStripMenuItem, Me.Linea3ToolStripMenuItem, Me.Linea4ToolStripMenuItem})
        Me.GrosorDeLíneaToolStripMenuItem.Name = "GrosorDeLíneaToolStripMenuItem"
        resources.ApplyResources(Me.GrosorDeLíneaToolStripMenuItem, "GrosorDeLíneaToolStripMenuItem")
        '
        'Linea1ToolStripMenuItem
        '
        Me.Linea1ToolStripMenuItem.Name = "Linea1ToolStripMenuItem"
        resources.ApplyResources(Me.Linea1ToolStripMenuItem, "Linea1ToolStripMenuItem")
        '
        'Linea2ToolStripMenuItem
        '
        Me.Linea2ToolStripMenuItem.Name = "Linea2ToolStripMenuItem"
        resources.ApplyResources(Me.Linea2ToolStripMenuItem, "Linea2ToolStripMenuItem")
        '
        'Linea3ToolStripMenuItem
        '
        Me.Linea3ToolStripMenuItem.Name = "Linea3ToolStripMenuItem"
        resources.ApplyResources(Me.Linea3ToolStripMenuItem, "Linea3ToolStripMenuItem")
        '
        'Linea4ToolStripMenuItem
        '
        Me.Linea4ToolStripMenuItem.Name = "Linea4ToolStripMenuItem"
        resources.ApplyResources(Me.Linea4ToolStripMenuItem, "Linea4ToolStripMenuItem")
        '
        'ExportarTablaResumenToolStripMenuItem
        '
        Me.ExportarTablaResumenToolStripMenuItem.Name = "ExportarTablaResumenToolStripMenuItem"
        resources.ApplyResources(Me.ExportarTablaResumenToolStripMenuItem, "ExportarTablaResumenToolStripMenuItem")
        '
        'mnuSobre
        '
        Me.mnuSobre.Name = "mnuSobre"
        resources.ApplyResources(Me.mnuSobre, "mnuSobre")
        '
        'ofdAbrirArchivo
        '
        Me.ofdAbrirArchivo.FileName = "OpenFileDialog1"
        '
        'lblUltimaMedidaTomada
        '
        resources.ApplyResources(Me.lblUltimaMedidaTomada, "lblUltimaMedidaTomada")
        Me.lblUltimaMedidaTomada.BackColor = System.Drawing.Color.Black
        Me.lblUltimaMedidaTomada.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblUltimaMedidaTomada.Name = "lblUltimaMedidaTomada"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        '
        'cmbPuertosFotometro
        '
        Me.cmbPuertosFotometro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPuertosFotometro.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPuertosFotometro, "cmbPuertosFotometro")
        Me.cmbPuertosFotometro.Name = "cmbPuertosFotometro"
        '
        'btnConectar
        '
        Me.btnConectar.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.btnConectar, "btnConectar")
        Me.btnConectar.Name = "btnConectar"
        Me.tooltipAyuda.SetSuperTooltip(Me.btnConectar, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnConectar.SuperTooltip"), resources.GetString("btnConectar.SuperTooltip1"), resources.GetString("btnConectar.SuperTooltip2"), CType(resources.GetObject("btnConectar.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnConectar.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnConectar.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnConectar.SuperTooltip6"), Boolean), CType(resources.GetObject("btnConectar.SuperTooltip7"), Boolean), CType(resources.GetObject("btnConectar.SuperTooltip8"), System.Drawing.Size)))
        Me.btnConectar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'nudNumVueltasXtest
        '
        Me.nudNumVueltasXtest.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.nudNumVueltasXtest, "nudNumVueltasXtest")
        Me.nudNumVueltasXtest.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumVueltasXtest.Name = "nudNumVueltasXtest"
        Me.nudNumVueltasXtest.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNumVuelta
        '
        resources.ApplyResources(Me.lblNumVuelta, "lblNumVuelta")
        Me.lblNumVuelta.BackColor = System.Drawing.Color.White
        Me.lblNumVuelta.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblNumVuelta.Name = "lblNumVuelta"
        '
        'btnInicializarFotometro
        '
        resources.ApplyResources(Me.btnInicializarFotometro, "btnInicializarFotometro")
        Me.btnInicializarFotometro.ForeColor = System.Drawing.Color.Black
        Me.btnInicializarFotometro.Name = "btnInicializarFotometro"
        Me.btnInicializarFotometro.UseVisualStyleBackColor = True
        '
        'btnMedida
        '
        resources.ApplyResources(Me.btnMedida, "btnMedida")
        Me.btnMedida.ForeColor = System.Drawing.Color.Black
        Me.btnMedida.Name = "btnMedida"
        Me.btnMedida.UseVisualStyleBackColor = True
        '
        'lblNumMedidas
        '
        resources.ApplyResources(Me.lblNumMedidas, "lblNumMedidas")
        Me.lblNumMedidas.BackColor = System.Drawing.Color.White
        Me.lblNumMedidas.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblNumMedidas.Name = "lblNumMedidas"
        '
        'txtModelo
        '
        Me.txtModelo.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtModelo, "txtModelo")
        Me.txtModelo.Name = "txtModelo"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Name = "Label11"
        '
        'txtTension
        '
        Me.txtTension.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtTension, "txtTension")
        Me.txtTension.Name = "txtTension"
        '
        'txtCorriente
        '
        Me.txtCorriente.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtCorriente, "txtCorriente")
        Me.txtCorriente.Name = "txtCorriente"
        '
        'txtFechaIni
        '
        Me.txtFechaIni.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtFechaIni, "txtFechaIni")
        Me.txtFechaIni.Name = "txtFechaIni"
        Me.txtFechaIni.ReadOnly = True
        '
        'txtPotencia
        '
        Me.txtPotencia.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtPotencia, "txtPotencia")
        Me.txtPotencia.Name = "txtPotencia"
        '
        'txtNumSerie
        '
        Me.txtNumSerie.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtNumSerie, "txtNumSerie")
        Me.txtNumSerie.Name = "txtNumSerie"
        '
        'txtColor
        '
        Me.txtColor.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtColor, "txtColor")
        Me.txtColor.Name = "txtColor"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Name = "Label12"
        '
        'txtUsuario
        '
        Me.txtUsuario.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtUsuario, "txtUsuario")
        Me.txtUsuario.Name = "txtUsuario"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Name = "Label13"
        '
        'txtFichero
        '
        resources.ApplyResources(Me.txtFichero, "txtFichero")
        Me.txtFichero.ForeColor = System.Drawing.Color.Black
        Me.txtFichero.Name = "txtFichero"
        '
        'nudDistancia
        '
        Me.nudDistancia.DecimalPlaces = 2
        Me.nudDistancia.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.nudDistancia, "nudDistancia")
        Me.nudDistancia.Name = "nudDistancia"
        Me.nudDistancia.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtB
        '
        Me.txtB.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtB, "txtB")
        Me.txtB.Name = "txtB"
        Me.tooltipAyuda.SetSuperTooltip(Me.txtB, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txtB.SuperTooltip"), resources.GetString("txtB.SuperTooltip1"), resources.GetString("txtB.SuperTooltip2"), CType(resources.GetObject("txtB.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("txtB.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("txtB.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("txtB.SuperTooltip6"), Boolean), CType(resources.GetObject("txtB.SuperTooltip7"), Boolean), CType(resources.GetObject("txtB.SuperTooltip8"), System.Drawing.Size)))
        '
        'txtA
        '
        Me.txtA.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtA, "txtA")
        Me.txtA.Name = "txtA"
        Me.tooltipAyuda.SetSuperTooltip(Me.txtA, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("txtA.SuperTooltip"), resources.GetString("txtA.SuperTooltip1"), resources.GetString("txtA.SuperTooltip2"), CType(resources.GetObject("txtA.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("txtA.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("txtA.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("txtA.SuperTooltip6"), Boolean), CType(resources.GetObject("txtA.SuperTooltip7"), Boolean), CType(resources.GetObject("txtA.SuperTooltip8"), System.Drawing.Size)))
        '
        'txtTemperatura
        '
        Me.txtTemperatura.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtTemperatura, "txtTemperatura")
        Me.txtTemperatura.Name = "txtTemperatura"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Name = "Label14"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Name = "Label16"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Name = "Label15"
        '
        'btnEmularPasoXcero
        '
        resources.ApplyResources(Me.btnEmularPasoXcero, "btnEmularPasoXcero")
        Me.btnEmularPasoXcero.Name = "btnEmularPasoXcero"
        Me.btnEmularPasoXcero.UseVisualStyleBackColor = True
        '
        'txtIDTest
        '
        Me.txtIDTest.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtIDTest, "txtIDTest")
        Me.txtIDTest.Name = "txtIDTest"
        Me.txtIDTest.ReadOnly = True
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Name = "Label19"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.txtProm_Tvuelta)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.txtProm_RPM)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.txtProm_DTipica)
        Me.GroupBox2.Controls.Add(Me.labld)
        Me.GroupBox2.Controls.Add(Me.btnPromediarMedidas)
        Me.GroupBox2.Controls.Add(Me.txtProm_Percentil)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.txtProm_Mediana)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.txtProm_Media)
        Me.GroupBox2.Controls.Add(Me.Media)
        Me.GroupBox2.Controls.Add(Me.txtProm_Min)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.txtProm_Max)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txtProm_NumPtos)
        Me.GroupBox2.Controls.Add(Me.Label18)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Name = "Label31"
        '
        'txtProm_Tvuelta
        '
        Me.txtProm_Tvuelta.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_Tvuelta.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_Tvuelta, "txtProm_Tvuelta")
        Me.txtProm_Tvuelta.Name = "txtProm_Tvuelta"
        Me.txtProm_Tvuelta.ReadOnly = True
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Name = "Label29"
        '
        'txtProm_RPM
        '
        Me.txtProm_RPM.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_RPM.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_RPM, "txtProm_RPM")
        Me.txtProm_RPM.Name = "txtProm_RPM"
        Me.txtProm_RPM.ReadOnly = True
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Name = "Label30"
        '
        'txtProm_DTipica
        '
        Me.txtProm_DTipica.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_DTipica.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_DTipica, "txtProm_DTipica")
        Me.txtProm_DTipica.Name = "txtProm_DTipica"
        Me.txtProm_DTipica.ReadOnly = True
        '
        'labld
        '
        resources.ApplyResources(Me.labld, "labld")
        Me.labld.ForeColor = System.Drawing.Color.Black
        Me.labld.Name = "labld"
        '
        'btnPromediarMedidas
        '
        Me.btnPromediarMedidas.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.btnPromediarMedidas, "btnPromediarMedidas")
        Me.btnPromediarMedidas.Name = "btnPromediarMedidas"
        Me.btnPromediarMedidas.UseVisualStyleBackColor = True
        '
        'txtProm_Percentil
        '
        Me.txtProm_Percentil.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_Percentil.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_Percentil, "txtProm_Percentil")
        Me.txtProm_Percentil.Name = "txtProm_Percentil"
        Me.txtProm_Percentil.ReadOnly = True
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Name = "Label32"
        '
        'txtProm_Mediana
        '
        Me.txtProm_Mediana.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_Mediana.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_Mediana, "txtProm_Mediana")
        Me.txtProm_Mediana.Name = "txtProm_Mediana"
        Me.txtProm_Mediana.ReadOnly = True
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Name = "Label26"
        '
        'txtProm_Media
        '
        Me.txtProm_Media.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_Media.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_Media, "txtProm_Media")
        Me.txtProm_Media.Name = "txtProm_Media"
        Me.txtProm_Media.ReadOnly = True
        '
        'Media
        '
        resources.ApplyResources(Me.Media, "Media")
        Me.Media.ForeColor = System.Drawing.Color.Black
        Me.Media.Name = "Media"
        '
        'txtProm_Min
        '
        Me.txtProm_Min.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_Min.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_Min, "txtProm_Min")
        Me.txtProm_Min.Name = "txtProm_Min"
        Me.txtProm_Min.ReadOnly = True
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Name = "Label27"
        '
        'txtProm_Max
        '
        Me.txtProm_Max.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_Max.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_Max, "txtProm_Max")
        Me.txtProm_Max.Name = "txtProm_Max"
        Me.txtProm_Max.ReadOnly = True
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Name = "Label25"
        '
        'txtProm_NumPtos
        '
        Me.txtProm_NumPtos.BackColor = System.Drawing.SystemColors.Window
        Me.txtProm_NumPtos.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtProm_NumPtos, "txtProm_NumPtos")
        Me.txtProm_NumPtos.Name = "txtProm_NumPtos"
        Me.txtProm_NumPtos.ReadOnly = True
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Name = "Label18"
        '
        'chkVisualizarPromedio
        '
        resources.ApplyResources(Me.chkVisualizarPromedio, "chkVisualizarPromedio")
        Me.chkVisualizarPromedio.ForeColor = System.Drawing.Color.Black
        Me.chkVisualizarPromedio.Name = "chkVisualizarPromedio"
        Me.chkVisualizarPromedio.UseVisualStyleBackColor = True
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Name = "Label22"
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'btnExportarPromedio
        '
        Me.btnExportarPromedio.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.btnExportarPromedio, "btnExportarPromedio")
        Me.btnExportarPromedio.Name = "btnExportarPromedio"
        Me.btnExportarPromedio.UseVisualStyleBackColor = True
        '
        'btnActivarPromedio
        '
        Me.btnActivarPromedio.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.btnActivarPromedio, "btnActivarPromedio")
        Me.btnActivarPromedio.Name = "btnActivarPromedio"
        Me.btnActivarPromedio.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkDesviación)
        Me.GroupBox5.Controls.Add(Me.chkPercentil)
        Me.GroupBox5.Controls.Add(Me.chkMedia)
        Me.GroupBox5.Controls.Add(Me.chkMinima)
        Me.GroupBox5.Controls.Add(Me.chkMaxima)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'chkDesviación
        '
        resources.ApplyResources(Me.chkDesviación, "chkDesviación")
        Me.chkDesviación.Checked = True
        Me.chkDesviación.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDesviación.ForeColor = System.Drawing.Color.Black
        Me.chkDesviación.Name = "chkDesviación"
        Me.chkDesviación.UseVisualStyleBackColor = True
        '
        'chkPercentil
        '
        resources.ApplyResources(Me.chkPercentil, "chkPercentil")
        Me.chkPercentil.Checked = True
        Me.chkPercentil.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPercentil.ForeColor = System.Drawing.Color.Black
        Me.chkPercentil.Name = "chkPercentil"
        Me.chkPercentil.UseVisualStyleBackColor = True
        '
        'chkMedia
        '
        resources.ApplyResources(Me.chkMedia, "chkMedia")
        Me.chkMedia.Checked = True
        Me.chkMedia.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMedia.ForeColor = System.Drawing.Color.Black
        Me.chkMedia.Name = "chkMedia"
        Me.chkMedia.UseVisualStyleBackColor = True
        '
        'chkMinima
        '
        resources.ApplyResources(Me.chkMinima, "chkMinima")
        Me.chkMinima.Checked = True
        Me.chkMinima.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMinima.ForeColor = System.Drawing.Color.Black
        Me.chkMinima.Name = "chkMinima"
        Me.chkMinima.UseVisualStyleBackColor = True
        '
        'chkMaxima
        '
        resources.ApplyResources(Me.chkMaxima, "chkMaxima")
        Me.chkMaxima.Checked = True
        Me.chkMaxima.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaxima.ForeColor = System.Drawing.Color.Black
        Me.chkMaxima.Name = "chkMaxima"
        Me.chkMaxima.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbnMedia)
        Me.GroupBox4.Controls.Add(Me.rbnMinima)
        Me.GroupBox4.Controls.Add(Me.rbnPercentil)
        Me.GroupBox4.Controls.Add(Me.rbnMaxima)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'rbnMedia
        '
        resources.ApplyResources(Me.rbnMedia, "rbnMedia")
        Me.rbnMedia.ForeColor = System.Drawing.Color.Black
        Me.rbnMedia.Name = "rbnMedia"
        Me.rbnMedia.UseVisualStyleBackColor = True
        '
        'rbnMinima
        '
        resources.ApplyResources(Me.rbnMinima, "rbnMinima")
        Me.rbnMinima.ForeColor = System.Drawing.Color.Black
        Me.rbnMinima.Name = "rbnMinima"
        Me.rbnMinima.UseVisualStyleBackColor = True
        '
        'rbnPercentil
        '
        resources.ApplyResources(Me.rbnPercentil, "rbnPercentil")
        Me.rbnPercentil.Checked = True
        Me.rbnPercentil.ForeColor = System.Drawing.Color.Black
        Me.rbnPercentil.Name = "rbnPercentil"
        Me.rbnPercentil.TabStop = True
        Me.rbnPercentil.UseVisualStyleBackColor = True
        '
        'rbnMaxima
        '
        resources.ApplyResources(Me.rbnMaxima, "rbnMaxima")
        Me.rbnMaxima.ForeColor = System.Drawing.Color.Black
        Me.rbnMaxima.Name = "rbnMaxima"
        Me.rbnMaxima.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label40)
        Me.GroupBox3.Controls.Add(Me.txtA)
        Me.GroupBox3.Controls.Add(Me.Label39)
        Me.GroupBox3.Controls.Add(Me.txtB)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Name = "Label40"
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Name = "Label39"
        '
        'txtObservaciones
        '
        Me.txtObservaciones.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.txtObservaciones, "txtObservaciones")
        Me.txtObservaciones.Name = "txtObservaciones"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Name = "Label17"
        '
        'dgvResultados
        '
        Me.dgvResultados.AllowUserToAddRows = False
        Me.dgvResultados.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvResultados, "dgvResultados")
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgvResultados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResultados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cModo, Me.cVer, Me.cNombre, Me.cNumPtos, Me.cMax, Me.cMin, Me.cMedia, Me.cMediana, Me.cPercentil, Me.cDesTip, Me.cRPM, Me.cTVuelta, Me.cCSV, Me.cBorrar, Me.cTipoTest})
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResultados.DefaultCellStyle = DataGridViewCellStyle26
        Me.dgvResultados.MultiSelect = False
        Me.dgvResultados.Name = "dgvResultados"
        Me.dgvResultados.ReadOnly = False
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResultados.RowHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.dgvResultados.RowHeadersVisible = False
        Me.dgvResultados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'cModo
        '
        resources.ApplyResources(Me.cModo, "cModo")
        Me.cModo.Name = "cModo"
        Me.cModo.ReadOnly = True
        Me.cModo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cVer
        '
        resources.ApplyResources(Me.cVer, "cVer")
        Me.cVer.Name = "cVer"
        Me.cVer.ReadOnly = False
        '
        'cNombre
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cNombre.DefaultCellStyle = DataGridViewCellStyle28
        resources.ApplyResources(Me.cNombre, "cNombre")
        Me.cNombre.Name = "cNombre"
        Me.cNombre.ReadOnly = False
        Me.cNombre.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cNumPtos
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cNumPtos.DefaultCellStyle = DataGridViewCellStyle29
        resources.ApplyResources(Me.cNumPtos, "cNumPtos")
        Me.cNumPtos.Name = "cNumPtos"
        Me.cNumPtos.ReadOnly = True
        Me.cNumPtos.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cMax
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cMax.DefaultCellStyle = DataGridViewCellStyle30
        resources.ApplyResources(Me.cMax, "cMax")
        Me.cMax.Name = "cMax"
        Me.cMax.ReadOnly = True
        Me.cMax.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cMin
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cMin.DefaultCellStyle = DataGridViewCellStyle31
        resources.ApplyResources(Me.cMin, "cMin")
        Me.cMin.Name = "cMin"
        Me.cMin.ReadOnly = True
        Me.cMin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cMedia
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cMedia.DefaultCellStyle = DataGridViewCellStyle32
        resources.ApplyResources(Me.cMedia, "cMedia")
        Me.cMedia.Name = "cMedia"
        Me.cMedia.ReadOnly = True
        Me.cMedia.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cMediana
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cMediana.DefaultCellStyle = DataGridViewCellStyle33
        resources.ApplyResources(Me.cMediana, "cMediana")
        Me.cMediana.Name = "cMediana"
        Me.cMediana.ReadOnly = True
        Me.cMediana.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cPercentil
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cPercentil.DefaultCellStyle = DataGridViewCellStyle34
        resources.ApplyResources(Me.cPercentil, "cPercentil")
        Me.cPercentil.Name = "cPercentil"
        Me.cPercentil.ReadOnly = True
        Me.cPercentil.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cDesTip
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cDesTip.DefaultCellStyle = DataGridViewCellStyle35
        resources.ApplyResources(Me.cDesTip, "cDesTip")
        Me.cDesTip.Name = "cDesTip"
        Me.cDesTip.ReadOnly = True
        Me.cDesTip.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cRPM
        '
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cRPM.DefaultCellStyle = DataGridViewCellStyle36
        resources.ApplyResources(Me.cRPM, "cRPM")
        Me.cRPM.Name = "cRPM"
        Me.cRPM.ReadOnly = True
        Me.cRPM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cTVuelta
        '
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cTVuelta.DefaultCellStyle = DataGridViewCellStyle37
        resources.ApplyResources(Me.cTVuelta, "cTVuelta")
        Me.cTVuelta.Name = "cTVuelta"
        Me.cTVuelta.ReadOnly = True
        Me.cTVuelta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cCSV
        '
        resources.ApplyResources(Me.cCSV, "cCSV")
        Me.cCSV.Image = CType(resources.GetObject("cCSV.Image"), System.Drawing.Image)
        Me.cCSV.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.cCSV.Name = "cCSV"
        Me.cCSV.ReadOnly = True
        Me.cCSV.Text = Nothing
        '
        'cBorrar
        '
        resources.ApplyResources(Me.cBorrar, "cBorrar")
        Me.cBorrar.Image = CType(resources.GetObject("cBorrar.Image"), System.Drawing.Image)
        Me.cBorrar.Name = "cBorrar"
        Me.cBorrar.ReadOnly = True
        Me.cBorrar.Text = Nothing
        '
        'cTipoTest
        '
        resources.ApplyResources(Me.cTipoTest, "cTipoTest")
        Me.cTipoTest.Name = "cTipoTest"
        Me.cTipoTest.ReadOnly = True
        '
        'chartTest
        '
        resources.ApplyResources(Me.chartTest, "chartTest")
        Me.chartTest.BackSecondaryColor = System.Drawing.Color.White
        Me.chartTest.BorderlineColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.chartTest.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.chartTest.BorderlineWidth = 2
        Me.chartTest.BorderSkin.BackColor = System.Drawing.Color.Maroon
        Me.chartTest.BorderSkin.PageColor = System.Drawing.Color.Transparent
        ChartArea9.AxisX.InterlacedColor = System.Drawing.Color.White
        ChartArea9.AxisX.Interval = 30.0R
        ChartArea9.AxisX.LineColor = System.Drawing.Color.Gray
        ChartArea9.AxisX.MajorGrid.Interval = 10.0R
        ChartArea9.AxisX.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea9.AxisX.MinorGrid.Enabled = True
        ChartArea9.AxisX.MinorGrid.Interval = 30.0R
        ChartArea9.AxisX2.LineColor = System.Drawing.Color.Maroon
        ChartArea9.AxisY.LineColor = System.Drawing.Color.Gray
        ChartArea9.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea9.AxisY.MinorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea9.BorderColor = System.Drawing.Color.Gray
        ChartArea9.InnerPlotPosition.Auto = False
        ChartArea9.InnerPlotPosition.Height = 88.09444!
        ChartArea9.InnerPlotPosition.Width = 63.22189!
        ChartArea9.InnerPlotPosition.X = 18.38905!
        ChartArea9.InnerPlotPosition.Y = 5.37918!
        ChartArea9.Name = "ChartArea1"
        ChartArea9.Position.Auto = False
        ChartArea9.Position.Height = 94.0!
        ChartArea9.Position.Width = 94.0!
        ChartArea9.Position.X = 3.0!
        ChartArea9.Position.Y = 3.0!
        Me.chartTest.ChartAreas.Add(ChartArea9)
        Legend9.AutoFitMinFontSize = 10
        Legend9.BackColor = System.Drawing.Color.White
        Legend9.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Legend9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend9.IsTextAutoFit = False
        Legend9.LegendStyle = System.Windows.Forms.DataVisualization.Charting.LegendStyle.Column
        Legend9.Name = "Legend1"
        Legend9.Position.Auto = False
        Legend9.Position.Height = 7.0!
        Legend9.Position.Width = 15.7424!
        Legend9.Position.X = 15.0!
        Legend9.Position.Y = 80.0!
        Legend9.ShadowOffset = 2
        Legend9.TableStyle = System.Windows.Forms.DataVisualization.Charting.LegendTableStyle.Tall
        Me.chartTest.Legends.Add(Legend9)
        Me.chartTest.Name = "chartTest"
        Series9.ChartArea = "ChartArea1"
        Series9.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Polar
        Series9.Legend = "Legend1"
        Series9.Name = "Series1"
        Me.chartTest.Series.Add(Series9)
        Title9.BackColor = System.Drawing.Color.Transparent
        Title9.BorderColor = System.Drawing.Color.Transparent
        Title9.BorderWidth = 2
        Title9.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title9.ForeColor = System.Drawing.Color.Gray
        Title9.Name = "Title1"
        Title9.Position.Auto = False
        Title9.Position.Height = 4.0!
        Title9.Position.Width = 50.0!
        Title9.Position.X = 25.0!
        Title9.ShadowColor = System.Drawing.Color.Silver
        Title9.Text = "Resultado"
        Me.chartTest.Titles.Add(Title9)
        '
        'pnlProgreso
        '
        Me.pnlProgreso.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.pnlProgreso.Controls.Add(Me.lblPanelInfo)
        Me.pnlProgreso.Controls.Add(Me.picPanelInfo)
        Me.pnlProgreso.Controls.Add(Me.Label24)
        Me.pnlProgreso.Controls.Add(Me.Label23)
        Me.pnlProgreso.Controls.Add(Me.ProgressBar1)
        Me.pnlProgreso.Controls.Add(Me.lblNumMedidas)
        Me.pnlProgreso.Controls.Add(Me.lblNumVuelta)
        Me.pnlProgreso.Controls.Add(Me.lblProgresoTest)
        resources.ApplyResources(Me.pnlProgreso, "pnlProgreso")
        Me.pnlProgreso.Name = "pnlProgreso"
        '
        'lblPanelInfo
        '
        resources.ApplyResources(Me.lblPanelInfo, "lblPanelInfo")
        Me.lblPanelInfo.ForeColor = System.Drawing.Color.White
        Me.lblPanelInfo.Name = "lblPanelInfo"
        '
        'picPanelInfo
        '
        resources.ApplyResources(Me.picPanelInfo, "picPanelInfo")
        Me.picPanelInfo.Name = "picPanelInfo"
        Me.picPanelInfo.TabStop = False
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label24.Name = "Label24"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label23.Name = "Label23"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'SuperTabControl1
        '
        resources.ApplyResources(Me.SuperTabControl1, "SuperTabControl1")
        Me.SuperTabControl1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.Controls.Add(Me.Supertabpanel_Horizontal)
        Me.SuperTabControl1.Controls.Add(Me.Supertabpanel_Control)
        Me.SuperTabControl1.Controls.Add(Me.Supertabpanel_Vertical)
        Me.SuperTabControl1.ForeColor = System.Drawing.Color.Gray
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = False
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.sTabHorizontal, Me.sTabVertical, Me.stabControl})
        SuperTabLinearGradientColorTable5.AdaptiveGradient = New System.Nullable(Of Boolean)(False)
        SuperTabLinearGradientColorTable5.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabColorTable5.Background = SuperTabLinearGradientColorTable5
        Me.SuperTabControl1.TabStripColor = SuperTabColorTable5
        Me.SuperTabControl1.TabStyle = DevComponents.DotNetBar.eSuperTabStyle.Office2010BackstageBlue
        '
        'Supertabpanel_Horizontal
        '
        Me.Supertabpanel_Horizontal.Controls.Add(Me.lblTituloEjeYpolar)
        Me.Supertabpanel_Horizontal.Controls.Add(Me.lblTituloEjeXpolar)
        Me.Supertabpanel_Horizontal.Controls.Add(Me.chartTest)
        Me.Supertabpanel_Horizontal.Controls.Add(Me.pboxLogo)
        resources.ApplyResources(Me.Supertabpanel_Horizontal, "Supertabpanel_Horizontal")
        Me.Supertabpanel_Horizontal.Name = "Supertabpanel_Horizontal"
        Me.Supertabpanel_Horizontal.TabItem = Me.sTabHorizontal
        '
        'lblTituloEjeYpolar
        '
        resources.ApplyResources(Me.lblTituloEjeYpolar, "lblTituloEjeYpolar")
        '
        '
        '
        Me.lblTituloEjeYpolar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lblTituloEjeYpolar.ForeColor = System.Drawing.Color.Black
        Me.lblTituloEjeYpolar.Name = "lblTituloEjeYpolar"
        Me.lblTituloEjeYpolar.TextOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.lblTituloEjeYpolar.VerticalTextTopUp = False
        '
        'lblTituloEjeXpolar
        '
        resources.ApplyResources(Me.lblTituloEjeXpolar, "lblTituloEjeXpolar")
        Me.lblTituloEjeXpolar.ForeColor = System.Drawing.Color.Black
        Me.lblTituloEjeXpolar.Name = "lblTituloEjeXpolar"
        '
        'pboxLogo
        '
        Me.pboxLogo.BackColor = System.Drawing.Color.Transparent
        Me.pboxLogo.Image = My.Resources.Resources.Logo_Dalletra
        resources.ApplyResources(Me.pboxLogo, "pboxLogo")
        Me.pboxLogo.Name = "pboxLogo"
        Me.pboxLogo.TabStop = False
        '
        'sTabHorizontal
        '
        Me.sTabHorizontal.AttachedControl = Me.Supertabpanel_Horizontal
        Me.sTabHorizontal.GlobalItem = False
        Me.sTabHorizontal.Name = "sTabHorizontal"
        resources.ApplyResources(Me.sTabHorizontal, "sTabHorizontal")
        '
        'Supertabpanel_Control
        '
        Me.Supertabpanel_Control.Controls.Add(Me.PanelEx1)
        Me.Supertabpanel_Control.Controls.Add(Me.lblAnguloAbsoluto)
        Me.Supertabpanel_Control.Controls.Add(Me.lnkActualizarPosicionMesa)
        Me.Supertabpanel_Control.Controls.Add(Me.lblAnguloMesa)
        Me.Supertabpanel_Control.Controls.Add(Me.kncPosicionMesa)
        resources.ApplyResources(Me.Supertabpanel_Control, "Supertabpanel_Control")
        Me.Supertabpanel_Control.Name = "Supertabpanel_Control"
        Me.Supertabpanel_Control.TabItem = Me.stabControl
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.PanelEx1.Controls.Add(Me.Panel2)
        Me.PanelEx1.Controls.Add(Me.rbnPaso001grado)
        Me.PanelEx1.Controls.Add(Me.rbnPaso01grado)
        Me.PanelEx1.Controls.Add(Me.btnEnabled)
        Me.PanelEx1.Controls.Add(Me.btnDisabled)
        Me.PanelEx1.Controls.Add(Me.rbnNumPuntos)
        Me.PanelEx1.Controls.Add(Me.rbnPasoConfig)
        Me.PanelEx1.Controls.Add(Me.btnPosicionarMesaEn)
        Me.PanelEx1.Controls.Add(Me.rbnPaso1grado)
        Me.PanelEx1.Controls.Add(Me.btnHome)
        Me.PanelEx1.Controls.Add(Me.nudIntervaloPaso)
        Me.PanelEx1.Controls.Add(Me.Label47)
        Me.PanelEx1.Controls.Add(Me.btnAvanzarMjog)
        Me.PanelEx1.Controls.Add(Me.btnAvanzarMesa)
        Me.PanelEx1.Controls.Add(Me.btnPararMesa)
        Me.PanelEx1.Controls.Add(Me.lblSegRampa)
        Me.PanelEx1.Controls.Add(Me.btnRetrocederMJog)
        Me.PanelEx1.Controls.Add(Me.btnRetrocederMesa)
        Me.PanelEx1.Controls.Add(Me.btnRetrocede1Grado)
        Me.PanelEx1.Controls.Add(Me.nudNumPasosTest)
        Me.PanelEx1.Controls.Add(Me.btnAvanza001Grado)
        Me.PanelEx1.Controls.Add(Me.btnAvanza1Grado)
        Me.PanelEx1.Controls.Add(Me.lblVelocidad)
        Me.PanelEx1.Controls.Add(Me.sldVelocidad)
        Me.PanelEx1.Controls.Add(Me.btnRetrocede001Grado)
        Me.PanelEx1.Controls.Add(Me.btnRetrocede01Grado)
        Me.PanelEx1.Controls.Add(Me.sldSegundosRampas)
        Me.PanelEx1.Controls.Add(Me.btnAvanza01Grado)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.DoubleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelEx1.Style.BorderWidth = 3
        Me.PanelEx1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbnMovimientoAbsoluto)
        Me.Panel2.Controls.Add(Me.rbnMovimientoRelativo)
        Me.Panel2.Controls.Add(Me.Label28)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'rbnMovimientoAbsoluto
        '
        resources.ApplyResources(Me.rbnMovimientoAbsoluto, "rbnMovimientoAbsoluto")
        Me.rbnMovimientoAbsoluto.ForeColor = System.Drawing.Color.Black
        Me.rbnMovimientoAbsoluto.Name = "rbnMovimientoAbsoluto"
        Me.tooltipAyuda.SetSuperTooltip(Me.rbnMovimientoAbsoluto, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbnMovimientoAbsoluto.SuperTooltip"), resources.GetString("rbnMovimientoAbsoluto.SuperTooltip1"), resources.GetString("rbnMovimientoAbsoluto.SuperTooltip2"), CType(resources.GetObject("rbnMovimientoAbsoluto.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rbnMovimientoAbsoluto.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("rbnMovimientoAbsoluto.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbnMovimientoAbsoluto.SuperTooltip6"), Boolean), CType(resources.GetObject("rbnMovimientoAbsoluto.SuperTooltip7"), Boolean), CType(resources.GetObject("rbnMovimientoAbsoluto.SuperTooltip8"), System.Drawing.Size)))
        Me.rbnMovimientoAbsoluto.UseVisualStyleBackColor = True
        '
        'rbnMovimientoRelativo
        '
        resources.ApplyResources(Me.rbnMovimientoRelativo, "rbnMovimientoRelativo")
        Me.rbnMovimientoRelativo.Checked = True
        Me.rbnMovimientoRelativo.ForeColor = System.Drawing.Color.Black
        Me.rbnMovimientoRelativo.Name = "rbnMovimientoRelativo"
        Me.tooltipAyuda.SetSuperTooltip(Me.rbnMovimientoRelativo, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbnMovimientoRelativo.SuperTooltip"), resources.GetString("rbnMovimientoRelativo.SuperTooltip1"), resources.GetString("rbnMovimientoRelativo.SuperTooltip2"), CType(resources.GetObject("rbnMovimientoRelativo.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rbnMovimientoRelativo.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("rbnMovimientoRelativo.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbnMovimientoRelativo.SuperTooltip6"), Boolean), CType(resources.GetObject("rbnMovimientoRelativo.SuperTooltip7"), Boolean), CType(resources.GetObject("rbnMovimientoRelativo.SuperTooltip8"), System.Drawing.Size)))
        Me.rbnMovimientoRelativo.TabStop = True
        Me.rbnMovimientoRelativo.UseVisualStyleBackColor = True
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Name = "Label28"
        '
        'rbnPaso001grado
        '
        resources.ApplyResources(Me.rbnPaso001grado, "rbnPaso001grado")
        Me.rbnPaso001grado.BackColor = System.Drawing.Color.Transparent
        Me.rbnPaso001grado.ForeColor = System.Drawing.Color.Black
        Me.rbnPaso001grado.Name = "rbnPaso001grado"
        Me.tooltipAyuda.SetSuperTooltip(Me.rbnPaso001grado, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbnPaso001grado.SuperTooltip"), resources.GetString("rbnPaso001grado.SuperTooltip1"), resources.GetString("rbnPaso001grado.SuperTooltip2"), CType(resources.GetObject("rbnPaso001grado.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rbnPaso001grado.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("rbnPaso001grado.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        Me.rbnPaso001grado.UseVisualStyleBackColor = False
        '
        'rbnPaso01grado
        '
        resources.ApplyResources(Me.rbnPaso01grado, "rbnPaso01grado")
        Me.rbnPaso01grado.BackColor = System.Drawing.Color.Transparent
        Me.rbnPaso01grado.ForeColor = System.Drawing.Color.Black
        Me.rbnPaso01grado.Name = "rbnPaso01grado"
        Me.tooltipAyuda.SetSuperTooltip(Me.rbnPaso01grado, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbnPaso01grado.SuperTooltip"), resources.GetString("rbnPaso01grado.SuperTooltip1"), resources.GetString("rbnPaso01grado.SuperTooltip2"), CType(resources.GetObject("rbnPaso01grado.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rbnPaso01grado.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("rbnPaso01grado.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbnPaso01grado.SuperTooltip6"), Boolean), CType(resources.GetObject("rbnPaso01grado.SuperTooltip7"), Boolean), CType(resources.GetObject("rbnPaso01grado.SuperTooltip8"), System.Drawing.Size)))
        Me.rbnPaso01grado.UseVisualStyleBackColor = False
        '
        'btnEnabled
        '
        Me.btnEnabled.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnEnabled, "btnEnabled")
        Me.btnEnabled.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnEnabled.Name = "btnEnabled"
        Me.btnEnabled.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.tooltipAyuda.SetSuperTooltip(Me.btnEnabled, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnEnabled.SuperTooltip"), resources.GetString("btnEnabled.SuperTooltip1"), resources.GetString("btnEnabled.SuperTooltip2"), CType(resources.GetObject("btnEnabled.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnEnabled.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnEnabled.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btnDisabled
        '
        Me.btnDisabled.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnDisabled, "btnDisabled")
        Me.btnDisabled.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnDisabled.Name = "btnDisabled"
        Me.btnDisabled.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.tooltipAyuda.SetSuperTooltip(Me.btnDisabled, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnDisabled.SuperTooltip"), resources.GetString("btnDisabled.SuperTooltip1"), resources.GetString("btnDisabled.SuperTooltip2"), CType(resources.GetObject("btnDisabled.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnDisabled.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnDisabled.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnDisabled.SuperTooltip6"), Boolean), CType(resources.GetObject("btnDisabled.SuperTooltip7"), Boolean), CType(resources.GetObject("btnDisabled.SuperTooltip8"), System.Drawing.Size)))
        '
        'rbnNumPuntos
        '
        resources.ApplyResources(Me.rbnNumPuntos, "rbnNumPuntos")
        Me.rbnNumPuntos.BackColor = System.Drawing.Color.Transparent
        Me.rbnNumPuntos.ForeColor = System.Drawing.Color.Black
        Me.rbnNumPuntos.Name = "rbnNumPuntos"
        Me.tooltipAyuda.SetSuperTooltip(Me.rbnNumPuntos, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbnNumPuntos.SuperTooltip"), resources.GetString("rbnNumPuntos.SuperTooltip1"), resources.GetString("rbnNumPuntos.SuperTooltip2"), CType(resources.GetObject("rbnNumPuntos.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rbnNumPuntos.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("rbnNumPuntos.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbnNumPuntos.SuperTooltip6"), Boolean), CType(resources.GetObject("rbnNumPuntos.SuperTooltip7"), Boolean), CType(resources.GetObject("rbnNumPuntos.SuperTooltip8"), System.Drawing.Size)))
        Me.rbnNumPuntos.UseVisualStyleBackColor = False
        '
        'rbnPasoConfig
        '
        resources.ApplyResources(Me.rbnPasoConfig, "rbnPasoConfig")
        Me.rbnPasoConfig.BackColor = System.Drawing.Color.Transparent
        Me.rbnPasoConfig.ForeColor = System.Drawing.Color.Black
        Me.rbnPasoConfig.Name = "rbnPasoConfig"
        Me.tooltipAyuda.SetSuperTooltip(Me.rbnPasoConfig, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbnPasoConfig.SuperTooltip"), resources.GetString("rbnPasoConfig.SuperTooltip1"), resources.GetString("rbnPasoConfig.SuperTooltip2"), CType(resources.GetObject("rbnPasoConfig.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rbnPasoConfig.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("rbnPasoConfig.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbnPasoConfig.SuperTooltip6"), Boolean), CType(resources.GetObject("rbnPasoConfig.SuperTooltip7"), Boolean), CType(resources.GetObject("rbnPasoConfig.SuperTooltip8"), System.Drawing.Size)))
        Me.rbnPasoConfig.UseVisualStyleBackColor = False
        '
        'btnPosicionarMesaEn
        '
        Me.btnPosicionarMesaEn.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnPosicionarMesaEn, "btnPosicionarMesaEn")
        Me.btnPosicionarMesaEn.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnPosicionarMesaEn.Name = "btnPosicionarMesaEn"
        Me.btnPosicionarMesaEn.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'rbnPaso1grado
        '
        resources.ApplyResources(Me.rbnPaso1grado, "rbnPaso1grado")
        Me.rbnPaso1grado.BackColor = System.Drawing.Color.Transparent
        Me.rbnPaso1grado.Checked = True
        Me.rbnPaso1grado.ForeColor = System.Drawing.Color.Black
        Me.rbnPaso1grado.Name = "rbnPaso1grado"
        Me.tooltipAyuda.SetSuperTooltip(Me.rbnPaso1grado, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("rbnPaso1grado.SuperTooltip"), resources.GetString("rbnPaso1grado.SuperTooltip1"), resources.GetString("rbnPaso1grado.SuperTooltip2"), CType(resources.GetObject("rbnPaso1grado.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("rbnPaso1grado.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("rbnPaso1grado.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("rbnPaso1grado.SuperTooltip6"), Boolean), CType(resources.GetObject("rbnPaso1grado.SuperTooltip7"), Boolean), CType(resources.GetObject("rbnPaso1grado.SuperTooltip8"), System.Drawing.Size)))
        Me.rbnPaso1grado.TabStop = True
        Me.rbnPaso1grado.UseVisualStyleBackColor = False
        '
        'btnHome
        '
        Me.btnHome.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnHome, "btnHome")
        Me.btnHome.Name = "btnHome"
        Me.btnHome.SplitButton = True
        Me.btnHome.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnHome.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnEstablecerPosicionCeroRelativo, Me.btnResetCeroFisico})
        Me.tooltipAyuda.SetSuperTooltip(Me.btnHome, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnHome.SuperTooltip"), resources.GetString("btnHome.SuperTooltip1"), resources.GetString("btnHome.SuperTooltip2"), CType(resources.GetObject("btnHome.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnHome.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnHome.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnHome.SuperTooltip6"), Boolean), CType(resources.GetObject("btnHome.SuperTooltip7"), Boolean), CType(resources.GetObject("btnHome.SuperTooltip8"), System.Drawing.Size)))
        '
        'btnEstablecerPosicionCeroRelativo
        '
        Me.btnEstablecerPosicionCeroRelativo.GlobalItem = False
        Me.btnEstablecerPosicionCeroRelativo.Name = "btnEstablecerPosicionCeroRelativo"
        resources.ApplyResources(Me.btnEstablecerPosicionCeroRelativo, "btnEstablecerPosicionCeroRelativo")
        '
        'btnResetCeroFisico
        '
        Me.btnResetCeroFisico.GlobalItem = False
        Me.btnResetCeroFisico.Name = "btnResetCeroFisico"
        resources.ApplyResources(Me.btnResetCeroFisico, "btnResetCeroFisico")
        '
        'nudIntervaloPaso
        '
        Me.nudIntervaloPaso.DecimalPlaces = 2
        resources.ApplyResources(Me.nudIntervaloPaso, "nudIntervaloPaso")
        Me.nudIntervaloPaso.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.nudIntervaloPaso.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudIntervaloPaso.Name = "nudIntervaloPaso"
        Me.nudIntervaloPaso.Value = New Decimal(New Integer() {100, 0, 0, 131072})
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Name = "Label47"
        '
        'btnAvanzarMjog
        '
        Me.btnAvanzarMjog.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnAvanzarMjog, "btnAvanzarMjog")
        Me.btnAvanzarMjog.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnAvanzarMjog.Name = "btnAvanzarMjog"
        Me.btnAvanzarMjog.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnAvanzarMjog.Tag = "Avanzar"
        '
        'btnAvanzarMesa
        '
        Me.btnAvanzarMesa.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnAvanzarMesa, "btnAvanzarMesa")
        Me.btnAvanzarMesa.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnAvanzarMesa.Name = "btnAvanzarMesa"
        Me.btnAvanzarMesa.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btnPararMesa
        '
        Me.btnPararMesa.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnPararMesa, "btnPararMesa")
        Me.btnPararMesa.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnPararMesa.Name = "btnPararMesa"
        Me.btnPararMesa.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'lblSegRampa
        '
        resources.ApplyResources(Me.lblSegRampa, "lblSegRampa")
        Me.lblSegRampa.BackColor = System.Drawing.Color.Transparent
        Me.lblSegRampa.ForeColor = System.Drawing.Color.Black
        Me.lblSegRampa.Name = "lblSegRampa"
        '
        'btnRetrocederMJog
        '
        Me.btnRetrocederMJog.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnRetrocederMJog, "btnRetrocederMJog")
        Me.btnRetrocederMJog.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnRetrocederMJog.Name = "btnRetrocederMJog"
        Me.btnRetrocederMJog.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnRetrocederMJog.Tag = "Retroceder"
        '
        'btnRetrocederMesa
        '
        Me.btnRetrocederMesa.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnRetrocederMesa, "btnRetrocederMesa")
        Me.btnRetrocederMesa.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnRetrocederMesa.Name = "btnRetrocederMesa"
        Me.btnRetrocederMesa.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btnRetrocede1Grado
        '
        Me.btnRetrocede1Grado.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnRetrocede1Grado, "btnRetrocede1Grado")
        Me.btnRetrocede1Grado.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnRetrocede1Grado.Name = "btnRetrocede1Grado"
        Me.btnRetrocede1Grado.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnRetrocede1Grado.Tag = "<1"
        '
        'nudNumPasosTest
        '
        Me.nudNumPasosTest.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.nudNumPasosTest.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.nudNumPasosTest.ButtonFreeText.Checked = True
        Me.nudNumPasosTest.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.nudNumPasosTest, "nudNumPasosTest")
        Me.nudNumPasosTest.FreeTextEntryMode = True
        Me.nudNumPasosTest.MaxValue = 36000
        Me.nudNumPasosTest.MinValue = 1
        Me.nudNumPasosTest.Name = "nudNumPasosTest"
        Me.nudNumPasosTest.ShowUpDown = True
        Me.nudNumPasosTest.Value = 360
        '
        'btnAvanza001Grado
        '
        Me.btnAvanza001Grado.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnAvanza001Grado, "btnAvanza001Grado")
        Me.btnAvanza001Grado.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnAvanza001Grado.Name = "btnAvanza001Grado"
        Me.btnAvanza001Grado.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnAvanza001Grado.Tag = ">001"
        '
        'btnAvanza1Grado
        '
        Me.btnAvanza1Grado.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnAvanza1Grado, "btnAvanza1Grado")
        Me.btnAvanza1Grado.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnAvanza1Grado.Name = "btnAvanza1Grado"
        Me.btnAvanza1Grado.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnAvanza1Grado.Tag = ">1"
        '
        'lblVelocidad
        '
        resources.ApplyResources(Me.lblVelocidad, "lblVelocidad")
        Me.lblVelocidad.BackColor = System.Drawing.Color.Transparent
        Me.lblVelocidad.ForeColor = System.Drawing.Color.Black
        Me.lblVelocidad.Name = "lblVelocidad"
        '
        'sldVelocidad
        '
        Me.sldVelocidad.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sldVelocidad.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sldVelocidad.EnableMarkup = False
        Me.sldVelocidad.FocusCuesEnabled = False
        resources.ApplyResources(Me.sldVelocidad, "sldVelocidad")
        Me.sldVelocidad.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sldVelocidad.Maximum = 500
        Me.sldVelocidad.Name = "sldVelocidad"
        Me.sldVelocidad.Step = 10
        Me.sldVelocidad.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.tooltipAyuda.SetSuperTooltip(Me.sldVelocidad, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sldVelocidad.SuperTooltip"), resources.GetString("sldVelocidad.SuperTooltip1"), resources.GetString("sldVelocidad.SuperTooltip2"), CType(resources.GetObject("sldVelocidad.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("sldVelocidad.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sldVelocidad.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("sldVelocidad.SuperTooltip6"), Boolean), CType(resources.GetObject("sldVelocidad.SuperTooltip7"), Boolean), CType(resources.GetObject("sldVelocidad.SuperTooltip8"), System.Drawing.Size)))
        Me.sldVelocidad.TrackMarker = False
        Me.sldVelocidad.Value = 500
        '
        'btnRetrocede001Grado
        '
        Me.btnRetrocede001Grado.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnRetrocede001Grado, "btnRetrocede001Grado")
        Me.btnRetrocede001Grado.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnRetrocede001Grado.Name = "btnRetrocede001Grado"
        Me.btnRetrocede001Grado.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnRetrocede001Grado.Tag = "<001"
        '
        'btnRetrocede01Grado
        '
        Me.btnRetrocede01Grado.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnRetrocede01Grado, "btnRetrocede01Grado")
        Me.btnRetrocede01Grado.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnRetrocede01Grado.Name = "btnRetrocede01Grado"
        Me.btnRetrocede01Grado.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnRetrocede01Grado.Tag = "<01"
        '
        'sldSegundosRampas
        '
        Me.sldSegundosRampas.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.sldSegundosRampas.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sldSegundosRampas.EnableMarkup = False
        Me.sldSegundosRampas.FocusCuesEnabled = False
        resources.ApplyResources(Me.sldSegundosRampas, "sldSegundosRampas")
        Me.sldSegundosRampas.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sldSegundosRampas.Maximum = 30000
        Me.sldSegundosRampas.Minimum = 1
        Me.sldSegundosRampas.Name = "sldSegundosRampas"
        Me.sldSegundosRampas.Step = 50
        Me.sldSegundosRampas.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.tooltipAyuda.SetSuperTooltip(Me.sldSegundosRampas, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("sldSegundosRampas.SuperTooltip"), resources.GetString("sldSegundosRampas.SuperTooltip1"), resources.GetString("sldSegundosRampas.SuperTooltip2"), CType(resources.GetObject("sldSegundosRampas.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("sldSegundosRampas.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("sldSegundosRampas.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("sldSegundosRampas.SuperTooltip6"), Boolean), CType(resources.GetObject("sldSegundosRampas.SuperTooltip7"), Boolean), CType(resources.GetObject("sldSegundosRampas.SuperTooltip8"), System.Drawing.Size)))
        Me.sldSegundosRampas.TrackMarker = False
        Me.sldSegundosRampas.Value = 300
        '
        'btnAvanza01Grado
        '
        Me.btnAvanza01Grado.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnAvanza01Grado, "btnAvanza01Grado")
        Me.btnAvanza01Grado.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnAvanza01Grado.Name = "btnAvanza01Grado"
        Me.btnAvanza01Grado.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.btnAvanza01Grado.Tag = ">01"
        '
        'lblAnguloAbsoluto
        '
        Me.lblAnguloAbsoluto.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAnguloAbsoluto, "lblAnguloAbsoluto")
        Me.lblAnguloAbsoluto.Name = "lblAnguloAbsoluto"
        '
        'lnkActualizarPosicionMesa
        '
        resources.ApplyResources(Me.lnkActualizarPosicionMesa, "lnkActualizarPosicionMesa")
        Me.lnkActualizarPosicionMesa.BackColor = System.Drawing.Color.Transparent
        Me.lnkActualizarPosicionMesa.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkActualizarPosicionMesa.Name = "lnkActualizarPosicionMesa"
        Me.lnkActualizarPosicionMesa.TabStop = True
        '
        'lblAnguloMesa
        '
        Me.lblAnguloMesa.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblAnguloMesa, "lblAnguloMesa")
        Me.lblAnguloMesa.Name = "lblAnguloMesa"
        '
        'kncPosicionMesa
        '
        resources.ApplyResources(Me.kncPosicionMesa, "kncPosicionMesa")
        Me.kncPosicionMesa.BackColor = System.Drawing.Color.Transparent
        Me.kncPosicionMesa.ForeColor = System.Drawing.Color.DimGray
        Me.kncPosicionMesa.IgnoreKeyLimits = True
        KnobColorTable2.KnobIndicatorPointerBorderWidth = 2
        KnobColorTable2.MajorTickColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        KnobColorTable2.ZoneIndicatorColor = System.Drawing.Color.Silver
        Me.kncPosicionMesa.KnobColor = KnobColorTable2
        Me.kncPosicionMesa.KnobStyle = DevComponents.Instrumentation.eKnobStyle.Style4
        Me.kncPosicionMesa.MajorTickAmount = New Decimal(New Integer() {45, 0, 0, 0})
        Me.kncPosicionMesa.MaxValue = New Decimal(New Integer() {360, 0, 0, 0})
        Me.kncPosicionMesa.MaxZonePercentage = 80
        Me.kncPosicionMesa.MinorTickAmount = New Decimal(New Integer() {5, 0, 0, 0})
        Me.kncPosicionMesa.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.kncPosicionMesa.Name = "kncPosicionMesa"
        Me.kncPosicionMesa.SelectionDecimals = 2
        Me.kncPosicionMesa.StartAngle = 270
        Me.tooltipAyuda.SetSuperTooltip(Me.kncPosicionMesa, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("kncPosicionMesa.SuperTooltip"), resources.GetString("kncPosicionMesa.SuperTooltip1"), resources.GetString("kncPosicionMesa.SuperTooltip2"), CType(resources.GetObject("kncPosicionMesa.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("kncPosicionMesa.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("kncPosicionMesa.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("kncPosicionMesa.SuperTooltip6"), Boolean), CType(resources.GetObject("kncPosicionMesa.SuperTooltip7"), Boolean), CType(resources.GetObject("kncPosicionMesa.SuperTooltip8"), System.Drawing.Size)))
        Me.kncPosicionMesa.SweepAngle = 360
        Me.kncPosicionMesa.TickLabelFormat = ""
        '
        'stabControl
        '
        Me.stabControl.AttachedControl = Me.Supertabpanel_Control
        Me.stabControl.GlobalItem = False
        Me.stabControl.Name = "stabControl"
        resources.ApplyResources(Me.stabControl, "stabControl")
        '
        'Supertabpanel_Vertical
        '
        Me.Supertabpanel_Vertical.Controls.Add(Me.pnlChartV3)
        Me.Supertabpanel_Vertical.Controls.Add(Me.pnlVertInfo)
        Me.Supertabpanel_Vertical.Controls.Add(Me.pnlChartV1)
        Me.Supertabpanel_Vertical.Controls.Add(Me.pnlChartV2)
        resources.ApplyResources(Me.Supertabpanel_Vertical, "Supertabpanel_Vertical")
        Me.Supertabpanel_Vertical.Name = "Supertabpanel_Vertical"
        Me.Supertabpanel_Vertical.TabItem = Me.sTabVertical
        '
        'pnlChartV3
        '
        Me.pnlChartV3.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlChartV3.CanvasColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlChartV3.CausesValidation = False
        Me.pnlChartV3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.pnlChartV3.Controls.Add(Me.ChartVertical3)
        Me.pnlChartV3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.pnlChartV3, "pnlChartV3")
        Me.pnlChartV3.Name = "pnlChartV3"
        '
        '
        '
        Me.pnlChartV3.Style.BackColor = System.Drawing.Color.Transparent
        Me.pnlChartV3.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.pnlChartV3.Style.BackColorGradientAngle = 90
        Me.pnlChartV3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV3.Style.BorderBottomWidth = 10
        Me.pnlChartV3.Style.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlChartV3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV3.Style.BorderLeftWidth = 10
        Me.pnlChartV3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV3.Style.BorderRightWidth = 10
        Me.pnlChartV3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV3.Style.BorderTopWidth = 10
        Me.pnlChartV3.Style.CornerDiameter = 4
        Me.pnlChartV3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlChartV3.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlChartV3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.pnlChartV3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.pnlChartV3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.pnlChartV3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ChartVertical3
        '
        resources.ApplyResources(Me.ChartVertical3, "ChartVertical3")
        Me.ChartVertical3.BorderlineColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ChartVertical3.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.ChartVertical3.BorderlineWidth = 2
        ChartArea10.BorderColor = System.Drawing.Color.Gray
        ChartArea10.Name = "ChartArea1"
        Me.ChartVertical3.ChartAreas.Add(ChartArea10)
        Legend10.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Legend10.Name = "Legend1"
        Legend10.ShadowOffset = 2
        Me.ChartVertical3.Legends.Add(Legend10)
        Me.ChartVertical3.Name = "ChartVertical3"
        Series10.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.LeftRight
        Series10.ChartArea = "ChartArea1"
        Series10.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series10.LabelBackColor = System.Drawing.Color.Transparent
        Series10.LabelBorderColor = System.Drawing.Color.Transparent
        Series10.LabelBorderWidth = 2
        Series10.LabelForeColor = System.Drawing.Color.Silver
        Series10.Legend = "Legend1"
        Series10.Name = "Series1"
        Me.ChartVertical3.Series.Add(Series10)
        Title10.BackColor = System.Drawing.Color.Transparent
        Title10.BorderColor = System.Drawing.Color.Transparent
        Title10.BorderWidth = 2
        Title10.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title10.ForeColor = System.Drawing.Color.Gray
        Title10.Name = "Title1"
        Title10.ShadowColor = System.Drawing.Color.Silver
        Title10.Text = "Divergencia Vertical. Ángulo = "
        Me.ChartVertical3.Titles.Add(Title10)
        '
        'pnlVertInfo
        '
        Me.pnlVertInfo.Controls.Add(Me.pnlInfoIzq)
        Me.pnlVertInfo.Controls.Add(Me.lblPuntero)
        Me.pnlVertInfo.Controls.Add(Me.pboxColor)
        resources.ApplyResources(Me.pnlVertInfo, "pnlVertInfo")
        Me.pnlVertInfo.Name = "pnlVertInfo"
        '
        'pnlInfoIzq
        '
        resources.ApplyResources(Me.pnlInfoIzq, "pnlInfoIzq")
        Me.pnlInfoIzq.BackColor = System.Drawing.Color.White
        Me.pnlInfoIzq.Controls.Add(Me.chkTestSectorial)
        Me.pnlInfoIzq.Controls.Add(Me.txtTestVertTextoLibre_3)
        Me.pnlInfoIzq.Controls.Add(Me.txtTestVertTextoLibre_2)
        Me.pnlInfoIzq.Controls.Add(Me.txtTestVertTextoLibre_1)
        Me.pnlInfoIzq.Controls.Add(Me.txtColorIALA)
        Me.pnlInfoIzq.Controls.Add(Me.Label48)
        Me.pnlInfoIzq.Controls.Add(Me.rbtnTestVert_1)
        Me.pnlInfoIzq.Controls.Add(Me.rbtnTestVert_3)
        Me.pnlInfoIzq.Controls.Add(Me.txtColorPosY)
        Me.pnlInfoIzq.Controls.Add(Me.rbtnTestVert_2)
        Me.pnlInfoIzq.Controls.Add(Me.nudAng_1)
        Me.pnlInfoIzq.Controls.Add(Me.txtColorPosX)
        Me.pnlInfoIzq.Controls.Add(Me.nudAng_2)
        Me.pnlInfoIzq.Controls.Add(Me.Label41)
        Me.pnlInfoIzq.Controls.Add(Me.Label46)
        Me.pnlInfoIzq.Controls.Add(Me.nudAng_3)
        Me.pnlInfoIzq.Controls.Add(Me.Label45)
        Me.pnlInfoIzq.Controls.Add(Me.nudTestVert1_Offset)
        Me.pnlInfoIzq.Controls.Add(Me.nudTestVert2_Offset)
        Me.pnlInfoIzq.Controls.Add(Me.nudTestVert3_Offset)
        Me.pnlInfoIzq.Controls.Add(Me.Label20)
        Me.pnlInfoIzq.Controls.Add(Me.Label6)
        Me.pnlInfoIzq.Controls.Add(Me.Label1)
        Me.pnlInfoIzq.Name = "pnlInfoIzq"
        '
        'chkTestSectorial
        '
        resources.ApplyResources(Me.chkTestSectorial, "chkTestSectorial")
        Me.chkTestSectorial.ForeColor = System.Drawing.Color.Black
        Me.chkTestSectorial.Name = "chkTestSectorial"
        Me.chkTestSectorial.UseVisualStyleBackColor = True
        '
        'txtTestVertTextoLibre_3
        '
        resources.ApplyResources(Me.txtTestVertTextoLibre_3, "txtTestVertTextoLibre_3")
        Me.txtTestVertTextoLibre_3.Name = "txtTestVertTextoLibre_3"
        '
        'txtTestVertTextoLibre_2
        '
        resources.ApplyResources(Me.txtTestVertTextoLibre_2, "txtTestVertTextoLibre_2")
        Me.txtTestVertTextoLibre_2.Name = "txtTestVertTextoLibre_2"
        '
        'txtTestVertTextoLibre_1
        '
        resources.ApplyResources(Me.txtTestVertTextoLibre_1, "txtTestVertTextoLibre_1")
        Me.txtTestVertTextoLibre_1.Name = "txtTestVertTextoLibre_1"
        '
        'txtColorIALA
        '
        resources.ApplyResources(Me.txtColorIALA, "txtColorIALA")
        Me.txtColorIALA.Name = "txtColorIALA"
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.Name = "Label48"
        '
        'rbtnTestVert_1
        '
        resources.ApplyResources(Me.rbtnTestVert_1, "rbtnTestVert_1")
        Me.rbtnTestVert_1.BackColor = System.Drawing.SystemColors.Info
        Me.rbtnTestVert_1.Checked = True
        Me.rbtnTestVert_1.ForeColor = System.Drawing.Color.Black
        Me.rbtnTestVert_1.Name = "rbtnTestVert_1"
        Me.rbtnTestVert_1.TabStop = True
        Me.rbtnTestVert_1.UseVisualStyleBackColor = False
        '
        'rbtnTestVert_3
        '
        resources.ApplyResources(Me.rbtnTestVert_3, "rbtnTestVert_3")
        Me.rbtnTestVert_3.ForeColor = System.Drawing.Color.Black
        Me.rbtnTestVert_3.Name = "rbtnTestVert_3"
        Me.rbtnTestVert_3.UseVisualStyleBackColor = True
        '
        'txtColorPosY
        '
        resources.ApplyResources(Me.txtColorPosY, "txtColorPosY")
        Me.txtColorPosY.Name = "txtColorPosY"
        '
        'rbtnTestVert_2
        '
        resources.ApplyResources(Me.rbtnTestVert_2, "rbtnTestVert_2")
        Me.rbtnTestVert_2.ForeColor = System.Drawing.Color.Black
        Me.rbtnTestVert_2.Name = "rbtnTestVert_2"
        Me.rbtnTestVert_2.UseVisualStyleBackColor = True
        '
        'nudAng_1
        '
        Me.nudAng_1.DecimalPlaces = 2
        resources.ApplyResources(Me.nudAng_1, "nudAng_1")
        Me.nudAng_1.Maximum = New Decimal(New Integer() {35999, 0, 0, 131072})
        Me.nudAng_1.Name = "nudAng_1"
        '
        'txtColorPosX
        '
        resources.ApplyResources(Me.txtColorPosX, "txtColorPosX")
        Me.txtColorPosX.Name = "txtColorPosX"
        '
        'nudAng_2
        '
        Me.nudAng_2.DecimalPlaces = 2
        resources.ApplyResources(Me.nudAng_2, "nudAng_2")
        Me.nudAng_2.Maximum = New Decimal(New Integer() {35999, 0, 0, 131072})
        Me.nudAng_2.Name = "nudAng_2"
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Name = "Label41"
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Name = "Label46"
        '
        'nudAng_3
        '
        Me.nudAng_3.DecimalPlaces = 2
        resources.ApplyResources(Me.nudAng_3, "nudAng_3")
        Me.nudAng_3.Maximum = New Decimal(New Integer() {35999, 0, 0, 131072})
        Me.nudAng_3.Name = "nudAng_3"
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Name = "Label45"
        '
        'nudTestVert1_Offset
        '
        resources.ApplyResources(Me.nudTestVert1_Offset, "nudTestVert1_Offset")
        Me.nudTestVert1_Offset.Maximum = New Decimal(New Integer() {359, 0, 0, 0})
        Me.nudTestVert1_Offset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTestVert1_Offset.Name = "nudTestVert1_Offset"
        Me.nudTestVert1_Offset.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudTestVert2_Offset
        '
        resources.ApplyResources(Me.nudTestVert2_Offset, "nudTestVert2_Offset")
        Me.nudTestVert2_Offset.Maximum = New Decimal(New Integer() {359, 0, 0, 0})
        Me.nudTestVert2_Offset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTestVert2_Offset.Name = "nudTestVert2_Offset"
        Me.nudTestVert2_Offset.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudTestVert3_Offset
        '
        resources.ApplyResources(Me.nudTestVert3_Offset, "nudTestVert3_Offset")
        Me.nudTestVert3_Offset.Maximum = New Decimal(New Integer() {359, 0, 0, 0})
        Me.nudTestVert3_Offset.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudTestVert3_Offset.Name = "nudTestVert3_Offset"
        Me.nudTestVert3_Offset.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Name = "Label20"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Name = "Label6"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'lblPuntero
        '
        resources.ApplyResources(Me.lblPuntero, "lblPuntero")
        Me.lblPuntero.ForeColor = System.Drawing.Color.Crimson
        Me.lblPuntero.Name = "lblPuntero"
        '
        'pboxColor
        '
        resources.ApplyResources(Me.pboxColor, "pboxColor")
        Me.pboxColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pboxColor.Image = My.Resources.Resources.Nueva_CIE_v03
        Me.pboxColor.Name = "pboxColor"
        Me.pboxColor.TabStop = False
        '
        'pnlChartV1
        '
        Me.pnlChartV1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlChartV1.CanvasColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlChartV1.CausesValidation = False
        Me.pnlChartV1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.pnlChartV1.Controls.Add(Me.ChartVertical1)
        Me.pnlChartV1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.pnlChartV1, "pnlChartV1")
        Me.pnlChartV1.Name = "pnlChartV1"
        '
        '
        '
        Me.pnlChartV1.Style.BackColor = System.Drawing.Color.Transparent
        Me.pnlChartV1.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.pnlChartV1.Style.BackColorGradientAngle = 90
        Me.pnlChartV1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV1.Style.BorderBottomWidth = 10
        Me.pnlChartV1.Style.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlChartV1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV1.Style.BorderLeftWidth = 10
        Me.pnlChartV1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV1.Style.BorderRightWidth = 10
        Me.pnlChartV1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV1.Style.BorderTopWidth = 10
        Me.pnlChartV1.Style.CornerDiameter = 4
        Me.pnlChartV1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlChartV1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlChartV1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.pnlChartV1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.pnlChartV1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.pnlChartV1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ChartVertical1
        '
        resources.ApplyResources(Me.ChartVertical1, "ChartVertical1")
        Me.ChartVertical1.BorderlineColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ChartVertical1.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.ChartVertical1.BorderlineWidth = 2
        ChartArea11.BackColor = System.Drawing.Color.White
        ChartArea11.BackSecondaryColor = System.Drawing.Color.White
        ChartArea11.BorderColor = System.Drawing.Color.Gray
        ChartArea11.Name = "ChartArea1"
        Me.ChartVertical1.ChartAreas.Add(ChartArea11)
        Legend11.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Legend11.Name = "Legend1"
        Legend11.ShadowOffset = 2
        Me.ChartVertical1.Legends.Add(Legend11)
        Me.ChartVertical1.Name = "ChartVertical1"
        Series11.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.LeftRight
        Series11.ChartArea = "ChartArea1"
        Series11.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series11.LabelBackColor = System.Drawing.Color.Transparent
        Series11.LabelBorderColor = System.Drawing.Color.Transparent
        Series11.LabelBorderWidth = 2
        Series11.LabelForeColor = System.Drawing.Color.Silver
        Series11.Legend = "Legend1"
        Series11.Name = "Series1"
        Me.ChartVertical1.Series.Add(Series11)
        Title11.BackColor = System.Drawing.Color.Transparent
        Title11.BorderColor = System.Drawing.Color.Transparent
        Title11.BorderWidth = 0
        Title11.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title11.ForeColor = System.Drawing.Color.Gray
        Title11.Name = "Title1"
        Title11.ShadowColor = System.Drawing.Color.Silver
        Title11.Text = "Divergencia Vertical. Ángulo = "
        Me.ChartVertical1.Titles.Add(Title11)
        '
        'pnlChartV2
        '
        Me.pnlChartV2.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.pnlChartV2.CanvasColor = System.Drawing.SystemColors.Window
        Me.pnlChartV2.CausesValidation = False
        Me.pnlChartV2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.pnlChartV2.Controls.Add(Me.ChartVertical2)
        Me.pnlChartV2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.pnlChartV2, "pnlChartV2")
        Me.pnlChartV2.Name = "pnlChartV2"
        '
        '
        '
        Me.pnlChartV2.Style.BackColor = System.Drawing.Color.Transparent
        Me.pnlChartV2.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.pnlChartV2.Style.BackColorGradientAngle = 90
        Me.pnlChartV2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV2.Style.BorderBottomWidth = 10
        Me.pnlChartV2.Style.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlChartV2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV2.Style.BorderLeftWidth = 10
        Me.pnlChartV2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV2.Style.BorderRightWidth = 10
        Me.pnlChartV2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.pnlChartV2.Style.BorderTopWidth = 10
        Me.pnlChartV2.Style.CornerDiameter = 4
        Me.pnlChartV2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlChartV2.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.pnlChartV2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.pnlChartV2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.pnlChartV2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.pnlChartV2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ChartVertical2
        '
        resources.ApplyResources(Me.ChartVertical2, "ChartVertical2")
        Me.ChartVertical2.BorderlineColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.ChartVertical2.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.ChartVertical2.BorderlineWidth = 2
        ChartArea12.BorderColor = System.Drawing.Color.Gray
        ChartArea12.Name = "ChartArea1"
        Me.ChartVertical2.ChartAreas.Add(ChartArea12)
        Legend12.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Legend12.Name = "Legend1"
        Legend12.ShadowOffset = 2
        Me.ChartVertical2.Legends.Add(Legend12)
        Me.ChartVertical2.Name = "ChartVertical2"
        Series12.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.LeftRight
        Series12.ChartArea = "ChartArea1"
        Series12.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series12.LabelBackColor = System.Drawing.Color.Transparent
        Series12.LabelBorderColor = System.Drawing.Color.Transparent
        Series12.LabelBorderWidth = 2
        Series12.LabelForeColor = System.Drawing.Color.Silver
        Series12.Legend = "Legend1"
        Series12.Name = "Series1"
        Me.ChartVertical2.Series.Add(Series12)
        Title12.BackColor = System.Drawing.Color.Transparent
        Title12.BorderColor = System.Drawing.Color.Transparent
        Title12.BorderWidth = 2
        Title12.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title12.ForeColor = System.Drawing.Color.Gray
        Title12.Name = "Title1"
        Title12.ShadowColor = System.Drawing.Color.Silver
        Title12.Text = "Divergencia Vertical. Ángulo = "
        Me.ChartVertical2.Titles.Add(Title12)
        '
        'sTabVertical
        '
        Me.sTabVertical.AttachedControl = Me.Supertabpanel_Vertical
        Me.sTabVertical.GlobalItem = False
        Me.sTabVertical.Name = "sTabVertical"
        resources.ApplyResources(Me.sTabVertical, "sTabVertical")
        '
        'lnkColdstart
        '
        resources.ApplyResources(Me.lnkColdstart, "lnkColdstart")
        Me.lnkColdstart.BackColor = System.Drawing.Color.Transparent
        Me.lnkColdstart.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkColdstart.Name = "lnkColdstart"
        Me.tooltipAyuda.SetSuperTooltip(Me.lnkColdstart, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lnkColdstart.SuperTooltip"), resources.GetString("lnkColdstart.SuperTooltip1"), resources.GetString("lnkColdstart.SuperTooltip2"), CType(resources.GetObject("lnkColdstart.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("lnkColdstart.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lnkColdstart.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("lnkColdstart.SuperTooltip6"), Boolean), CType(resources.GetObject("lnkColdstart.SuperTooltip7"), Boolean), CType(resources.GetObject("lnkColdstart.SuperTooltip8"), System.Drawing.Size)))
        Me.lnkColdstart.TabStop = True
        '
        'lblInfoActual
        '
        resources.ApplyResources(Me.lblInfoActual, "lblInfoActual")
        Me.lblInfoActual.BackColor = System.Drawing.Color.Transparent
        Me.lblInfoActual.Name = "lblInfoActual"
        '
        'lnkHabilitar
        '
        resources.ApplyResources(Me.lnkHabilitar, "lnkHabilitar")
        Me.lnkHabilitar.BackColor = System.Drawing.Color.Transparent
        Me.lnkHabilitar.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkHabilitar.Name = "lnkHabilitar"
        Me.lnkHabilitar.TabStop = True
        '
        'btnPararTest
        '
        Me.btnPararTest.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnPararTest, "btnPararTest")
        Me.btnPararTest.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnPararTest.Name = "btnPararTest"
        Me.btnPararTest.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'btnEjecutarTest
        '
        Me.btnEjecutarTest.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnEjecutarTest, "btnEjecutarTest")
        Me.btnEjecutarTest.Name = "btnEjecutarTest"
        Me.btnEjecutarTest.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'pnlConexiones
        '
        Me.pnlConexiones.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.pnlConexiones.Controls.Add(Me.chkModoTest)
        Me.pnlConexiones.Controls.Add(Me.GroupBox3)
        Me.pnlConexiones.Controls.Add(Me.lnkRefrescarPuertosCom)
        Me.pnlConexiones.Controls.Add(Me.btnContinuar)
        Me.pnlConexiones.Controls.Add(Me.Label43)
        Me.pnlConexiones.Controls.Add(Me.lnkColdstart)
        Me.pnlConexiones.Controls.Add(Me.Label44)
        Me.pnlConexiones.Controls.Add(Me.Label4)
        Me.pnlConexiones.Controls.Add(Me.cmbPuertosMesa)
        Me.pnlConexiones.Controls.Add(Me.btnConectarMesa)
        Me.pnlConexiones.Controls.Add(Me.cmbPuertosFotometro)
        Me.pnlConexiones.Controls.Add(Me.btnInicializarFotometro)
        Me.pnlConexiones.Controls.Add(Me.btnConectar)
        Me.pnlConexiones.Controls.Add(Me.Label42)
        Me.pnlConexiones.Controls.Add(Me.LabelX2)
        Me.pnlConexiones.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.pnlConexiones, "pnlConexiones")
        Me.pnlConexiones.Name = "pnlConexiones"
        Me.pnlConexiones.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.pnlConexiones.Style.BackColor1.Color = System.Drawing.Color.White
        Me.pnlConexiones.Style.Border = DevComponents.DotNetBar.eBorderType.DoubleLine
        Me.pnlConexiones.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.pnlConexiones.Style.BorderWidth = 3
        Me.pnlConexiones.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.pnlConexiones.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.pnlConexiones.Style.GradientAngle = 90
        '
        'chkModoTest
        '
        resources.ApplyResources(Me.chkModoTest, "chkModoTest")
        Me.chkModoTest.Name = "chkModoTest"
        Me.chkModoTest.UseVisualStyleBackColor = True
        '
        'lnkRefrescarPuertosCom
        '
        resources.ApplyResources(Me.lnkRefrescarPuertosCom, "lnkRefrescarPuertosCom")
        Me.lnkRefrescarPuertosCom.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lnkRefrescarPuertosCom.Name = "lnkRefrescarPuertosCom"
        Me.lnkRefrescarPuertosCom.TabStop = True
        '
        'btnContinuar
        '
        Me.btnContinuar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btnContinuar, "btnContinuar")
        Me.btnContinuar.Name = "btnContinuar"
        Me.btnContinuar.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        Me.tooltipAyuda.SetSuperTooltip(Me.btnContinuar, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnContinuar.SuperTooltip"), resources.GetString("btnContinuar.SuperTooltip1"), resources.GetString("btnContinuar.SuperTooltip2"), CType(resources.GetObject("btnContinuar.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnContinuar.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnContinuar.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnContinuar.SuperTooltip6"), Boolean), CType(resources.GetObject("btnContinuar.SuperTooltip7"), Boolean), CType(resources.GetObject("btnContinuar.SuperTooltip8"), System.Drawing.Size)))
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Name = "Label43"
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Name = "Label44"
        '
        'cmbPuertosMesa
        '
        Me.cmbPuertosMesa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPuertosMesa.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPuertosMesa, "cmbPuertosMesa")
        Me.cmbPuertosMesa.Name = "cmbPuertosMesa"
        '
        'btnConectarMesa
        '
        resources.ApplyResources(Me.btnConectarMesa, "btnConectarMesa")
        Me.btnConectarMesa.Name = "btnConectarMesa"
        Me.tooltipAyuda.SetSuperTooltip(Me.btnConectarMesa, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btnConectarMesa.SuperTooltip"), resources.GetString("btnConectarMesa.SuperTooltip1"), resources.GetString("btnConectarMesa.SuperTooltip2"), CType(resources.GetObject("btnConectarMesa.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btnConectarMesa.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btnConectarMesa.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("btnConectarMesa.SuperTooltip6"), Boolean), CType(resources.GetObject("btnConectarMesa.SuperTooltip7"), Boolean), CType(resources.GetObject("btnConectarMesa.SuperTooltip8"), System.Drawing.Size)))
        Me.btnConectarMesa.UseVisualStyleBackColor = True
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Name = "Label42"
        '
        'LabelX2
        '
        Me.LabelX2.BackColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer))
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.ForeColor = System.Drawing.Color.White
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'SuperTabItem5
        '
        Me.SuperTabItem5.GlobalItem = False
        Me.SuperTabItem5.Name = "SuperTabItem5"
        resources.ApplyResources(Me.SuperTabItem5, "SuperTabItem5")
        '
        'SuperTabItem6
        '
        Me.SuperTabItem6.GlobalItem = False
        Me.SuperTabItem6.Name = "SuperTabItem6"
        resources.ApplyResources(Me.SuperTabItem6, "SuperTabItem6")
        '
        'SuperTabControlPanel4
        '
        resources.ApplyResources(Me.SuperTabControlPanel4, "SuperTabControlPanel4")
        Me.SuperTabControlPanel4.Name = "SuperTabControlPanel4"
        '
        'SuperTabControlPanel5
        '
        Me.SuperTabControlPanel5.Controls.Add(Me.Chart1)
        Me.SuperTabControlPanel5.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.SuperTabControlPanel5, "SuperTabControlPanel5")
        Me.SuperTabControlPanel5.Name = "SuperTabControlPanel5"
        '
        'Chart1
        '
        resources.ApplyResources(Me.Chart1, "Chart1")
        Me.Chart1.BorderlineColor = System.Drawing.Color.DimGray
        Me.Chart1.BorderlineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Solid
        Me.Chart1.BorderlineWidth = 2
        Me.Chart1.BorderSkin.PageColor = System.Drawing.Color.Transparent
        Me.Chart1.BorderSkin.SkinStyle = System.Windows.Forms.DataVisualization.Charting.BorderSkinStyle.Raised
        ChartArea13.AxisX.InterlacedColor = System.Drawing.Color.White
        ChartArea13.AxisX.Interval = 30.0R
        ChartArea13.AxisX.LineColor = System.Drawing.Color.Gray
        ChartArea13.AxisX.MajorGrid.Interval = 10.0R
        ChartArea13.AxisX.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea13.AxisX.MinorGrid.Enabled = True
        ChartArea13.AxisX.MinorGrid.Interval = 30.0R
        ChartArea13.AxisX2.LineColor = System.Drawing.Color.Maroon
        ChartArea13.AxisY.LineColor = System.Drawing.Color.Gray
        ChartArea13.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea13.AxisY.MinorGrid.LineColor = System.Drawing.Color.Gray
        ChartArea13.BorderColor = System.Drawing.Color.Gray
        ChartArea13.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea13)
        Legend13.BackColor = System.Drawing.Color.White
        Legend13.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Legend13.Name = "Legend1"
        Legend13.Position.Auto = False
        Legend13.Position.Height = 4.347826!
        Legend13.Position.Width = 15.7424!
        Legend13.Position.X = 81.0!
        Legend13.Position.Y = 2.0!
        Legend13.ShadowOffset = 2
        Me.Chart1.Legends.Add(Legend13)
        Me.Chart1.Name = "Chart1"
        Series13.ChartArea = "ChartArea1"
        Series13.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Polar
        Series13.Legend = "Legend1"
        Series13.Name = "Series1"
        Me.Chart1.Series.Add(Series13)
        Title13.BackColor = System.Drawing.Color.Transparent
        Title13.BorderColor = System.Drawing.Color.Transparent
        Title13.BorderWidth = 2
        Title13.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title13.ForeColor = System.Drawing.Color.Gray
        Title13.Name = "Title1"
        Title13.Position.Auto = False
        Title13.Position.Height = 4.0!
        Title13.Position.Width = 50.0!
        Title13.Position.X = 25.0!
        Title13.Position.Y = 2.0!
        Title13.ShadowColor = System.Drawing.Color.Silver
        Title13.ShadowOffset = 3
        Title13.Text = "Resultado"
        Me.Chart1.Titles.Add(Title13)
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.logo
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'SuperTabControlPanel6
        '
        Me.SuperTabControlPanel6.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.SuperTabControlPanel6, "SuperTabControlPanel6")
        Me.SuperTabControlPanel6.Name = "SuperTabControlPanel6"
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'dtabOpciones
        '
        resources.ApplyResources(Me.dtabOpciones, "dtabOpciones")
        Me.dtabOpciones.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.dtabOpciones.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.dtabOpciones.ControlBox.MenuBox.Name = ""
        Me.dtabOpciones.ControlBox.Name = ""
        Me.dtabOpciones.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.dtabOpciones.ControlBox.MenuBox, Me.dtabOpciones.ControlBox.CloseBox})
        Me.dtabOpciones.Controls.Add(Me.SuperTabControlPanel8)
        Me.dtabOpciones.Controls.Add(Me.etabVisualizacion)
        Me.dtabOpciones.Controls.Add(Me.SuperTabControlPanel10)
        Me.dtabOpciones.ForeColor = System.Drawing.Color.Gray
        Me.dtabOpciones.Name = "dtabOpciones"
        Me.dtabOpciones.ReorderTabsEnabled = False
        Me.dtabOpciones.SelectedTabIndex = 0
        Me.dtabOpciones.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.dtabConfig, Me.dtabPromedio, Me.dtabVisualizacion})
        SuperTabLinearGradientColorTable6.AdaptiveGradient = New System.Nullable(Of Boolean)(False)
        SuperTabLinearGradientColorTable6.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabColorTable6.Background = SuperTabLinearGradientColorTable6
        Me.dtabOpciones.TabStripColor = SuperTabColorTable6
        Me.dtabOpciones.TabStyle = DevComponents.DotNetBar.eSuperTabStyle.Office2010BackstageBlue
        '
        'SuperTabControlPanel8
        '
        Me.SuperTabControlPanel8.Controls.Add(Me.rbnInformeEnCandelas)
        Me.SuperTabControlPanel8.Controls.Add(Me.rbnInformeEnLux)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtPotencia)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtModelo)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtTemperatura)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtFichero)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtUsuario)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtTension)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtColor)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtCorriente)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtNumSerie)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label11)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtFechaIni)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label10)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label9)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtIDTest)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label14)
        Me.SuperTabControlPanel8.Controls.Add(Me.txtObservaciones)
        Me.SuperTabControlPanel8.Controls.Add(Me.nudDistancia)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label16)
        Me.SuperTabControlPanel8.Controls.Add(Me.nudNumVueltasXtest)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label19)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label12)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label13)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label8)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label7)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label5)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label3)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label15)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label2)
        Me.SuperTabControlPanel8.Controls.Add(Me.Label17)
        resources.ApplyResources(Me.SuperTabControlPanel8, "SuperTabControlPanel8")
        Me.SuperTabControlPanel8.Name = "SuperTabControlPanel8"
        Me.SuperTabControlPanel8.TabItem = Me.dtabConfig
        '
        'rbnInformeEnCandelas
        '
        resources.ApplyResources(Me.rbnInformeEnCandelas, "rbnInformeEnCandelas")
        Me.rbnInformeEnCandelas.Checked = True
        Me.rbnInformeEnCandelas.ForeColor = System.Drawing.Color.Black
        Me.rbnInformeEnCandelas.Name = "rbnInformeEnCandelas"
        Me.rbnInformeEnCandelas.TabStop = True
        Me.rbnInformeEnCandelas.UseVisualStyleBackColor = True
        '
        'rbnInformeEnLux
        '
        resources.ApplyResources(Me.rbnInformeEnLux, "rbnInformeEnLux")
        Me.rbnInformeEnLux.ForeColor = System.Drawing.Color.Black
        Me.rbnInformeEnLux.Name = "rbnInformeEnLux"
        Me.rbnInformeEnLux.UseVisualStyleBackColor = True
        '
        'dtabConfig
        '
        Me.dtabConfig.AttachedControl = Me.SuperTabControlPanel8
        Me.dtabConfig.GlobalItem = False
        Me.dtabConfig.Name = "dtabConfig"
        resources.ApplyResources(Me.dtabConfig, "dtabConfig")
        '
        'etabVisualizacion
        '
        Me.etabVisualizacion.Controls.Add(Me.gboxPolar_Cartesiana)
        Me.etabVisualizacion.Controls.Add(Me.GroupBox5)
        Me.etabVisualizacion.Controls.Add(Me.GroupBox4)
        resources.ApplyResources(Me.etabVisualizacion, "etabVisualizacion")
        Me.etabVisualizacion.Name = "etabVisualizacion"
        Me.etabVisualizacion.TabItem = Me.dtabVisualizacion
        '
        'gboxPolar_Cartesiana
        '
        Me.gboxPolar_Cartesiana.Controls.Add(Me.rbtnVisual_Polar)
        Me.gboxPolar_Cartesiana.Controls.Add(Me.rbtnVisual_Cartesiana)
        resources.ApplyResources(Me.gboxPolar_Cartesiana, "gboxPolar_Cartesiana")
        Me.gboxPolar_Cartesiana.Name = "gboxPolar_Cartesiana"
        Me.gboxPolar_Cartesiana.TabStop = False
        '
        'rbtnVisual_Polar
        '
        resources.ApplyResources(Me.rbtnVisual_Polar, "rbtnVisual_Polar")
        Me.rbtnVisual_Polar.Checked = True
        Me.rbtnVisual_Polar.ForeColor = System.Drawing.Color.Black
        Me.rbtnVisual_Polar.Name = "rbtnVisual_Polar"
        Me.rbtnVisual_Polar.TabStop = True
        Me.rbtnVisual_Polar.UseVisualStyleBackColor = True
        '
        'rbtnVisual_Cartesiana
        '
        resources.ApplyResources(Me.rbtnVisual_Cartesiana, "rbtnVisual_Cartesiana")
        Me.rbtnVisual_Cartesiana.ForeColor = System.Drawing.Color.Black
        Me.rbtnVisual_Cartesiana.Name = "rbtnVisual_Cartesiana"
        Me.rbtnVisual_Cartesiana.UseVisualStyleBackColor = True
        '
        'dtabVisualizacion
        '
        Me.dtabVisualizacion.AttachedControl = Me.etabVisualizacion
        Me.dtabVisualizacion.GlobalItem = False
        Me.dtabVisualizacion.Name = "dtabVisualizacion"
        resources.ApplyResources(Me.dtabVisualizacion, "dtabVisualizacion")
        '
        'SuperTabControlPanel10
        '
        Me.SuperTabControlPanel10.Controls.Add(Me.GroupBox2)
        Me.SuperTabControlPanel10.Controls.Add(Me.chkVisualizarPromedio)
        Me.SuperTabControlPanel10.Controls.Add(Me.btnActivarPromedio)
        Me.SuperTabControlPanel10.Controls.Add(Me.Label22)
        Me.SuperTabControlPanel10.Controls.Add(Me.btnExportarPromedio)
        Me.SuperTabControlPanel10.Controls.Add(Me.Label21)
        resources.ApplyResources(Me.SuperTabControlPanel10, "SuperTabControlPanel10")
        Me.SuperTabControlPanel10.Name = "SuperTabControlPanel10"
        Me.SuperTabControlPanel10.TabItem = Me.dtabPromedio
        '
        'dtabPromedio
        '
        Me.dtabPromedio.AttachedControl = Me.SuperTabControlPanel10
        Me.dtabPromedio.GlobalItem = False
        Me.dtabPromedio.Name = "dtabPromedio"
        resources.ApplyResources(Me.dtabPromedio, "dtabPromedio")
        '
        'SuperTabControlPanel9
        '
        resources.ApplyResources(Me.SuperTabControlPanel9, "SuperTabControlPanel9")
        Me.SuperTabControlPanel9.Name = "SuperTabControlPanel9"
        Me.SuperTabControlPanel9.TabItem = Me.SuperTabItem7
        '
        'SuperTabItem7
        '
        Me.SuperTabItem7.AttachedControl = Me.SuperTabControlPanel9
        Me.SuperTabItem7.GlobalItem = False
        Me.SuperTabItem7.Name = "SuperTabItem7"
        resources.ApplyResources(Me.SuperTabItem7, "SuperTabItem7")
        '
        'SuperTabControlPanel7
        '
        resources.ApplyResources(Me.SuperTabControlPanel7, "SuperTabControlPanel7")
        Me.SuperTabControlPanel7.Name = "SuperTabControlPanel7"
        Me.SuperTabControlPanel7.TabItem = Me.SuperTabItem4
        '
        'SuperTabItem4
        '
        Me.SuperTabItem4.AttachedControl = Me.SuperTabControlPanel7
        Me.SuperTabItem4.GlobalItem = False
        Me.SuperTabItem4.Name = "SuperTabItem4"
        resources.ApplyResources(Me.SuperTabItem4, "SuperTabItem4")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.txtTituloPDF)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.btnPararTest)
        Me.Panel1.Controls.Add(Me.btnEmularPasoXcero)
        Me.Panel1.Controls.Add(Me.lblInfoActual)
        Me.Panel1.Controls.Add(Me.btnNmuestras)
        Me.Panel1.Controls.Add(Me.lnkHabilitar)
        Me.Panel1.Controls.Add(Me.btn1muestra)
        Me.Panel1.Controls.Add(Me.lblUltimaMedidaTomada)
        Me.Panel1.Controls.Add(Me.btnHacerPDFSerieActiva)
        Me.Panel1.Controls.Add(Me.pboxEstadoBateria)
        Me.Panel1.Controls.Add(Me.btnMedida)
        Me.Panel1.Controls.Add(Me.btnHacerCSVSerieActiva)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.dgvResultados)
        Me.Panel1.Controls.Add(Me.dtabOpciones)
        Me.Panel1.Controls.Add(Me.SuperTabControl1)
        Me.Panel1.Controls.Add(Me.btnBorrar)
        Me.Panel1.Controls.Add(Me.chkVerificarPosicionDestino)
        Me.Panel1.Controls.Add(Me.btnEjecutarTest)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'txtTituloPDF
        '
        resources.ApplyResources(Me.txtTituloPDF, "txtTituloPDF")
        Me.txtTituloPDF.ForeColor = System.Drawing.Color.Black
        Me.txtTituloPDF.Name = "txtTituloPDF"
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Name = "Label49"
        '
        'btnNmuestras
        '
        resources.ApplyResources(Me.btnNmuestras, "btnNmuestras")
        Me.btnNmuestras.Name = "btnNmuestras"
        Me.btnNmuestras.UseVisualStyleBackColor = True
        '
        'btn1muestra
        '
        resources.ApplyResources(Me.btn1muestra, "btn1muestra")
        Me.btn1muestra.Name = "btn1muestra"
        Me.btn1muestra.UseVisualStyleBackColor = True
        '
        'btnHacerPDFSerieActiva
        '
        resources.ApplyResources(Me.btnHacerPDFSerieActiva, "btnHacerPDFSerieActiva")
        Me.btnHacerPDFSerieActiva.BackgroundImage = My.Resources.Resources.icono_pdf
        Me.btnHacerPDFSerieActiva.Name = "btnHacerPDFSerieActiva"
        Me.btnHacerPDFSerieActiva.UseVisualStyleBackColor = True
        '
        'pboxEstadoBateria
        '
        resources.ApplyResources(Me.pboxEstadoBateria, "pboxEstadoBateria")
        Me.pboxEstadoBateria.BackColor = System.Drawing.Color.Black
        Me.pboxEstadoBateria.Image = My.Resources.Resources.bateriaOK
        Me.pboxEstadoBateria.Name = "pboxEstadoBateria"
        Me.pboxEstadoBateria.TabStop = False
        '
        'btnHacerCSVSerieActiva
        '
        resources.ApplyResources(Me.btnHacerCSVSerieActiva, "btnHacerCSVSerieActiva")
        Me.btnHacerCSVSerieActiva.BackgroundImage = My.Resources.Resources.office_excel_csv_1002211
        Me.btnHacerCSVSerieActiva.Name = "btnHacerCSVSerieActiva"
        Me.btnHacerCSVSerieActiva.UseVisualStyleBackColor = True
        '
        'btnBorrar
        '
        resources.ApplyResources(Me.btnBorrar, "btnBorrar")
        Me.btnBorrar.BackgroundImage = My.Resources.Resources.delete22
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.UseVisualStyleBackColor = True
        '
        'chkVerificarPosicionDestino
        '
        resources.ApplyResources(Me.chkVerificarPosicionDestino, "chkVerificarPosicionDestino")
        Me.chkVerificarPosicionDestino.Name = "chkVerificarPosicionDestino"
        Me.tooltipAyuda.SetSuperTooltip(Me.chkVerificarPosicionDestino, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("chkVerificarPosicionDestino.SuperTooltip"), resources.GetString("chkVerificarPosicionDestino.SuperTooltip1"), resources.GetString("chkVerificarPosicionDestino.SuperTooltip2"), CType(resources.GetObject("chkVerificarPosicionDestino.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("chkVerificarPosicionDestino.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("chkVerificarPosicionDestino.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("chkVerificarPosicionDestino.SuperTooltip6"), Boolean), CType(resources.GetObject("chkVerificarPosicionDestino.SuperTooltip7"), Boolean), CType(resources.GetObject("chkVerificarPosicionDestino.SuperTooltip8"), System.Drawing.Size)))
        Me.chkVerificarPosicionDestino.UseVisualStyleBackColor = True
        '
        'statusBar
        '
        '
        '
        '
        Me.statusBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.statusBar.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.statusBar, "statusBar")
        Me.statusBar.DragDropSupport = True
        Me.statusBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.lblIcoEstadoFotometro, Me.LabelItem1, Me.sbarIcoEstadoMesa, Me.sbarlblEstadoMesa, Me.sbarIcoIN1, Me.sbarlblIN1, Me.sbarIcoIN2, Me.sbarlblIN2, Me.sbarIcoIN3, Me.sbarlblIN3, Me.sbarIcoIN4, Me.sbarlblIN4, Me.sbarIcoOUT1, Me.sbarlblOUT1, Me.sbarIcoOUT2, Me.sbarlblOUT2, Me.sbarIcoEnable, Me.sbarlblEnable, Me.sbarlblVelocidad, Me.sbarlbPosicion, Me.sbarlblEstado, Me.sbarPosicionando})
        Me.statusBar.ItemSpacing = 3
        Me.statusBar.Name = "statusBar"
        '
        'lblIcoEstadoFotometro
        '
        Me.lblIcoEstadoFotometro.Image = My.Resources.Resources.rojo_12x12
        Me.lblIcoEstadoFotometro.Name = "lblIcoEstadoFotometro"
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'sbarIcoEstadoMesa
        '
        Me.sbarIcoEstadoMesa.Image = My.Resources.Resources.rojo_12x12
        Me.sbarIcoEstadoMesa.Name = "sbarIcoEstadoMesa"
        '
        'sbarlblEstadoMesa
        '
        Me.sbarlblEstadoMesa.Name = "sbarlblEstadoMesa"
        resources.ApplyResources(Me.sbarlblEstadoMesa, "sbarlblEstadoMesa")
        '
        'sbarIcoIN1
        '
        Me.sbarIcoIN1.Image = CType(resources.GetObject("sbarIcoIN1.Image"), System.Drawing.Image)
        Me.sbarIcoIN1.Name = "sbarIcoIN1"
        '
        'sbarlblIN1
        '
        Me.sbarlblIN1.Name = "sbarlblIN1"
        Me.sbarlblIN1.PaddingRight = 10
        resources.ApplyResources(Me.sbarlblIN1, "sbarlblIN1")
        '
        'sbarIcoIN2
        '
        Me.sbarIcoIN2.Image = CType(resources.GetObject("sbarIcoIN2.Image"), System.Drawing.Image)
        Me.sbarIcoIN2.Name = "sbarIcoIN2"
        '
        'sbarlblIN2
        '
        Me.sbarlblIN2.Name = "sbarlblIN2"
        Me.sbarlblIN2.PaddingRight = 10
        resources.ApplyResources(Me.sbarlblIN2, "sbarlblIN2")
        '
        'sbarIcoIN3
        '
        Me.sbarIcoIN3.Image = CType(resources.GetObject("sbarIcoIN3.Image"), System.Drawing.Image)
        Me.sbarIcoIN3.Name = "sbarIcoIN3"
        '
        'sbarlblIN3
        '
        Me.sbarlblIN3.Name = "sbarlblIN3"
        Me.sbarlblIN3.PaddingRight = 10
        resources.ApplyResources(Me.sbarlblIN3, "sbarlblIN3")
        '
        'sbarIcoIN4
        '
        Me.sbarIcoIN4.Image = CType(resources.GetObject("sbarIcoIN4.Image"), System.Drawing.Image)
        Me.sbarIcoIN4.Name = "sbarIcoIN4"
        '
        'sbarlblIN4
        '
        Me.sbarlblIN4.Name = "sbarlblIN4"
        Me.sbarlblIN4.PaddingRight = 10
        resources.ApplyResources(Me.sbarlblIN4, "sbarlblIN4")
        '
        'sbarIcoOUT1
        '
        Me.sbarIcoOUT1.Image = CType(resources.GetObject("sbarIcoOUT1.Image"), System.Drawing.Image)
        Me.sbarIcoOUT1.Name = "sbarIcoOUT1"
        '
        'sbarlblOUT1
        '
        Me.sbarlblOUT1.Name = "sbarlblOUT1"
        Me.sbarlblOUT1.PaddingRight = 10
        resources.ApplyResources(Me.sbarlblOUT1, "sbarlblOUT1")
        '
        'sbarIcoOUT2
        '
        Me.sbarIcoOUT2.Image = CType(resources.GetObject("sbarIcoOUT2.Image"), System.Drawing.Image)
        Me.sbarIcoOUT2.Name = "sbarIcoOUT2"
        '
        'sbarlblOUT2
        '
        Me.sbarlblOUT2.Name = "sbarlblOUT2"
        Me.sbarlblOUT2.PaddingRight = 10
        resources.ApplyResources(Me.sbarlblOUT2, "sbarlblOUT2")
        '
        'sbarIcoEnable
        '
        Me.sbarIcoEnable.Image = CType(resources.GetObject("sbarIcoEnable.Image"), System.Drawing.Image)
        Me.sbarIcoEnable.Name = "sbarIcoEnable"
        '
        'sbarlblEnable
        '
        Me.sbarlblEnable.Name = "sbarlblEnable"
        Me.sbarlblEnable.PaddingRight = 10
        resources.ApplyResources(Me.sbarlblEnable, "sbarlblEnable")
        '
        'sbarlblVelocidad
        '
        Me.sbarlblVelocidad.Name = "sbarlblVelocidad"
        resources.ApplyResources(Me.sbarlblVelocidad, "sbarlblVelocidad")
        Me.sbarlblVelocidad.Width = 100
        '
        'sbarlbPosicion
        '
        Me.sbarlbPosicion.Name = "sbarlbPosicion"
        resources.ApplyResources(Me.sbarlbPosicion, "sbarlbPosicion")
        Me.sbarlbPosicion.Width = 110
        '
        'sbarlblEstado
        '
        Me.sbarlblEstado.Name = "sbarlblEstado"
        resources.ApplyResources(Me.sbarlblEstado, "sbarlblEstado")
        Me.sbarlblEstado.Width = 400
        '
        'sbarPosicionando
        '
        Me.sbarPosicionando.BackStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbarPosicionando.ChunkGradientAngle = 0.0!
        Me.sbarPosicionando.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.sbarPosicionando.Name = "sbarPosicionando"
        Me.sbarPosicionando.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
        Me.sbarPosicionando.RecentlyUsed = False
        Me.sbarPosicionando.Visible = False
        Me.sbarPosicionando.Width = 50
        '
        'StyleManager1
        '
        Me.StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro
        Me.StyleManager1.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(199, Byte), Integer)))
        '
        'tooltipAyuda
        '
        resources.ApplyResources(Me.tooltipAyuda, "tooltipAyuda")
        Me.tooltipAyuda.PositionBelowControl = False
        '
        'DataGridViewButtonXColumn1
        '
        resources.ApplyResources(Me.DataGridViewButtonXColumn1, "DataGridViewButtonXColumn1")
        Me.DataGridViewButtonXColumn1.Image = CType(resources.GetObject("DataGridViewButtonXColumn1.Image"), System.Drawing.Image)
        Me.DataGridViewButtonXColumn1.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.DataGridViewButtonXColumn1.Name = "DataGridViewButtonXColumn1"
        Me.DataGridViewButtonXColumn1.ReadOnly = True
        Me.DataGridViewButtonXColumn1.Text = Nothing
        '
        'DataGridViewButtonXColumn2
        '
        resources.ApplyResources(Me.DataGridViewButtonXColumn2, "DataGridViewButtonXColumn2")
        Me.DataGridViewButtonXColumn2.Image = CType(resources.GetObject("DataGridViewButtonXColumn2.Image"), System.Drawing.Image)
        Me.DataGridViewButtonXColumn2.Name = "DataGridViewButtonXColumn2"
        Me.DataGridViewButtonXColumn2.ReadOnly = True
        Me.DataGridViewButtonXColumn2.Text = Nothing
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlConexiones)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BarraDeMenu)
        Me.Controls.Add(Me.statusBar)
        Me.Controls.Add(Me.pnlProgreso)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.BarraDeMenu
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlResultados.ResumeLayout(False)
        Me.pnlResultados.PerformLayout()
        Me.BarraDeMenu.ResumeLayout(False)
        Me.BarraDeMenu.PerformLayout()
        CType(Me.nudNumVueltasXtest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDistancia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvResultados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgreso.ResumeLayout(False)
        Me.pnlProgreso.PerformLayout()
        CType(Me.picPanelInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.Supertabpanel_Horizontal.ResumeLayout(False)
        Me.Supertabpanel_Horizontal.PerformLayout()
        CType(Me.pboxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Supertabpanel_Control.ResumeLayout(False)
        Me.Supertabpanel_Control.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.nudIntervaloPaso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumPasosTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Supertabpanel_Vertical.ResumeLayout(False)
        Me.pnlChartV3.ResumeLayout(False)
        CType(Me.ChartVertical3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVertInfo.ResumeLayout(False)
        Me.pnlVertInfo.PerformLayout()
        Me.pnlInfoIzq.ResumeLayout(False)
        Me.pnlInfoIzq.PerformLayout()
        CType(Me.nudAng_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAng_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAng_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTestVert1_Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTestVert2_Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudTestVert3_Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlChartV1.ResumeLayout(False)
        CType(Me.ChartVertical1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlChartV2.ResumeLayout(False)
        CType(Me.ChartVertical2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConexiones.ResumeLayout(False)
        Me.pnlConexiones.PerformLayout()
        Me.SuperTabControlPanel5.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel6.ResumeLayout(False)
        CType(Me.dtabOpciones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dtabOpciones.ResumeLayout(False)
        Me.SuperTabControlPanel8.ResumeLayout(False)
        Me.SuperTabControlPanel8.PerformLayout()
        Me.etabVisualizacion.ResumeLayout(False)
        Me.gboxPolar_Cartesiana.ResumeLayout(False)
        Me.gboxPolar_Cartesiana.PerformLayout()
        Me.SuperTabControlPanel10.ResumeLayout(False)
        Me.SuperTabControlPanel10.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pboxEstadoBateria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BarraDeMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuSalir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSobre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComFotometro As System.IO.Ports.SerialPort
    Friend WithEvents ofdAbrirArchivo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuEjecutarTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblUltimaMedidaTomada As System.Windows.Forms.Label
    Friend WithEvents mnuEscala As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEscala_0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEscala_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEscala_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEscala_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEscala_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEscala_5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pboxEstadoBateria As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbPuertosFotometro As System.Windows.Forms.ComboBox
    Friend WithEvents btnConectar As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudNumVueltasXtest As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNumVuelta As System.Windows.Forms.Label
    Friend WithEvents btnInicializarFotometro As System.Windows.Forms.Button
    Friend WithEvents btnMedida As System.Windows.Forms.Button
    Friend WithEvents lblNumMedidas As System.Windows.Forms.Label
    Friend WithEvents txtModelo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtTension As System.Windows.Forms.TextBox
    Friend WithEvents txtCorriente As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaIni As System.Windows.Forms.TextBox
    Friend WithEvents txtPotencia As System.Windows.Forms.TextBox
    Friend WithEvents txtNumSerie As System.Windows.Forms.TextBox
    Friend WithEvents txtColor As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFichero As System.Windows.Forms.TextBox
    Friend WithEvents txtTemperatura As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents nudDistancia As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnEmularPasoXcero As System.Windows.Forms.Button
    Friend WithEvents lblProgresoTest As System.Windows.Forms.Label
    Friend WithEvents txtIDTest As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents dgvResultados As System.Windows.Forms.DataGridView
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnExportarPromedio As System.Windows.Forms.Button
    Friend WithEvents btnActivarPromedio As System.Windows.Forms.Button
    Friend WithEvents btnPromediarMedidas As System.Windows.Forms.Button
    Friend WithEvents chkVisualizarPromedio As CheckBox
    Friend WithEvents btnBorrar As Button
    Friend WithEvents chartTest As DataVisualization.Charting.Chart
    Friend WithEvents pboxLogo As PictureBox
    Friend WithEvents SalirToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnHacerPDFSerieActiva As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents btnHacerCSVSerieActiva As Button
    Friend WithEvents pnlProgreso As Panel
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtProm_Tvuelta As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents txtProm_RPM As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents txtProm_DTipica As TextBox
    Friend WithEvents labld As Label
    Friend WithEvents txtProm_Percentil As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents txtProm_Mediana As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents txtProm_Media As TextBox
    Friend WithEvents Media As Label
    Friend WithEvents txtProm_NumPtos As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents GuardarTestsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RecuperarTestsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MostrarPuntosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OcultarTodasLasSeriesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GrosorDeLíneaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Linea1ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Linea2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Linea3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Linea4ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportarTablaResumenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblResultados As Label
    Friend WithEvents txtProm_Min As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents txtProm_Max As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents pnlResultados As TableLayoutPanel
    Friend WithEvents txtRes_AngMax As TextBox
    Friend WithEvents txtRes_Percentil10 As TextBox
    Friend WithEvents txtRes_Media As TextBox
    Friend WithEvents txtRes_Max As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents txtRes_Min As TextBox
    Friend WithEvents txtRes_AngMin As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents mnuModo As ToolStripMenuItem
    Friend WithEvents ModoContinuoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModoTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GuardarResultadosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NuevoTestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDesviación As System.Windows.Forms.CheckBox
    Friend WithEvents chkPercentil As System.Windows.Forms.CheckBox
    Friend WithEvents chkMedia As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinima As System.Windows.Forms.CheckBox
    Friend WithEvents chkMaxima As System.Windows.Forms.CheckBox
    Friend WithEvents rbnMedia As System.Windows.Forms.RadioButton
    Friend WithEvents rbnMinima As System.Windows.Forms.RadioButton
    Friend WithEvents rbnPercentil As System.Windows.Forms.RadioButton
    Friend WithEvents rbnMaxima As System.Windows.Forms.RadioButton
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents Supertabpanel_Horizontal As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents sTabHorizontal As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents Supertabpanel_Vertical As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents sTabVertical As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents Supertabpanel_Control As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents stabControl As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabItem5 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabItem6 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel4 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabControlPanel5 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SuperTabControlPanel6 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dtabOpciones As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel7 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem4 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel8 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents dtabConfig As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel9 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem7 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel10 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents dtabPromedio As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents etabVisualizacion As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents dtabVisualizacion As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNmuestras As System.Windows.Forms.Button
    Friend WithEvents btn1muestra As System.Windows.Forms.Button
    Friend WithEvents gboxPolar_Cartesiana As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnVisual_Polar As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnVisual_Cartesiana As System.Windows.Forms.RadioButton
    Friend WithEvents ChartVertical1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartVertical3 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChartVertical2 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents mnuTestHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTestVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTestHor_Vert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlVertInfo As System.Windows.Forms.Panel
    Friend WithEvents pnlChartV1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents pnlChartV2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents pnlChartV3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GuardarResultadosTodosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEjecutarTest As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pboxColor As System.Windows.Forms.PictureBox
    Friend WithEvents txtColorPosY As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtColorPosX As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblPuntero As System.Windows.Forms.Label
    Friend WithEvents lblAnguloMesa As System.Windows.Forms.Label
    Friend WithEvents kncPosicionMesa As DevComponents.Instrumentation.KnobControl
    Friend WithEvents btnPosicionarMesaEn As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lnkActualizarPosicionMesa As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSegRampa As System.Windows.Forms.Label
    Friend WithEvents lblVelocidad As System.Windows.Forms.Label
    Friend WithEvents sldSegundosRampas As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents sldVelocidad As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents btnHome As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnAvanzarMesa As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRetrocederMesa As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnAvanza001Grado As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRetrocede001Grado As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnAvanza01Grado As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRetrocede01Grado As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnAvanza1Grado As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRetrocede1Grado As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnPararMesa As DevComponents.DotNetBar.ButtonX
    Friend WithEvents statusBar As DevComponents.DotNetBar.Metro.MetroStatusBar
    Friend WithEvents sbarIcoEstadoMesa As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btnEstablecerPosicionCeroRelativo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnResetCeroFisico As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmbPuertosMesa As System.Windows.Forms.ComboBox
    Friend WithEvents btnConectarMesa As System.Windows.Forms.Button
    Friend WithEvents lblInfoActual As System.Windows.Forms.Label
    Friend WithEvents btnDisabled As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnEnabled As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ComMotor As System.IO.Ports.SerialPort
    Friend WithEvents nudTestVert3_Offset As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTestVert2_Offset As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudTestVert1_Offset As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAng_3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAng_2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudAng_1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbnPaso001grado As System.Windows.Forms.RadioButton
    Friend WithEvents rbnPaso01grado As System.Windows.Forms.RadioButton
    Friend WithEvents rbnPasoConfig As System.Windows.Forms.RadioButton
    Friend WithEvents rbnPaso1grado As System.Windows.Forms.RadioButton
    Friend WithEvents nudIntervaloPaso As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudNumPasosTest As DevComponents.Editors.IntegerInput
    Friend WithEvents StyleManager1 As DevComponents.DotNetBar.StyleManager
    Friend WithEvents rbnNumPuntos As System.Windows.Forms.RadioButton
    Friend WithEvents lblAnguloAbsoluto As System.Windows.Forms.Label
    Friend WithEvents sbarlblEstadoMesa As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarIcoIN1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarIcoIN2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblIN1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblIN2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarIcoIN3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblIN3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarIcoIN4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblIN4 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarIcoOUT1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblOUT1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarIcoOUT2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblOUT2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarIcoEnable As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblEnable As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblVelocidad As DevComponents.DotNetBar.LabelItem
    Friend WithEvents sbarlblEstado As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lblIcoEstadoFotometro As DevComponents.DotNetBar.LabelItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents rbtnTestVert_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTestVert_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTestVert_1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbnInformeEnLux As System.Windows.Forms.RadioButton
    Friend WithEvents rbnInformeEnCandelas As System.Windows.Forms.RadioButton
    Friend WithEvents mnuConexionDispositivos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlConexiones As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents btnContinuar As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lnkRefrescarPuertosCom As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlInfoIzq As System.Windows.Forms.Panel
    Friend WithEvents DataGridViewButtonXColumn1 As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn
    Friend WithEvents DataGridViewButtonXColumn2 As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn
    Friend WithEvents sbarlbPosicion As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lnkHabilitar As LinkLabel
    Friend WithEvents Label46 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents cModo As DataGridViewTextBoxColumn
    Friend WithEvents cVer As DataGridViewCheckBoxColumn
    Friend WithEvents cNombre As DataGridViewTextBoxColumn
    Friend WithEvents cNumPtos As DataGridViewTextBoxColumn
    Friend WithEvents cMax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMedia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMediana As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cPercentil As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDesTip As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRPM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cTVuelta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cTipoTest As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cCSV As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn
    Friend WithEvents cBorrar As DevComponents.DotNetBar.Controls.DataGridViewButtonXColumn
    Friend WithEvents lblPanelInfo As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents picPanelInfo As System.Windows.Forms.PictureBox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbnMovimientoAbsoluto As System.Windows.Forms.RadioButton
    Friend WithEvents rbnMovimientoRelativo As System.Windows.Forms.RadioButton
    Friend WithEvents btnAvanzarMjog As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRetrocederMJog As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkTestSectorial As System.Windows.Forms.CheckBox
    Friend WithEvents txtTestVertTextoLibre_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtTestVertTextoLibre_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTestVertTextoLibre_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtColorIALA As System.Windows.Forms.TextBox
    Friend WithEvents txtTituloPDF As System.Windows.Forms.TextBox
    Friend WithEvents lnkColdstart As System.Windows.Forms.LinkLabel
    Friend WithEvents tooltipAyuda As DevComponents.DotNetBar.SuperTooltip
End Class
