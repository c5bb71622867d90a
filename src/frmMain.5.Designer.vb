Partial Class frmMain
    Inherits System.Windows.Forms.Form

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
End Class
